''' <summary>
''' Checks a username and password against the credentials that FormsAuthentication reads from the
''' application configuration.
''' </summary>
Public Class oath_user
    Public Shared Function checkUser(ByVal username As String, ByVal userpass As String) As Boolean
        Return Security.FormsAuthentication.Authenticate(username, userpass)
    End Function
End Class
