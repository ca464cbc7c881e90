Namespace Messages
    ''' <summary>
    ''' ToString returns the startup error text shown when the license parameter file cannot be
    ''' found, pointing the user to support.
    ''' </summary>
    Public Class LicenseParamFileMissing
        Sub New()

        End Sub

        Public Overrides Function ToString() As String
            Return "System encountered an unexpected error during startup. License parameter file is missing for this application or has been deleted. Please contact Obtaza Support for more information on this problem. "
        End Function
    End Class
End Namespace
