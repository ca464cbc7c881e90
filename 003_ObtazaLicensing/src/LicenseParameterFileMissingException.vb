' Reports a missing license parameter file with the LicenseParamFileMissing message text as its
' message.
Imports Obtaza.Messages

Public Class LicenseParameterFileMissingException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return New LicenseParamFileMissing().ToString()
        End Get
    End Property

End Class
