Namespace Messages
    ''' <summary>
    ''' ToString returns fixed text saying licensing was cancelled and the product stays unlicensed.
    ''' </summary>
    Public Class LicenseCancelledByUser

        Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Return "Licensing process was cancelled by user. Product is not licensed for use."
        End Function
    End Class
End Namespace
