Namespace Security
    Public Class AvDuplicateUserNameException
        Inherits AvSecurityException

        ''' <summary>
        ''' The message names the rejected username and says another user already has it; the base
        ''' Message property returns it.
        ''' </summary>
        Public Sub New(ByVal userName As String)
            _message = String.Format("Unable to create user with Username '{0}'. This username is already assigned to a different user.", userName)
        End Sub

    End Class
End Namespace
