''' <summary>
''' Saves this computer as the signed-in user's second PC by storing machine info and the typed name
''' in that user's members row, then hands over to the main form; the other button closes the app.
''' </summary>
Public Class PC2frm
    Dim connect As New AccountManager
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        connect.CloseApp()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Single quotes are doubled so each value stays inside its SQL string literal.
        connect.ReadData("UPDATE members SET PC2='" & Replace(connect.LocalInfo.ToString, "'", "''") & "' WHERE login='" & Replace(AccountManager.user, "'", "''") & "'")
        connect.ReadData("UPDATE members SET PC2name='" & Replace(TextBox1.Text, "'", "''") & "' WHERE login='" & Replace(AccountManager.user, "'", "''") & "'")

        Me.Hide()

        Mainfrm.Label2.Text = "Welcome, " & AccountManager.user & "! On " & TextBox1.Text
        Mainfrm.Show()


    End Sub

    Private Sub PC2frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
