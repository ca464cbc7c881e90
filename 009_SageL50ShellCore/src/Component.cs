/*
 * Holds the shell's process-wide state in static fields and sets it up in InitializeComponent.
 * That call resolves the Sage company folder, registers the SDO engine, logs the user in through a
 * company form, checks or creates the OLE DB database, and compares the database's stored version
 * with the running assembly's version, optionally running upgrade scripts. Most public properties
 * throw until that call has stored their backing value, so it must come first. A failed
 * initialization logs off from Sage before rethrowing. Unhandled errors can be saved as
 * timestamped text files under a per-application Logs folder.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security.AccessControl;
using Obtaza.Data.Core;
using System.Reflection;
using Obtaza.SageLine50;
using SageDataObject220;
using System.IO;
using System.Windows.Forms;
using Obtaza.CodeBase;
using Obtaza.Windows.Forms;


namespace SageL50Shell.Core
{
    public class Component
    {
        #region Fields (Private)

        /// <summary>
        /// Set true by InitializeComponent only when a non-empty script list is passed. It decides
        /// whether a version mismatch is offered as an upgrade or reported as an error.
        /// </summary>
        private static bool _autoUpgradeEnabled = false;
        /// <summary>
        /// When non-empty, this replaces the Sage-derived location that DatabasePath returns.
        /// </summary>
        private static string _debugDBPath = null;
        private static bool _componentIsInitialized = false;
        private static System.Reflection.Assembly _runningApplication = null;
        private static string _applicationName = null;
        private static string _databaseName = null;
        private static OleDbServerConnection _dataServer = null;
        private static OleDbServerConnection _sqlDataServer = null;
        private static UpgradeManager.UpgradeScripts _upgradeScripts = null;
        /// <summary>
        /// -1 means the year has not been computed yet; SageLine50VersionYear fills it on first
        /// read and keeps it for the rest of the process.
        /// </summary>
        private static int _sageLine50VersionYear = -1;
        private static string _sageLine50Version = null;

        #endregion

        #region Properties (Public)

        /// <summary>
        /// Returns a fixed subfolder of the machine-wide common application data folder and creates
        /// it on first use. Settings and logs for every application are stored beneath it.
        /// </summary>
        public static string GetBaseApplicationPath()
        {
            string AppDataPath = string.Format("{0}\\{1}", System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "MeldaLix");
            try
            {
                if (!Directory.Exists(AppDataPath))
                {
                    Directory.CreateDirectory(AppDataPath);

                    //*** SET WRITE PERMISSIONS FOR ALL USERS FOR THIS FOLDER
                    DirectorySecurity dSecurity = new DirectorySecurity(AppDataPath, AccessControlSections.Access);
                    // A newly created folder gets a full-control allow rule for the local Users
                    // group, so every account can write settings and logs there. An existing
                    // folder's permissions are left as they are.
                    FileSystemAccessRule accRule = new FileSystemAccessRule("Users", FileSystemRights.FullControl, AccessControlType.Allow); //*** USERS
                    dSecurity.SetAccessRule(accRule);
                    Directory.SetAccessControl(AppDataPath, dSecurity);
                    //SECURITY PERMISSIONS SET ***
                }

                return AppDataPath;
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("Unable to create or access base application path [{1}], please contact Northwind support at support@northwind.example{0}{0}Error Message:{0}{2}", System.Environment.NewLine, AppDataPath, ex.Message));
            }
        }
        /// <summary>
        /// Builds &lt;base&gt;\&lt;ApplicationName&gt;\Logs and creates it when it is absent.
        /// </summary>
        public static string LogFolderPath
        {
            get
            {
                try
                {
                    string AppLogPath = MyFile.Join(Component.GetBaseApplicationPath(), string.Format("{0}\\{1}", ApplicationName, "Logs"));

                    if (!Directory.Exists(AppLogPath))
                    {
                        Directory.CreateDirectory(AppLogPath);
                    }

                    return AppLogPath;
                }
                catch (Exception)
                {
                    // Any failure falls back to the base folder. This includes reading
                    // ApplicationName before initialization, which throws, so errors logged that
                    // early land in the base folder.
                    return GetBaseApplicationPath();
                }
            }
        }

        public static event DBNotFoundEventHandler DBNotFound;
        /// <summary>
        /// The event is static, so handlers receive a null sender; when there is no subscriber,
        /// nothing happens.
        /// </summary>
        protected static void OnDBNotFound(DBNotFoundEventArgs e)
        {
            if (DBNotFound != null)
                DBNotFound(null, e);
        }
        /// <summary>
        /// Carries the full path of the missing database; each read of the name or folder splits it
        /// from that path with Path.
        /// </summary>
        public class DBNotFoundEventArgs : EventArgs
        {
            #region Fields (Private)
            private string _databaseFullPath;
            #endregion

            #region Constants (Public)
            public const string FIELD_DatabaseFullPath = "DatabaseFullPath";
            public const string FIELD_DatabaseName = "DatabaseName";
            public const string FIELD_DatabasePath = "DatabasePath";
            #endregion

            #region Properties [ALL] (Public)
            public string DatabaseFullPath { get { return _databaseFullPath; } }
            public string DatabaseName { get { return Path.GetFileName(_databaseFullPath); } }
            public string DatabasePath { get { return Path.GetDirectoryName(_databaseFullPath); } }
            #endregion

            #region Constructors (Public)
            public DBNotFoundEventArgs(string databaseFullPath)
            {
                _databaseFullPath = databaseFullPath;
            }
            #endregion
        }
        public delegate void DBNotFoundEventHandler(object sender, DBNotFoundEventArgs e);


        public static bool ComponentIsInitialized { get { return _componentIsInitialized; } }
        /// <summary>
        /// Throws the not-initialized message until InitializeComponent has stored the assembly.
        /// ApplicationName and DatabaseName below do the same while their values are null or empty.
        /// </summary>
        public static System.Reflection.Assembly RunningApplication
        {
            get
            {
                if (_runningApplication == null)
                    throw new Exception(Properties.Resources.MsgError_ComponentNotInitialized);
                return _runningApplication;
            }
        }
        public static string ApplicationName
        {
            get
            {
                if (string.IsNullOrEmpty(_applicationName))
                    throw new Exception(Properties.Resources.MsgError_ComponentNotInitialized);
                return _applicationName;
            }
        }
        public static string DatabaseName
        {
            get
            {
                if (string.IsNullOrEmpty(_databaseName))
                    throw new Exception(Properties.Resources.MsgError_ComponentNotInitialized);
                return _databaseName;
            }
        }
        /// <summary>
        /// Throws a dedicated exception instead of returning null, so a successful read never
        /// yields null. InitializeComponent clears the field, and only CheckConnection sets it
        /// again.
        /// </summary>
        public static OleDbServerConnection DataServer
        {
            get
            {
                if (_dataServer == null)
                    throw new AvAppDataServerNotInitializedException();
                return _dataServer;
            }
        }
        public static OleDbServerConnection SQLDataServer
        {
            get
            {
                if (_sqlDataServer == null)
                    throw new AvAppDataServerNotInitializedException();
                return _sqlDataServer;
            }
        }
        /// <summary>
        /// Returns the debug path as it is when one is given. Otherwise it joins the Sage
        /// application's Path and DatabaseName with no separator added between them.
        /// </summary>
        public static string DatabasePath
        {
            get
            {
                if (string.IsNullOrEmpty(_debugDBPath))
                    return string.Format("{0}{1}", SageApplication.Line50.Path, DatabaseName);
                return _debugDBPath;
            }
        }
        /// <summary>
        /// Shared-mode connection string; it is rebuilt on every read, so it follows DatabasePath.
        /// </summary>
        public static string ConnectionString
        {
            get { return string.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Jet OLEDB:Database Password={1};", DatabasePath, "<database-password>"); }
        }
        /// <summary>
        /// Same as ConnectionString but in Share Exclusive mode, so opening it fails while another
        /// connection holds the file; the upgrade manager relies on this.
        /// </summary>
        public static string ConnectionStringExclusive
        {
            get { return string.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Mode=Share Exclusive;Jet OLEDB:Database Password={1};", DatabasePath, "<database-password>"); }
        }
        public static SageApplication SageApplication
        {
            get { return MySage.SageApplication; }
        }
        /// <summary>
        /// Trims and lower-cases the Sage user name before comparing, so " Manager " also matches.
        /// </summary>
        public static bool IsManagerLogin
        {
            get { return SageApplication.SageUserName.Trim().ToLower() == "manager"; }
        }
        public static string SageLine50Version
        {
            get
            {
                if (string.IsNullOrEmpty(_sageLine50Version))
                {
                    _sageLine50Version = string.Format("Sage L50 v{0}", SageLine50VersionYear);
                }

                return _sageLine50Version;
            }
        }
        public static int SageLine50VersionYear
        {
            get
            {
                if (_sageLine50VersionYear < 0)
                {
                    int CurrentVersion = GetSageShellVersionInt();
                    // Example: an assembly name ending in 22 gives 1994 + 22 = 2016; a non-numeric
                    // suffix gives version 0 and year 1994.
                    _sageLine50VersionYear = 1994 + CurrentVersion;
                }

                return _sageLine50VersionYear;
            }
        }

        #endregion

        #region Methods (Public)

        public static bool InitializeComponent(System.Reflection.Assembly runningApplication, string applicationName, string databaseName, UpgradeManager.UpgradeScripts upgradeScripts, string debugDBPath)
        {
            return InitializeComponent(runningApplication, applicationName, databaseName, upgradeScripts, debugDBPath, true);
        }
        /// <summary>
        /// The arguments are stored first because GetSageLine50BasePath, Enable3rdParty and
        /// CheckConnection read ApplicationName, DatabaseName or DatabasePath. The database check
        /// runs only after a successful login. The version check runs last because an upgrade works
        /// through DataServer, which CheckConnection sets. A cancelled login or failed check
        /// returns false and leaves the component uninitialized. Any exception logs off from Sage
        /// and is rethrown.
        /// </summary>
        public static bool InitializeComponent(System.Reflection.Assembly runningApplication, string applicationName, string databaseName, UpgradeManager.UpgradeScripts upgradeScripts, string debugDBPath, bool validateAppVersionAgainstDBVersion)
        {
            try
            {
                _componentIsInitialized = false;
                _dataServer = null;


                #region Basic Validation

                if (runningApplication == null)
                    throw new Exception(string.Format(Properties.Resources.MsgError_InitArgumentNull, "runningApplication"));
                if (string.IsNullOrEmpty(applicationName))
                    throw new Exception(string.Format(Properties.Resources.MsgError_InitArgumentNull, "ApplicationName"));
                if (string.IsNullOrEmpty(databaseName))
                    throw new Exception(string.Format(Properties.Resources.MsgError_InitArgumentNull, "DatabaseName"));

                _runningApplication = runningApplication;
                _applicationName = applicationName;
                _databaseName = databaseName;
                _debugDBPath = debugDBPath;

                #endregion


                string SageLine50BasePath = GetSageLine50BasePath();
                Enable3rdParty(false);

                if (!SageLine50Login(SageLine50BasePath))
                     return false;

                if (!CheckConnection())
                    return false;

                if (upgradeScripts != null && upgradeScripts.Count > 0)
                    _autoUpgradeEnabled = true;

                _upgradeScripts = upgradeScripts;

                if (validateAppVersionAgainstDBVersion)
                    ValidateAppVersionAgainstDBVersion();

                _componentIsInitialized = true;
                return true; //Successfull 
            }
            catch (Exception ex)
            {
                SageLine50Logoff();
                throw ex;
            }
        }

        /// <summary>
        /// Tries three sources in order: the path saved in the settings file, then the standard
        /// install location, then a folder chosen by the user. The accepted path is written back to
        /// the settings file, so the dialog appears only while no valid path is stored or found.
        /// </summary>
        public static string GetSageLine50BasePath()
        {
            if (SettingsFile.FileExists)
                SettingsFile.LoadSettingsFile();

            string SageBasePath = ValidateSageLine50BasePath(SettingsFile.SageBasePath);
            if (string.IsNullOrEmpty(SageBasePath))
            {
                FolderBrowserDialog fbd = new FolderBrowserDialog();
                fbd.Description = Properties.Resources.Msg_SetupSageBasePathMessage;

                if (fbd.ShowDialog() == DialogResult.OK)
                {
                    SageBasePath = ValidateSageLine50BasePath(fbd.SelectedPath);
                    if (string.IsNullOrEmpty(SageBasePath))
                    {
                        MyMessageBox.ErrorBox(Properties.Resources.MsgError_InvalidSageBasePathMessage);
                        // An invalid selection shows an error and restarts the whole lookup, so
                        // the dialog reopens until a valid folder is chosen or the user cancels.
                        return GetSageLine50BasePath();
                    }
                    else
                        SageBasePath = fbd.SelectedPath;
                }
            }
            // This line is also reached after a cancelled dialog, when the value is empty.
            // Validation then retries the standard location, and the method throws only if that
            // also fails.
            SageBasePath = ValidateSageLine50BasePath(SageBasePath);

            if (string.IsNullOrEmpty(SageBasePath))
                throw new Exception(Properties.Resources.MsgError_SageBasePathNotProvidedMessage);

            SettingsFile.ResetSageBasePath(SageBasePath);
            return SageBasePath;
        }
        /// <summary>
        /// A folder is valid only when it contains a file named COMPANY, and empty input is first
        /// replaced by the standard location. The method returns the path or an empty string.
        /// </summary>
        private static string ValidateSageLine50BasePath(string basePath)
        {
            if (string.IsNullOrEmpty(basePath))
                basePath = GetStandardSageLine50BasePath();

            if (File.Exists(string.Format("{0}\\COMPANY", basePath)))
                return basePath;
            else
                return string.Empty;
        }
        private static string GetStandardSageLine50BasePath()
        {
            string BasePath = string.Empty;
            string OSMajorVersion = System.Environment.OSVersion.Version.Major.ToString();

            // Only the first character of the major version is compared: 5 and 6 choose a root
            // folder, while anything else returns empty. For example, 10 starts with 1 and so
            // returns empty.
            if (OSMajorVersion.Substring(0, 1) == "5")
                BasePath = @"C:\Documents and Settings\All Users\Application Data\Sage\Accounts\";
            else if (OSMajorVersion.Substring(0, 1) == "6")
                BasePath = @"C:\ProgramData\Sage\Accounts\";
            else
                return string.Empty;


            // The year is appended, and the result is kept only if that directory exists.
            BasePath = string.Format("{0}{1}", BasePath, SageLine50VersionYear);
            if (!System.IO.Directory.Exists(BasePath))
            {
                BasePath = string.Empty;
            }

            return BasePath;
        }

        /// <summary>
        /// Uses the last two characters of this assembly's name as the shell version. A name
        /// shorter than two characters makes Substring throw, which yields "0".
        /// </summary>
        public static string GetSageShellVersion()
        {
            try
            {
                string currentAssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name;
                return currentAssemblyName.Substring(currentAssemblyName.Length - 2, 2);
            }
            catch (Exception)
            {
                return "0"; 
            }
        }
        public static int GetSageShellVersionInt()
        {
            try
            {
                return Convert.ToInt32(GetSageShellVersion());
            }
            catch (Exception)
            {
                return 0;
            }
        }

        /// <summary>
        /// Shows the company selection form for the base path. Only an OK result stores the form's
        /// Line50 object as the running Sage instance; any other result counts as a cancelled
        /// login.
        /// </summary>
        private static bool SageLine50Login(string path)
        {
            //Initialize Sage Line 50 Connection
            SageCompanyForm companyForm = new SageCompanyForm();
            companyForm.Icon = Properties.Resources.obderix_logo;

            companyForm.InitializeForm(path);
            if (companyForm.ShowDialog() == DialogResult.OK)
            {
                MySage.SageApplication.RunningInstance = companyForm.SageApplication.Line50;
                return true;
            }
            return false;
        }
        /// <summary>
        /// Errors are logged rather than thrown, so this call inside InitializeComponent's catch
        /// block does not replace the exception being rethrown.
        /// </summary>
        public static void SageLine50Logoff()
        {
            try
            {
                if (SageApplication != null)
                    SageApplication.Disconnect();
            }
            catch (Exception ex)
            {
                HandleErrorOfLastResort("Shell.SageLine50Logoff", ex);
            }
        }
        public static void SageLine50Login()
        {
            SageApplication.Connect();
        }

        /// <summary>
        /// When the database file is missing, DBNotFound handlers get a chance to put it in place.
        /// If it is still missing, the empty database shipped beside the executable is copied in.
        /// The connection is opened once to prove it works, then closed and kept as DataServer. The
        /// method returns true or throws, never false.
        /// </summary>
        private static bool CheckConnection()
        {
            if (File.Exists(DatabasePath) == false)
            {
                OnDBNotFound(new DBNotFoundEventArgs(DatabasePath));
                if (!File.Exists(DatabasePath))
                {
                    CopyEmptyDatabase();
                }
            }

            OleDbServerConnection cn = new OleDbServerConnection();
            cn.ConnectionString = Component.ConnectionString;
            try { cn.Open(); }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Properties.Resources.MsgError_DatabaseConnectionFailed, System.Environment.NewLine, ex.Message));
            }
            cn.Close();


            _dataServer = cn;
            return true;
        }
        private static void ValidateAppVersionAgainstDBVersion()
        {
            ObjectStore.SysInfos infos = new ObjectStore.SysInfos();
            if (!infos.Load(ApplicationName))
                throw new Exception(Properties.Resources.MsgError_SysInfoTableNotInit);


            Microsoft.VisualBasic.ApplicationServices.AssemblyInfo appInfo = new Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(RunningApplication);
            string runningAppVersion = string.Format("{0}.{1}.{2}.{3}", appInfo.Version.Major, appInfo.Version.Minor, appInfo.Version.Build, appInfo.Version.Revision);
            System.Version dbVerison = new System.Version(infos.First.Version);
            System.Version appVersion = new System.Version(runningAppVersion);


            /*Version Comparison
             * 0: Identical Versions
             * >0: DBVersion is greater than the current app version
             * <0: DBVersion is less than the current app version
             */
            int compVersion = dbVerison.CompareTo(appVersion);
            if (compVersion == 0)
                return; //Identical Versions - perfect match, do nothing
            else if (!_autoUpgradeEnabled)
                throw new Exception(String.Format(Properties.Resources.MsgError_AppVersionAndDBVersionMismatch,
                                                        runningAppVersion, infos.First.Version, System.Environment.NewLine));
            else if (compVersion > 0)
                throw new Exception(String.Format(Properties.Resources.MsgError_AppVersionLowerThanDBVErsion,
                                                        runningAppVersion, infos.First.Version, System.Environment.NewLine));
            else if (compVersion < 0)
            {
                //Prompt user to confirm DB Upgrade
                if (!MyMessageBox.IsConfirmed(string.Format(Properties.Resources.MsgConfirm_UpgradeDatabase,
                                                            runningAppVersion, infos.First.Version, System.Environment.NewLine)))
                {
                    throw new Exception(String.Format(Properties.Resources.MsgError_AppVersionAndDBVersionMismatch,
                                                        runningAppVersion, infos.First.Version, System.Environment.NewLine));
                }


                UpgradeManager.DBUrgradeManager upgradeManager = new UpgradeManager.DBUrgradeManager(_upgradeScripts, infos.First.Version);
                upgradeManager.UpgradeDatabase();
                // The recursive call reloads the stored version and repeats the whole comparison.
                // It returns only once the versions match; otherwise it throws or prompts again.
                ValidateAppVersionAgainstDBVersion();
            }
        }
        /// <summary>
        /// Copies the file named DatabaseName from the executable's folder to DatabasePath.
        /// File.Copy does not overwrite an existing target, and any failure is rethrown with the
        /// creation-failed message.
        /// </summary>
        private static void CopyEmptyDatabase()
        {
            try
            {
                string src = Obtaza.CodeBase.MyFile.Join(System.Windows.Forms.Application.StartupPath, DatabaseName);
                string target = DatabasePath;


                //Copy File
                System.IO.File.Copy(src, target);
                //Remove Read-only attribute
                System.IO.FileInfo fileInfo = new System.IO.FileInfo(target);
                // The copy keeps the source's attributes, so read-only is cleared here to let the
                // database be written.
                fileInfo.IsReadOnly = false;
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Properties.Resources.MsgError_DatabaseCreationFailed, System.Environment.NewLine, ex.Message));
            }
        }

        /// <summary>
        /// Does nothing when the SDO engine is already registered. Otherwise it loads the stored
        /// keys and forces the activation form when they are not both seven characters long. It
        /// saves any keys entered there and tries to register. A failed registration calls this
        /// method again with ask set, so the form reappears after each failure. Exceptions are
        /// shown in an error box and not rethrown.
        /// </summary>
        public static void Enable3rdParty(bool ask)
        {
            try
            {
                if (!SageApplication.Line50SDOEngine.IsRegistered)
                {
                    if (SettingsFile.FileExists)
                        SettingsFile.LoadSettingsFile();
                    if (!SettingsFile.SDOValidNo)
                        ask = true;

                    if (ask)
                    {
                        SageL50Shell.Core.Forms.SDOActivationForm f = new SageL50Shell.Core.Forms.SDOActivationForm();
                        if (f.ShowDialog() == DialogResult.OK)
                        {
                            SettingsFile.ResetSDOKeys(f.SerialNumber, f.Key);
                        }
                    }


                    //*** BEGIN CHECK SDO REGISTRATION
                    if (!SageApplication.Line50SDOEngine.Register(SettingsFile.SDOSerialNo, SettingsFile.SDOKey, Component.ApplicationName, "Northwind Systems Ltd.", 17))
                    {
                        Enable3rdParty(true); //Prompt user for new keys
                    }
                    else if (ask)
                    {
                        MyMessageBox.Show("Sage SDO Data Objects have been successfully registered.");
                    }
                    //**** END CHECK SDO REGISTRATION
                }   
            }
            catch (Exception ex)
            {
                MyMessageBox.ErrorBox(ex.Message);
            }
        }

        /// <summary>
        /// Builds a plain-text report with the time, source, message, stack trace and one level of
        /// inner exception, then saves it. When the type is exactly AvValidationException, because
        /// subclasses do not match this test, each listed message is appended. Any failure is
        /// swallowed, so this method never throws.
        /// </summary>
        public static void HandleErrorOfLastResort(string source, Exception ex)
        {
            StringBuilder sb = new StringBuilder();
            try
            {
                string ex_message = ex.Message;
                if (ex.GetType() == typeof(AvValidationException))
                {
                    StringBuilder sb_valConcat = new StringBuilder();
                    foreach (Exception exInner in ((AvValidationException)ex).ExceptionList)
                        sb_valConcat.AppendLine(exInner.Message);

                    ex_message = string.Format("{0}{1}{1}{2}", ex_message, System.Environment.NewLine, sb_valConcat.ToString());
                }

                sb.AppendLine(string.Format("TALRILIA ERROR OF LAST RESORT LOG - START"));
                sb.AppendLine();
                sb.AppendLine(string.Format("Date and Time: {0}", DateTime.Now.ToString()));
                sb.AppendLine(string.Format("Throwing Source: {0}", source));
                sb.AppendLine();
                sb.AppendLine("---------------------------------------------------------------");
                sb.AppendLine(string.Format("Error Message:"));
                sb.AppendLine(string.Format("{0}", ex_message));
                sb.AppendLine("---------------------------------------------------------------");
                sb.AppendLine(string.Format("Error Stack Trace:"));
                sb.AppendLine(ex.StackTrace);
                sb.AppendLine("---------------------------------------------------------------");
                //***   INNER EXCEPTION
                if (ex.InnerException != null)
                {
                    sb.AppendLine(string.Format("Inner Error Message:"));
                    sb.AppendLine(ex.InnerException.Message);
                    sb.AppendLine("---------------------------------------------------------------");
                    sb.AppendLine(string.Format("Inner Error Stack Trace:"));
                    sb.AppendLine(ex.InnerException.StackTrace);
                    sb.AppendLine("---------------------------------------------------------------");
                }
                //*** END INNER EXCEPTION
                sb.AppendLine();
                sb.AppendLine(string.Format("TALRILIA ERROR OF LAST RESORT LOG - END"));

                Component.SaveErrorLogFile(source, sb.ToString());
            }
            catch (Exception)
            {
            }
        }
        private static void SaveErrorLogFile(string baseFileName, string fileContent)
        {
            // The name is the time to the minute, an underscore and the source, for example
            // yyyy.MM.dd_HH.mm_Shell.SageLine50Logoff.
            File.WriteAllText(Component.GetUniqueFileName(string.Format("{0}_{1}", DateTime.Now.ToString("yyyy.MM.dd_HH.mm"), baseFileName)), fileContent);
        }
        /// <summary>
        /// Returns &lt;LogFolderPath&gt;\&lt;name&gt;.log. When that file exists, it returns the
        /// first free "&lt;name&gt; (n).log" for n from 2 upward, so errors from one source within
        /// one minute get separate files.
        /// </summary>
        private static string GetUniqueFileName(string baseFileName)
        {
            string FilePath = Component.LogFolderPath;
            string FileName = baseFileName;
            string FileFullPath = string.Format("{0}\\{1}.log", FilePath, FileName);
            if (File.Exists(FileFullPath))
            {
                for (int i = 2; i < 9999; i++)
                {
                    FileFullPath = string.Format("{0}\\{1} ({2}).log", FilePath, FileName, i.ToString());
                    if (!File.Exists(FileFullPath))
                        break;
                }
            }
            return FileFullPath;
        }

        #endregion
    }
}
