''' <summary>
''' Adds no members or event handlers of its own.
''' </summary>
Public Class ManagePC

End Class
