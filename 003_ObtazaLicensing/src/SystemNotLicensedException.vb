''' <summary>
''' Reports that the application has no valid license and cannot start, using a fixed message.
''' </summary>
Public Class SystemNotLicensedException
    Inherits Exception

    Public Overrides ReadOnly Property Message() As String
        Get
            Return _
                "Opps! You have not yet licensed this application. " & _
                     "Unable to start application without a valid license."

        End Get
    End Property
End Class
