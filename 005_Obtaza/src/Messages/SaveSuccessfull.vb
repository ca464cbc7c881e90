Namespace Messages
    ''' <summary>
    ''' ToString returns the confirmation text shown after changes reach the server.
    ''' </summary>
    Public Class SaveSuccessfull

        Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Return "Changes were successfully save to the server."
        End Function

    End Class
End Namespace
