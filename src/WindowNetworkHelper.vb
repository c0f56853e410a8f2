' Wraps Win32 calls for form display and WinINet proxy settings. FullScreen strips the border,
' makes the form topmost and sizes it to the primary screen's pixel metrics. NormalMode restores
' only the window state, border and topmost flag. RefreshIESettings passes a proxy string to
' InternetSetOption, and isconnected tests reachability with a ping.
Imports System.Runtime.InteropServices

Public Class WindowNetworkHelper
    Private Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    Private Declare Function GetSystemMetrics Lib "user32.dll" (ByVal Which As Integer) As Integer
    Private Declare Auto Function InternetSetOption Lib "wininet.dll" (ByVal hInternet As IntPtr, ByVal dwOption As Integer, ByVal lpBuffer As IntPtr, ByVal lpdwBufferLength As Integer) As Boolean

    Private Const SM_CXSCREEN As Integer = 0
    Private Const SM_CYSCREEN As Integer = 1
    Private Const SWP_SHOWWINDOW As Integer = &H40
    ''' <summary>
    ''' A zero handle places the window at the top of the Z order.
    ''' </summary>
    Private Shared HWND_TOP As IntPtr = IntPtr.Zero

    Public ReadOnly Property ScreenX() As Integer
        Get
            Return GetSystemMetrics(SM_CXSCREEN)
        End Get
    End Property

    Public ReadOnly Property ScreenY() As Integer
        Get
            Return GetSystemMetrics(SM_CYSCREEN)
        End Get
    End Property

    <System.Reflection.Obfuscation(Exclude:=False, Feature:="default", StripAfterObfuscation:=False)> _
    Public Sub FullScreen(ByVal frm As Form)

        frm.WindowState = FormWindowState.Maximized
        frm.FormBorderStyle = FormBorderStyle.None
        frm.TopMost = True
        ' The explicit size covers the full primary screen, so the maximized form is not limited
        ' to the work area.
        SetWindowPos(frm.Handle, HWND_TOP, 0, 0, Me.ScreenX, Me.ScreenY, SWP_SHOWWINDOW)
    End Sub

    Public Sub NormalMode(ByVal frm As Form)

        frm.WindowState = FormWindowState.Normal
        frm.FormBorderStyle = FormBorderStyle.Sizable
        frm.TopMost = False

    End Sub
    ''' <summary>
    ''' Fields follow the sequential layout of the native INTERNET_PROXY_INFO, with the access type
    ''' followed by two string pointers.
    ''' </summary>
    Public Structure Struct_INTERNET_PROXY_INFO
        Public dwAccessType As Integer
        Public proxy As IntPtr
        Public proxyBypass As IntPtr
    End Structure


    ''' <summary>
    ''' Unmanaged strings and the structure block are each freed with the call that matches their
    ''' allocator, after InternetSetOption has read them.
    ''' </summary>
    Sub RefreshIESettings(ByVal strProxy As String)
        Const INTERNET_OPTION_PROXY = 38
        Const INTERNET_OPEN_TYPE_PROXY = 3
        Dim struct_IPI As Struct_INTERNET_PROXY_INFO
        struct_IPI.dwAccessType = INTERNET_OPEN_TYPE_PROXY
        struct_IPI.proxy = Marshal.StringToHGlobalAnsi(strProxy)
        struct_IPI.proxyBypass = Marshal.StringToHGlobalAnsi("local")
        Dim intptrStruct As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(struct_IPI))
        Marshal.StructureToPtr(struct_IPI, intptrStruct, True)
        InternetSetOption(IntPtr.Zero, INTERNET_OPTION_PROXY, intptrStruct, Marshal.SizeOf(struct_IPI))
        Marshal.FreeHGlobal(struct_IPI.proxy)
        Marshal.FreeHGlobal(struct_IPI.proxyBypass)
        Marshal.FreeCoTaskMem(intptrStruct)
    End Sub

    ''' <summary>
    ''' Any exception, such as a DNS failure, falls through to the default Boolean, so the function
    ''' returns False.
    ''' </summary>
    Function isconnected() As Boolean
        Try
            Return My.Computer.Network.Ping("www.google.com")
        Catch ex As Exception
        End Try
    End Function
End Class
