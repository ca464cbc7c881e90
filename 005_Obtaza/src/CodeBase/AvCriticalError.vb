' Exception wrapping a failure inside a named procedure. The constructor keeps the procedure name
' and the inner exception's message text, and Message reports only the procedure name.
Namespace CodeBase
    Public Class AvCriticalError : Inherits AvException

#Region "Protected Members"
        Private _procedureName As String
        Private _message As String
#End Region


#Region "Constructor"

        Public Sub New(ByVal procedureName As String, ByVal ex As Exception)
            _procedureName = procedureName
            ' ex must not be Nothing, because its Message is read here.
            _message = ex.Message
        End Sub

#End Region

        Public Overrides ReadOnly Property Message() As String
            Get
                Return String.Format("Critical error occured while executing procedure {0}", _procedureName)
            End Get
        End Property
    End Class
End Namespace
