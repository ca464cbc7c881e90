Namespace Messages
    ''' <summary>
    ''' ToString returns text announcing that the server connection changed and the application will
    ''' shut down for a restart.
    ''' </summary>
    Public Class ServerConnectionReconfigured
        Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Return "Server connection has been reconfigured. Application will now shutdown automatically. Please restart the application for this new settings to take effect"
        End Function
    End Class
End Namespace
