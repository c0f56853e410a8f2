Imports System.Net
Imports System.IO
Imports Microsoft.Win32
Public Class trial


    <Reflection.Obfuscation(Exclude:=False, Feature:="default", StripAfterObfuscation:=False)> _
Public Function TrialPeriod() As Boolean
        ' Returns True only while the current stamp from the time service has not passed the
        ' stored start stamp plus one day; a missing key, an unmatched marker or any exception
        ' ends in False.
        Try
            Dim rkTime As RegistryKey
            Dim rk1 As RegistryKey
            Dim regkey As Object
            Dim stime As Object
            rk1 = Registry.LocalMachine
            rkTime = rk1.OpenSubKey("Software\\Microsoft\\Windows\\\CurrentVersion\\Wireless", True)
            Dim dd As String

            Dim simp As String
            regkey = rkTime.GetValue("008x")
            ' Without the expected marker the If is skipped and the function falls off its end,
            ' returning the Boolean default False.
            If regkey = "0094556633" Then
                stime = rkTime.GetValue("009x")
                If stime = Nothing Then
                    MsgBox("Tampered")
                    Exit Function
                End If
                dd = exstamp(stime)
                simp = stamp()
                ' Exit Function here also yields the default False.
                If simp > dd.ToString Then
                    Exit Function
                End If

                Return True


            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    <Reflection.Obfuscation(Exclude:=False, Feature:="default", StripAfterObfuscation:=False)> _
  Public Sub FirstRun()

        ' Creates the Wireless subkey under HKLM and seeds the marker and first-run stamp that
        ' TrialPeriod reads; writing HKLM needs elevated rights, so any failure reaches the
        ' message below.
        Try
            Dim Reg As RegistryKey
            Dim rkTime As RegistryKey

            Reg = Registry.LocalMachine
            Reg = Reg.OpenSubKey("Software\\Microsoft\\Windows\\CurrentVersion", True)
            Reg.CreateSubKey("Wireless")
            rkTime = Registry.LocalMachine
            rkTime = rkTime.OpenSubKey("Software\\Microsoft\\Windows\\CurrentVersion\\Wireless", True)
            rkTime.SetValue("008x", "0094556633")
            rkTime.SetValue("009x", Me.stamp)
            Mainfrm.Show()
            Form2.Hide()

        Catch ex As Exception
            MsgBox("Please Run Dual Viewer as a Higher User Group")

        End Try
    End Sub
    <Reflection.Obfuscation(Exclude:=False, Feature:="default", StripAfterObfuscation:=False)> _
    Public Function CheckifRun() As Boolean
        Try
            Dim Reg As RegistryKey
            Dim rkTime As RegistryKey
            Reg = Registry.LocalMachine
            ' OpenSubKey returns Nothing for a missing key, so ToString throws and the Catch
            ' returns False; an existing key gives True.
            rkTime = Reg.OpenSubKey("Software\\Microsoft\\Windows\\CurrentVersion\\Wireless")

            If rkTime.ToString <> Nothing Then
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function
    <Reflection.Obfuscation(Exclude:=False, Feature:="default", StripAfterObfuscation:=False)> _
Public Function stamp() As String
        Try
            Dim myUri As New Uri("http://time-service.example/time.php")
            Dim myHttpWebRequest As HttpWebRequest = _
                      CType(WebRequest.Create(myUri), HttpWebRequest)
            ' GetResponse is called again below, so two requests are sent.
            If myHttpWebRequest.GetResponse().ContentLength > 0 Then
            End If
            Dim myStreamReader As New StreamReader( _
                myHttpWebRequest.GetResponse().GetResponseStream())

            Return myStreamReader.ReadToEnd

        Catch e As WebException

            ' Only WebException is handled: it is shown and the function returns an empty string.
            MsgBox(e.ToString)
        End Try

        Return ""


    End Function

    <Reflection.Obfuscation(Exclude:=False, Feature:="default", StripAfterObfuscation:=False)> _
Public Function exstamp(ByRef stamps As String) As String
        Dim tm As Double
        ' Parses the stamp as a number and adds 86400, one day in seconds, so "1000" becomes
        ' 87400, returned as the string "87400".
        tm = CDbl(stamps) + 1 * 86400
        Return tm

    End Function
End Class
