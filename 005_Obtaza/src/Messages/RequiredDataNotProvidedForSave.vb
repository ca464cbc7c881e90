Namespace Messages
    ''' <summary>
    ''' ToString returns the text shown when a save is attempted before required values are filled
    ''' in.
    ''' </summary>
    Public Class RequiredDataNotProvidedForSave


        Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Return "Some of the values are not provide. Please provide the required values and try to save again."
        End Function

    End Class
End Namespace
