Public Class ManagePC
    Inherits System.Windows.Forms.Form
End Class
