' Stand-in for the program's hidden Security class. psDecrypt decodes nothing: it hands back
' the ODBC connection string that the program's config file sets (appSettings "ConnectionString").
Public Class Security
    Function psDecrypt(ByVal encrypted As String) As String
        Return System.Configuration.ConfigurationManager.AppSettings("ConnectionString")
    End Function
End Class
