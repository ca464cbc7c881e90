' Exception for an unusable connection string; its message is fixed and the constructor takes no
' details.
Namespace CodeBase
    Public Class AvInvalidConnectionException : Inherits AvException
        Public Sub New()

        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "Unable to connect to database, connection string specified is invalid."
            End Get
        End Property
    End Class
End Namespace
