Namespace Messages
    ''' <summary>
    ''' ToString returns fixed text saying the supplied license key is invalid.
    ''' </summary>
    Public Class InvalidLicenseKeyMessage
        Sub New()
        End Sub


        Public Overrides Function ToString() As String
            Return "License key provided for this system is invalid. Please provide a valid license key."
        End Function


    End Class
End Namespace
