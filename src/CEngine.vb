Imports Microsoft.Win32

Namespace Proxy
    'The system proxy, kept in the current user's Internet Settings.
    Public Class CEngine
        ''' <summary>
        ''' Both methods open this key with CreateSubKey, which creates it if it is absent and
        ''' returns it writable.
        ''' </summary>
        Private Const SettingsKey As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"

        Public Sub SetProxyName(ByVal name As String)
            Registry.CurrentUser.CreateSubKey(SettingsKey).SetValue("ProxyServer", name)
        End Sub

        Public Sub DisableProxy(ByVal server As String)
            Dim settings As RegistryKey = Registry.CurrentUser.CreateSubKey(SettingsKey)
            ' Turns the proxy off only if the stored server still equals the given one.
            If settings.GetValue("ProxyServer") = server Then settings.SetValue("ProxyEnable", 0)
        End Sub
    End Class
End Namespace
