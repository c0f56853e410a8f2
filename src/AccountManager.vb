' Checks the signed-in account against a remote ODBC database and decides which form to show next.
' The shared user property holds the login that every query filters on, so it must be set before
' CheckPC, CheckMembership or checkupgrade run. ReadData opens a fresh connection for each call
' and returns a single text value. CheckPC compares a number built from hashes of machine
' properties with the account's two stored PC slots. CheckMembership reads or seeds an expiry
' date, checkupgrade compares the assembly version with stored versions, and CloseApp closes the
' forms and changes the proxy settings.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms
Imports System.Diagnostics
Imports Microsoft.Win32

Public Class AccountManager
    Dim login As String
    Dim localhashcode
    ''' <summary>
    ''' Shared, so every AccountManager instance queries the same login.
    ''' </summary>
    Public Shared Property user() As String
        Get
            Return AccountManager._user
        End Get
        Set(ByVal Value As String)
            AccountManager._user = Value
        End Set
    End Property
    Private Shared _user As String

    ''' <summary>
    ''' Non-ASCII characters become "?" under ASCII encoding before hashing, and the 16 digest bytes
    ''' give 32 lowercase hex characters.
    ''' </summary>
    <System.Reflection.Obfuscation(Feature:="stringencryption")> _
    Function getMD5Hash(ByVal strToHash As String) As String
        'Calculate MD5 hash from input.
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()

        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)

        bytesToHash = md5Obj.ComputeHash(bytesToHash)

        Dim b As Byte
        Dim strResult As String = ""
        For Each b In bytesToHash
            strResult += b.ToString("x2")
        Next

        'Return String.
        Return strResult
    End Function

    ''' <summary>
    ''' The Integer hashes are combined through late-bound Object arithmetic, and the result is
    ''' returned as text so CheckPC can compare it with the stored PC1 and PC2 values.
    ''' </summary>
    Function LocalInfo() As String
        Dim pcn, localos, pcnwls, pcnls, localcultures As Object
        pcn = My.Computer.Name.GetHashCode
        localcultures = My.Computer.Info.InstalledUICulture.NativeName.GetHashCode
        localos = My.Computer.Info.OSFullName.GetHashCode
        pcnwls = My.Computer.Info.OSPlatform.GetHashCode
        pcnls = My.Computer.Info.OSVersion.GetHashCode

        ' With hashes 1, 2, 3, 4 and 5 for name, OS, platform, version and culture, the value is
        ' 1*43 + 2*3 + (4+5)*3340 = 30109.
        LocalInfo = ((pcn * 43) + (localos * pcnwls)) + ((pcnls + localcultures) * 3340)
    End Function

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal: O'Neil becomes O''Neil, and a backslash is
    ''' doubled for back ends that treat it as an escape character.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Returns column 0 of the last row read, Nothing when the query yields no rows (including
    ''' UPDATE statements), or "error" when any step fails.
    ''' </summary>
    <System.Reflection.Obfuscation(Feature:="stringencryption")> _
    Function ReadData(ByVal querystring As String, ByVal ParamArray values() As Object) As String
        On Error GoTo errorhandler
        Dim MyConnection As OdbcConnection, result
        Dim MyCommand As OdbcCommand
        Dim myReader As OdbcDataReader
        Dim strmysql As String
        Dim encstr As Security = New Security()
        strmysql = encstr.psDecrypt("")
        MyConnection = New OdbcConnection(strmysql)
        'Odbc Command
        MyCommand = New OdbcCommand(querystring, MyConnection)
        For Each value As Object In values
            ' ODBC parameters are positional, so each value binds to the next ? marker in order
            ' and the empty names are not used.
            MyCommand.Parameters.AddWithValue("", value)
        Next
        MyConnection.Open()
        myReader = MyCommand.ExecuteReader

        ' Each row overwrites result, so only the final row's first column survives.
        Do While myReader.Read()
            result = myReader(0).ToString()
        Loop
        myReader.Close()

        If (Not MyConnection Is Nothing) Then
            MyConnection.Dispose()
        End If

        ReadData = result

        Exit Function
errorhandler:
        If (Not MyConnection Is Nothing) Then
            MyConnection.Dispose()
        End If
        ReadData = "error"
        Exit Function
    End Function

    ''' <summary>
    ''' Returns "0" for first use, "1" or "2" for the matched slot, "3" when a second slot is free,
    ''' or "error" after closing the app.
    ''' </summary>
    Function CheckPC() As String
        Dim pc1name, pc2name, localpc, pc1, pc2, finame As Object
        localpc = LocalInfo()
        pc1 = ReadData("SELECT PC1 FROM members WHERE login='" & SqlText(user) & "'")
        pc1name = ReadData("SELECT PC1name FROM members WHERE login='" & SqlText(user) & "'")
        pc2name = ReadData("SELECT PC2name FROM members WHERE login='" & SqlText(user) & "'")
        pc2 = ReadData("SELECT PC2 FROM members WHERE login='" & SqlText(user) & "'")
        ' ReadData keeps only column 0, so finame holds the first name alone.
        finame = ReadData("SELECT firstname, lastname FROM members WHERE login='" & SqlText(user) & "'")
        finame = finame.ToString.ToUpper()
        ' The slot checks run in order: an empty PC1 means first use even if PC2 is set, and a
        ' free PC2 is offered only when neither slot matches this machine.
        If pc1 = Nothing Then
            Form2.Visible = False
            FirstUse.Show()
            CheckPC = "0"
        ElseIf pc1 = localpc Then
            Mainfrm.Label2.Text = "Welcome, " & finame & "! On " & pc1name
            Mainfrm.Show()
            CheckPC = "1"
            Form2.Visible = False
        ElseIf pc2 = localpc Then
            Mainfrm.Label2.Text = "Welcome, " & finame & "! On " & pc2name
            Mainfrm.Show()
            CheckPC = "2"
            Form2.Visible = False
        ElseIf pc2 = Nothing Then
            Form2.Visible = False
            PC2frm.Show()
            CheckPC = "3"
        Else
            CheckPC = "error"
            MsgBox("You are only allowed to use Dual Viewer on two computers. You have already set your account to to use two other computers.")
            CloseApp()
        End If
    End Function

    ''' <summary>
    ''' Builds today's UTC date as yyyyMMdd text and compares it with the stored expiry.
    ''' </summary>
    Sub CheckMembership()
        Dim expdates, currentdate, currentdateDay, currentdateMonth, currentdateYear As Object
        currentdateDay = DateTime.UtcNow.Day
        If currentdateDay < 10 Then
            currentdateDay = "0" & currentdateDay
        End If
        currentdateMonth = DateTime.UtcNow.Month
        If currentdateMonth < 10 Then
            currentdateMonth = "0" & currentdateMonth
        End If
        currentdateYear = DateTime.UtcNow.Year
        ' Month 3 and day 5 become "03" and "05", so the year is followed by "0305".
        currentdate = (currentdateYear & currentdateMonth & currentdateDay)
        expdates = ReadData("SELECT expire FROM members WHERE login='" & SqlText(user) & "'")

        ' An account with no expiry gets one exactly a year ahead, and the method returns without
        ' checking further.
        If expdates = Nothing Then
            Dim firstexpdate As Object
            firstexpdate = (currentdateYear + 1) & currentdateMonth & currentdateDay
            ReadData("UPDATE members SET expire='" & firstexpdate & "' WHERE login='" & SqlText(user) & "'")
            Exit Sub
        ElseIf expdates < currentdate Then
            MsgBox("Your Subscription has ended. Please renew your subscription")
            CloseApp()
        End If
    End Sub

    ''' <summary>
    ''' Closes every known form, then calls CEngine's DisableProxy and SetProxyName with fixed
    ''' values.
    ''' </summary>
    Sub CloseApp()
        Dim proxyset As New DualViewer.Proxy.CEngine
        FirstUse.Close()
        Form2.Close()
        Mainfrm.Close()
        ManagePC.Close()
        PC2frm.Close()
        proxyset.DisableProxy("203.0.113.10:80")
        proxyset.SetProxyName("0.0.0.0:80")
        Exit Sub

    End Sub
    ''' <summary>
    ''' Both info values must parse as versions, because Version.Parse throws on Nothing or "error".
    ''' </summary>
    Sub checkupgrade()
        Dim forcedversion, currentversion As Object
        Dim installedversion As Version
        installedversion = My.Application.Info.Version
        forcedversion = ReadData("SELECT forced_version FROM info")
        currentversion = ReadData("SELECT current_version FROM info")
        ' Either button closes the app here, so the optional prompt below appears only when the
        ' installed version is at least the forced one.
        If installedversion < Version.Parse(forcedversion) Then
            Dim upgrademesg As MsgBoxResult = MessageBox.Show("Version " & forcedversion & " of Dual Viewer Available that must be downloaded to continue use.", "Dual Viewer", MessageBoxButtons.OKCancel)
            If upgrademesg = MsgBoxResult.Ok Then
                System.Diagnostics.Process.Start("http:\\www.download-site.example/app/upgrade.php")
                CloseApp()
                Exit Sub
            End If
            If upgrademesg = MsgBoxResult.Cancel Then
                CloseApp()
                Exit Sub
            End If
        End If

        If installedversion < Version.Parse(currentversion) Then
            Dim upgrademesgopt As MsgBoxResult = MessageBox.Show("Dual Viewer version " & currentversion & " is now available. Would you like to upgrade?", "Dual Viewer", MessageBoxButtons.YesNo, MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            If upgrademesgopt = MsgBoxResult.Yes Then
                System.Diagnostics.Process.Start("http:\\www.download-site.example/app/upgrade.php")
            End If
        End If
    End Sub
End Class
