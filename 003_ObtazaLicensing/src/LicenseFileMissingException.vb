' Supplies the UnableToUpgradeMessage text as the message when the local license file is absent.
Imports Obtaza.Messages

Public Class LicenseFileMissingException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return New UnableToUpgradeMessage().ToString
        End Get
    End Property

End Class
