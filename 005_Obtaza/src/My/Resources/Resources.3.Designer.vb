Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Obtaza.Security.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property BuiltInGroupDeleteMessage() As String
            Get
                Return ResourceManager.GetString("BuiltInGroupDeleteMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BuiltInLoginDisableMessage() As String
            Get
                Return ResourceManager.GetString("BuiltInLoginDisableMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BuiltInRoleDeleteMessage() As String
            Get
                Return ResourceManager.GetString("BuiltInRoleDeleteMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DecryptErrorMessage() As String
            Get
                Return ResourceManager.GetString("DecryptErrorMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ForceLogoutWarningMessage() As String
            Get
                Return ResourceManager.GetString("ForceLogoutWarningMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GroupDeleteConfirmMessage() As String
            Get
                Return ResourceManager.GetString("GroupDeleteConfirmMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvalidConnectionException() As String
            Get
                Return ResourceManager.GetString("InvalidConnectionException", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property keymgr_dll_Ico6_ico_Ico1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("keymgr_dll_Ico6_ico_Ico1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoginDisabledMessage() As String
            Get
                Return ResourceManager.GetString("LoginDisabledMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NewLoginAutoDisabledMessage() As String
            Get
                Return ResourceManager.GetString("NewLoginAutoDisabledMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NewUserSetupMessage() As String
            Get
                Return ResourceManager.GetString("NewUserSetupMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RoleDeleteConfirmMessage() As String
            Get
                Return ResourceManager.GetString("RoleDeleteConfirmMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserRolesNotInitializedMessage() As String
            Get
                Return ResourceManager.GetString("UserRolesNotInitializedMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TryNewServerConnectionOnError() As String
            Get
                Return ResourceManager.GetString("TryNewServerConnectionOnError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DirectoryNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("DirectoryNotFoundMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgressGridCancelMessage() As String
            Get
                Return ResourceManager.GetString("ProgressGridCancelMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportingMailTemplate() As String
            Get
                Return ResourceManager.GetString("ReportingMailTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Browse_OpenFile() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Browse_OpenFile", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Browse_SaveFile() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Browse_SaveFile", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Browse_Folder_2() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Browse_Folder_2", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Browse_Color() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Browse_Color", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Browse_Font() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Browse_Font", resourceCulture), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
