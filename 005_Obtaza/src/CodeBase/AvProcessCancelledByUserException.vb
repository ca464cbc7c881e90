Namespace CodeBase
    ''' <summary>
    ''' Signals that the user cancelled. The message is fixed and the exception carries no other
    ''' data.
    ''' </summary>
    Public Class AvProcessCancelledByUserException
        Inherits AvException

        Public Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property Message() As String
            Get
                Return "Process was cancelled by user"
            End Get
        End Property
    End Class
End Namespace
