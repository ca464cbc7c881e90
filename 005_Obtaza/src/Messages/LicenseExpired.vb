Namespace Messages
    ''' <summary>
    ''' ToString returns the fixed text shown when the application's license key has expired.
    ''' </summary>
    Public Class LicenseExpired
        Sub New()
        End Sub


        Public Overrides Function ToString() As String
            Return "Your license key for this application has expired. Please contact Obtaza for a new license."
        End Function
    End Class

End Namespace
