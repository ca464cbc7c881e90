Namespace Security
    Public Class AvInvalidLoginNameException
        Inherits AvSecurityException

        ''' <summary>
        ''' Raised when no login matches the given name; the message quotes that name.
        ''' </summary>
        Public Sub New(ByVal loginName As String)
            _message = String.Format("Loginname '{0}' is invalid", loginName)
        End Sub

    End Class
End Namespace
