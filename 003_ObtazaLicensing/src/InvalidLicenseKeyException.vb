' Reports an invalid license key using the InvalidLicenseKeyMessage text as its message.
Imports Obtaza.Messages

Public Class InvalidLicenseKeyException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return New InvalidLicenseKeyMessage().ToString
        End Get
    End Property

End Class
