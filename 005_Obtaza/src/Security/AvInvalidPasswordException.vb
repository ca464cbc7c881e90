Namespace Security
    Public Class AvInvalidPasswordException
        Inherits AvSecurityException

        ''' <summary>
        ''' Raised when the password matches neither the encrypted nor a plain stored form; the
        ''' message names the login.
        ''' </summary>
        Public Sub New(ByVal loginName As String)

            _message = String.Format("Password specified for loginname '{0}' is incorrect.", loginName)

        End Sub

    End Class
End Namespace
