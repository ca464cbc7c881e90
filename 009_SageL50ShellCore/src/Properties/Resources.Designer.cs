namespace SageL50Shell.Core.Properties {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("SageL50Shell.Core.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static System.Drawing.Icon obderix_logo {
            get {
                object obj = ResourceManager.GetObject("obderix_logo", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Icon Icon_Database {
            get {
                object obj = ResourceManager.GetObject("Icon_Database", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Icon Icon_Sage {
            get {
                object obj = ResourceManager.GetObject("Icon_Sage", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Icon Icon_User {
            get {
                object obj = ResourceManager.GetObject("Icon_User", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static string License4Development_v1 {
            get {
                return ResourceManager.GetString("License4Development_v1", resourceCulture);
            }
        }
        
        internal static string Msg_LicenseActivationSuccesful {
            get {
                return ResourceManager.GetString("Msg_LicenseActivationSuccesful", resourceCulture);
            }
        }
        
        internal static string Msg_LicenseExpiringNotification {
            get {
                return ResourceManager.GetString("Msg_LicenseExpiringNotification", resourceCulture);
            }
        }
        
        internal static string Msg_SetupSageBasePathMessage {
            get {
                return ResourceManager.GetString("Msg_SetupSageBasePathMessage", resourceCulture);
            }
        }
        
        internal static string MsgConfirm_UpgradeDatabase {
            get {
                return ResourceManager.GetString("MsgConfirm_UpgradeDatabase", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseEmptyKey {
            get {
                return ResourceManager.GetString("MsgErr_LicenseEmptyKey", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseEmptySerialNo {
            get {
                return ResourceManager.GetString("MsgErr_LicenseEmptySerialNo", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseExpiredMessage {
            get {
                return ResourceManager.GetString("MsgErr_LicenseExpiredMessage", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseFileCorrupted {
            get {
                return ResourceManager.GetString("MsgErr_LicenseFileCorrupted", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseInvalidKey {
            get {
                return ResourceManager.GetString("MsgErr_LicenseInvalidKey", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseKeyIncompatileWithProduct {
            get {
                return ResourceManager.GetString("MsgErr_LicenseKeyIncompatileWithProduct", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseKeyIncompatileWithSerialNo {
            get {
                return ResourceManager.GetString("MsgErr_LicenseKeyIncompatileWithSerialNo", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseNotActivated {
            get {
                return ResourceManager.GetString("MsgErr_LicenseNotActivated", resourceCulture);
            }
        }
        
        internal static string MsgErr_LicenseUpdateEarlierExpiryDate {
            get {
                return ResourceManager.GetString("MsgErr_LicenseUpdateEarlierExpiryDate", resourceCulture);
            }
        }
        
        internal static string MsgError_AppVersionAndDBVersionMismatch {
            get {
                return ResourceManager.GetString("MsgError_AppVersionAndDBVersionMismatch", resourceCulture);
            }
        }
        
        internal static string MsgError_AppVersionLowerThanDBVErsion {
            get {
                return ResourceManager.GetString("MsgError_AppVersionLowerThanDBVErsion", resourceCulture);
            }
        }
        
        internal static string MsgError_ComponentNotInitialized {
            get {
                return ResourceManager.GetString("MsgError_ComponentNotInitialized", resourceCulture);
            }
        }
        
        internal static string MsgError_DatabaseConnectionFailed {
            get {
                return ResourceManager.GetString("MsgError_DatabaseConnectionFailed", resourceCulture);
            }
        }
        
        internal static string MsgError_DatabaseCreationFailed {
            get {
                return ResourceManager.GetString("MsgError_DatabaseCreationFailed", resourceCulture);
            }
        }
        
        internal static string MsgError_InitArgumentNull {
            get {
                return ResourceManager.GetString("MsgError_InitArgumentNull", resourceCulture);
            }
        }
        
        internal static string MsgError_InvalidSageBasePathMessage {
            get {
                return ResourceManager.GetString("MsgError_InvalidSageBasePathMessage", resourceCulture);
            }
        }
        
        internal static string MsgError_LicenseKeyInvalid {
            get {
                return ResourceManager.GetString("MsgError_LicenseKeyInvalid", resourceCulture);
            }
        }
        
        internal static string MsgError_LicenseKeyInvalidExpiryDate {
            get {
                return ResourceManager.GetString("MsgError_LicenseKeyInvalidExpiryDate", resourceCulture);
            }
        }
        
        internal static string MsgError_SageBasePathNotProvidedMessage {
            get {
                return ResourceManager.GetString("MsgError_SageBasePathNotProvidedMessage", resourceCulture);
            }
        }
        
        internal static string MsgError_SettingsFileNotFound {
            get {
                return ResourceManager.GetString("MsgError_SettingsFileNotFound", resourceCulture);
            }
        }
        
        internal static string MsgError_SysInfoTableNotInit {
            get {
                return ResourceManager.GetString("MsgError_SysInfoTableNotInit", resourceCulture);
            }
        }
        
        internal static System.Drawing.Icon Symbol_Check {
            get {
                object obj = ResourceManager.GetObject("Symbol_Check", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
    }
}
