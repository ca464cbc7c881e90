''' <summary>
''' Reports a serial number whose ProductInfo matches the stored license, so it brings no new
''' upgrade.
''' </summary>
Public Class NothingToUpgradeException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return "The serial no you provided does not contain any new upgrades. " & _
                    "Please verify if you have the correct upgrade code. Contact support " & _
                    "if you need further information."
        End Get
    End Property

End Class
