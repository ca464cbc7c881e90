Namespace Messages
    Public Class TryNewConnectionOnError

        Private _exception As System.Exception

        Sub New(ByVal ex As System.Exception)
            _exception = ex
        End Sub

        Public Overrides Function ToString() As String
            ' Placeholder {0} of the resource receives a line break and {1} the exception message;
            ' a Nothing exception makes this line throw.
            Return String.Format(My.Resources.TryNewServerConnectionOnError, vbCrLf, _exception.Message)
        End Function


    End Class
End Namespace
