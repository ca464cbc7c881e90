Namespace Security
    Public Class AvInvalidLoginException
        Inherits AvSecurityException

        ''' <summary>
        ''' Used when loading by this id finds no login row; the message quotes the id.
        ''' </summary>
        Public Sub New(ByVal loginId As Integer)
            _message = String.Format("Login id '{0}' specified is invalid", loginId.ToString)
        End Sub

    End Class
End Namespace
