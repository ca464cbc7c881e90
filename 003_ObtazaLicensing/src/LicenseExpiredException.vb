' Supplies the UnableToUpgradeMessage text as this exception's message whenever it is thrown.
Imports Obtaza.Messages

Public Class LicenseExpiredException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return New UnableToUpgradeMessage().ToString()
        End Get
    End Property

End Class
