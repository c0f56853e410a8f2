''' <summary>
''' Stores this computer as the member's first PC under the typed name, then replaces this window
''' with Mainfrm. The other button calls CloseApp.
''' </summary>
Public Class FirstUse
    Dim connect As New AccountManager
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        connect.CloseApp()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        connect.ReadData("UPDATE members SET PC1=?, PC1name=? WHERE login=?", connect.LocalInfo, TextBox1.Text, AccountManager.user)

        Me.Hide()

        ' Uses the login as typed, for example "Welcome, tester! On Office".
        Mainfrm.Label2.Text = "Welcome, " & AccountManager.user & "! On " & TextBox1.Text
        Mainfrm.Show()

    End Sub
End Class
