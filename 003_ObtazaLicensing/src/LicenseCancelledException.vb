' Reports that the user cancelled licensing, using the LicenseCancelledByUser message text.
Imports Obtaza.Messages

Public Class LicenseCancelledException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return New LicenseCancelledByUser().ToString()
        End Get
    End Property

End Class
