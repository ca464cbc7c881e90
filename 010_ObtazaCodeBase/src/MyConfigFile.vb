' Reads appSettings values from the running executable's configuration file. The nested
' AppSettings.GetValue delegates to the protected lookup, which reopens the configuration on every
' call and throws AvAppsettingsKeyNotFoundException for a missing key instead of returning
' Nothing.
Imports System.Configuration

Public Class MyConfigFile
    Protected Shared Function GetKeyValueConfigurationElement(ByVal key As String) As KeyValueConfigurationElement
        Dim config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim element As KeyValueConfigurationElement = config.AppSettings.Settings(key)
        If element Is Nothing Then
            Throw New AvAppsettingsKeyNotFoundException(key)
        End If
        Return element

    End Function

    Public Class AppSettings
        Public Shared Function GetValue(ByVal key As String) As String
            Dim element As KeyValueConfigurationElement = GetKeyValueConfigurationElement(key)
            Return element.Value
        End Function

    End Class
End Class
