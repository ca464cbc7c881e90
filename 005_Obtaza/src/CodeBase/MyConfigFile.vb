Imports System.Configuration

Namespace CodeBase
    Public Class MyConfigFile

        ''' <summary>
        ''' Opens the running executable's own config file on each call; a key that is absent throws
        ''' AvAppsettingsKeyNotFoundException, so callers never get Nothing back.
        ''' </summary>
        Protected Shared Function GetKeyValueConfigurationElement(ByVal key As String) As KeyValueConfigurationElement
            Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            Dim setting As KeyValueConfigurationElement = config.AppSettings.Settings(key)
            If setting Is Nothing Then
                Throw New AvAppsettingsKeyNotFoundException(key)
            Else
                Return setting
            End If
        End Function

        Public Class AppSettings
            ''' <summary>
            ''' Returns the raw stored text with no conversion; callers parse it themselves.
            ''' </summary>
            Shared Function GetValue(ByVal key As String) As String
                Dim element As KeyValueConfigurationElement = GetKeyValueConfigurationElement(key)
                Return element.Value
            End Function
        End Class
    End Class
End Namespace
