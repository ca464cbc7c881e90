Namespace Security
    Public Class AvPasswordChangeCancelException
        Inherits AvSecurityException

        ''' <summary>
        ''' Raised by LoginUser when the forced password-change dialog returns Cancel.
        ''' </summary>
        Public Sub New()
            _message = "A critical security exception occured. Password change was cancelled by user"
        End Sub

    End Class
End Namespace
