Namespace Security
    Public Class AvLoginDisabledException
        Inherits AvSecurityException

        ''' <summary>
        ''' Notes stored on the disabled login, exposed separately so callers can show why access
        ''' was blocked.
        ''' </summary>
        Private _notes As String

        Public ReadOnly Property Notes() As String
            Get
                Return _notes
            End Get
        End Property

        ''' <summary>
        ''' The message states only the disabled name; the reason travels in Notes.
        ''' </summary>
        Public Sub New(ByVal loginName As String, ByVal notes As String)
            _message = String.Format("Loginname '{0}' is currently disabled", loginName)
            _notes = notes
        End Sub


    End Class
End Namespace
