Namespace My.Resources
''' <summary>
''' Gives typed access to the assembly's "Obtaza.Data.Core.Resources" resource set; each string
''' property looks its value up by key in the Culture override if one is set.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
 Friend Module Resources

    ''' <summary>
    ''' Created lazily on first use of ResourceManager and reused for every later lookup.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Nothing by default, which makes lookups use the current thread's UI culture.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The check and assignment are not locked, so concurrent first calls may each create a
            ' manager, and the last assignment is the one kept.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded resource name, and resources are read from
                ' the assembly that contains this module.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Obtaza.Data.Core.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend ReadOnly Property InvalidBackupLocationMessage() As String
        Get
            ' GetString returns Nothing when the key is not found in any culture it searches.
            Return ResourceManager.GetString("InvalidBackupLocationMessage", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ReadyForBackupMessage() As String
        Get
            Return ResourceManager.GetString("ReadyForBackupMessage", resourceCulture)
        End Get
    End Property
End Module
End Namespace

Namespace My

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Wrapped with Synchronized so the single shared settings instance can be used from
        ''' several threads; Default returns that same instance.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.Obtaza.Data.Core.My.MySettings
            Get
                ' Lets code write My.Settings instead of MySettings.Default; both reach the same
                ' instance.
                Return Global.Obtaza.Data.Core.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
