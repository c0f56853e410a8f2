''' <summary>
''' Login window: the first button checks the login and MD5 password by counting matching members,
''' then runs the membership, upgrade and PC checks in that order. The second button starts,
''' continues or refuses the trial.
''' </summary>
Public Class Form2
    Dim connect As New AccountManager
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AccountManager.user = TextBox1.Text
        ' Any count other than "1" refuses, including duplicate rows.
        If connect.ReadData("SELECT COUNT(*) FROM members WHERE login=? AND password=?", TextBox1.Text, connect.getMD5Hash(TextBox2.Text)) <> "1" Then
            MsgBox("Wrong login or password.")
            Exit Sub
        End If

        connect.CheckMembership()
        ' Stops if a check has disposed this form.
        If IsDisposed Then Exit Sub
        connect.checkupgrade()
        If IsDisposed Then Exit Sub
        connect.CheckPC()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim trials As New trial

        If Not trials.CheckifRun() Then
            trials.FirstRun()
        ElseIf trials.TrialPeriod() Then
            Mainfrm.Show()
            Me.Hide()
        Else
            MsgBox("Your trial of Dual Viewer has ended.")
        End If

    End Sub
End Class
