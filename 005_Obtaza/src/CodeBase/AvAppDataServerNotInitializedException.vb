' Exception for a missing or unusable data server; the overridden Message returns the same fixed
' text however the exception was created.
Namespace CodeBase
    Public Class AvAppDataServerNotInitializedException : Inherits AvException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return "Unable to execute command as Application.DataServer is not initialized or is invalid."
            End Get
        End Property
    End Class
End Namespace
