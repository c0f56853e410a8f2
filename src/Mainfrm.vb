''' <summary>
''' Closing the main window calls CloseApp on a new AccountManager.
''' </summary>
Public Class Mainfrm
    Private Sub Mainfrm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim connect As New AccountManager
        connect.CloseApp()
    End Sub
End Class
