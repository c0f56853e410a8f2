Imports Microsoft.Win32
Imports DualViewer
Imports DualViewer.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Partial Public Class AccountTests
    Implements IDisposable
    Dim connect As New AccountManager

    ''' <summary>
    ''' Inserts one 'tester' row whose password hash the database computes as MD5('secret'). Omitted
    ''' arguments go in as DBNull, so expire, PC1 and PC2 start NULL, while the PC names are fixed
    ''' as Laptop and Desktop.
    ''' </summary>
    Sub AddMember(Optional ByVal expire As Object = Nothing, Optional ByVal pc1 As Object = Nothing, Optional ByVal pc2 As Object = Nothing)
        connect.ReadData("INSERT INTO members (login, password, firstname, lastname, expire, PC1, PC1name, PC2, PC2name) VALUES ('tester', MD5('secret'), 'John', 'Smith', ?, ?, 'Laptop', ?, 'Desktop')",
                         If(expire, DBNull.Value), If(pc1, DBNull.Value), If(pc2, DBNull.Value))
    End Sub

    ''' <summary>
    ''' The column name is spliced into the SQL, so only names the tests choose go here. A NULL
    ''' column reads back as "", as the wrong-password test expects.
    ''' </summary>
    Function Member(ByVal column As String) As String
        Return connect.ReadData("SELECT " & column & " FROM members WHERE login='tester'")
    End Function

    'Answers the next message box with result.
    Shared Sub Answer(ByVal result As DialogResult)
        ' A WinForms timer ticks only while a message loop runs, such as the one a modal MsgBox
        ' starts, so this can answer a box that blocks the test thread.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Stops after the first tick that finds a modal form, so it
                                   ' answers one box. The list is a copy because setting
                                   ' DialogResult closes the box and changes OpenForms.
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                       timer.Stop()
                                       box.DialogResult = result
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Drives the real login button as tester. The form is shown first because PerformClick does
    ''' nothing on a button that cannot be selected.
    ''' </summary>
    Shared Sub LogIn(ByVal password As String)
        MyProject.Forms.Form2.Show()
        MyProject.Forms.Form2.TextBox1.Text = "tester"
        MyProject.Forms.Form2.TextBox2.Text = password
        MyProject.Forms.Form2.Button1.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveTrial()
        connect.ReadData("DELETE FROM members WHERE login='tester'")
        connect.ReadData("UPDATE info SET forced_version='1.0.0.0', current_version='1.0.0.0'")
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Dispose()
        Next
    End Sub

    <Fact> Sub StartOpensTheLoginWindow()
        Dim app As New MyApplication
        Dim base As Type = GetType(ApplicationServices.WindowsFormsApplicationBase)
        ' Calls the protected OnCreateMainForm as the application framework does at start, then
        ' reads back the MainForm it set.
        base.GetMethod("OnCreateMainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, Nothing)
        Assert.IsType(Of Form2)(base.GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app))
    End Sub

    <Fact> Sub LogInSetsTheSubscriptionAndOpensFirstUse()
        AddMember()
        LogIn("secret")
        ' An empty expire becomes today plus one year in UTC, stored as yyyyMMdd text.
        Assert.Equal(DateTime.UtcNow.AddYears(1).ToString("yyyyMMdd"), Member("expire"))
        Assert.True(MyProject.Forms.FirstUse.Visible)
        Assert.False(MyProject.Forms.Form2.Visible)
    End Sub

    <Fact> Sub WrongPasswordIsRefusedAndTheWindowStays()
        AddMember()
        ' Armed before LogIn, because the message box blocks until it is answered.
        Answer(DialogResult.OK)
        LogIn("wrong")
        Assert.True(MyProject.Forms.Form2.Visible)
        ' A refused login must leave the row alone, so expire stays NULL.
        Assert.Equal("", Member("expire"))
    End Sub

    <Fact> Sub EndedSubscriptionClosesTheProgram()
        AddMember(expire:="20000101")
        Answer(DialogResult.OK)
        LogIn("secret")
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact> Sub ForcedUpgradeClosesTheProgramAndOptionalOneGoesOn()
        AddMember()
        connect.ReadData("UPDATE info SET forced_version='9.0.0.0'")
        Answer(DialogResult.Cancel)
        LogIn("secret")
        Assert.Empty(Application.OpenForms)

        connect.ReadData("UPDATE info SET forced_version='1.0.0.0', current_version='9.0.0.0'")
        Answer(DialogResult.No)
        LogIn("secret")
        Assert.True(MyProject.Forms.FirstUse.Visible)
    End Sub

    <Theory>
    <InlineData(Nothing, Nothing, "FirstUse", Nothing)>
    <InlineData("here", Nothing, "Mainfrm", "Welcome, JOHN! On Laptop")>
    <InlineData("other", "here", "Mainfrm", "Welcome, JOHN! On Desktop")>
    <InlineData("other", Nothing, "PC2frm", Nothing)>
    Sub LogInOpensTheWindowOfThisComputer(ByVal pc1 As String, ByVal pc2 As String, ByVal opened As String, ByVal welcome As String)
        ' "here" stands for this machine's LocalInfo. No PCs opens FirstUse; this machine as PC1
        ' or PC2 opens Mainfrm with the upper-cased first name and that PC's name; another PC1
        ' with no PC2 opens PC2frm.
        Dim here As String = connect.LocalInfo()
        AddMember(pc1:=If(pc1 = "here", here, pc1), pc2:=If(pc2 = "here", here, pc2))
        LogIn("secret")
        ' Exactly one form may be visible, and only the named one.
        Assert.Equal({opened}, Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.Name))
        If welcome IsNot Nothing Then Assert.Equal(welcome, MyProject.Forms.Mainfrm.Label2.Text)
    End Sub

    <Theory>
    <InlineData("FirstUse", "PC1")>
    <InlineData("PC2frm", "PC2")>
    Sub SetStoresThisComputerAndWelcomes(ByVal name As String, ByVal pc As String)
        ' For PC2, another value fills PC1 so that this machine counts as the second computer.
        AddMember(pc1:=If(pc = "PC2", "other", Nothing))
        AccountManager.user = "tester"
        ' After this path the welcome shows the login, not the upper-cased first name that a full
        ' login gives.
        Dim form As Form = If(pc = "PC1", CType(MyProject.Forms.FirstUse, Form), MyProject.Forms.PC2frm)
        form.Show()
        form.Controls("TextBox1").Text = "Office"
        CType(form.Controls("Button1"), Button).PerformClick()
        Assert.Equal(connect.LocalInfo(), Member(pc))
        Assert.Equal("Office", Member(pc & "name"))
        Assert.True(MyProject.Forms.Mainfrm.Visible)
        Assert.Equal("Welcome, tester! On Office", MyProject.Forms.Mainfrm.Label2.Text)
    End Sub

    <Fact> Sub ClosingTheMainWindowClosesAllAndTurnsTheProxyOff()
        Dim settings As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings")
        settings.SetValue("ProxyServer", "203.0.113.10:80")
        settings.SetValue("ProxyEnable", 1)
        MyProject.Forms.Form2.Show()
        MyProject.Forms.Mainfrm.Show()
        MyProject.Forms.Mainfrm.Close()
        ' Closing Mainfrm must also close Form2, which is still open.
        Assert.Empty(Application.OpenForms)
        Assert.Equal(0, settings.GetValue("ProxyEnable"))
        Assert.Equal("0.0.0.0:80", settings.GetValue("ProxyServer"))
    End Sub
End Class
