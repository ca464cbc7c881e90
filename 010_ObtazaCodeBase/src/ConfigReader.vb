' Looks up one appSettings value in the running executable's configuration file, which is reopened
' on each call. A missing key raises AvAppsettingsKeyNotFoundException rather than returning
' Nothing. The nested AppSettings.GetValue is the public path and delegates to the shared
' protected lookup.
Imports System.Configuration

<Obsolete("This class is now obsolete, please use MyConfigFile instead", False)> Public Class ConfigReader
    Protected Shared Function GetKeyValueConfigurationElement(ByVal key As String) As KeyValueConfigurationElement
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim result As KeyValueConfigurationElement = config.AppSettings.Settings(key)
        If result Is Nothing Then
            Throw New AvAppsettingsKeyNotFoundException(key)
        End If
        Return result
    End Function
    Public Class AppSettings
        Public Shared Function GetValue(ByVal key As String) As String
            Dim result As KeyValueConfigurationElement = GetKeyValueConfigurationElement(key)
            Return result.Value
        End Function
    End Class
End Class
