Namespace Messages
    Public Class UnableToUpgradeMessage
        Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Return "Unable to upgrade the system becuase it is currently not licensed. Please license the application prior to upgrade."
        End Function
    End Class
End Namespace
