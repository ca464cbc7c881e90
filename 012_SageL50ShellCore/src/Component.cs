/*
 * Initializes and holds the process-wide context the shell shares: the calling assembly, the
 * application and database names, the Sage company login, and the OLE DB connection to the
 * application's Access database. InitializeComponent drives the startup path. It resolves the Sage
 * data folder, asking the user when needed, and registers the SDO engine. It then shows the
 * company login and makes sure the database file exists and opens. Finally it compares the
 * application version with the one stored in the SysInfo table, upgrading the database when
 * upgrade scripts were supplied. Several accessors throw until that sequence has stored their
 * values, so callers must initialize first. HandleErrorOfLastResort writes exception reports as
 * timestamped log files under a per-application folder in common application data.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Microsoft.VisualBasic.ApplicationServices;
using System.Reflection;
using Obtaza.SageLine50;
using SageDataObject190;
using Obtaza.Windows.Forms;
using Obtaza.CodeBase;
using SageL50Shell.Core.Forms;
using Obtaza.Data.Core;
using System.Diagnostics;
using SageL50Shell.Core.UpgradeManager;
using System.Runtime.InteropServices;
using System.Security.AccessControl;
using System.Windows.Forms;
using SageL50Shell.Core.ObjectStore;

namespace SageL50Shell.Core
{
    [Guid("F21DD442-C855-437d-83C6-568EF8EE997D"), ComVisible(true)]
    public class Component
    {
        #region Static Methods

        /// <summary>
        /// Returns the shared data folder under CommonApplicationData, creating it on first use and
        /// granting the local Users group full control so any account on the machine can write
        /// there. Any failure is rethrown as one exception whose text carries the path and the
        /// original message.
        /// </summary>
        public static string GetBaseApplicationPath()
        {
            string rtnValue = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\ObderixCloud";
            try
            {
                if (!System.IO.Directory.Exists(rtnValue))
                {
                    System.IO.Directory.CreateDirectory(rtnValue);
                    DirectorySecurity ds = new DirectorySecurity(rtnValue, AccessControlSections.Access);
                    FileSystemAccessRule rule = new FileSystemAccessRule("Users", FileSystemRights.FullControl, AccessControlType.Allow);
                    ds.SetAccessRule(rule);
                    System.IO.Directory.SetAccessControl(rtnValue, ds);
                }
                return rtnValue;
            }
            catch (Exception ex)
            {
                throw new Exception(String.Format("Unable to create or access base application path [{1}], please contact Northwind Systems support at support@northwind.example{0}{0}Error Message:{0}{2}", Environment.NewLine, rtnValue, ex.Message));
            }

        }

        /// <summary>
        /// Resolves &lt;base&gt;\&lt;ApplicationName&gt;\Logs, creating it when missing. Any
        /// failure falls back to the base folder, including ApplicationName throwing before
        /// InitializeComponent has run, so error logging still has somewhere to write.
        /// </summary>
        public static string LogFolderPath
        {
            get
            {
                try
                {
                    string logFolderPath = MyFile.Join(GetBaseApplicationPath(), String.Format(@"{0}\Logs", ApplicationName));
                    if (!System.IO.Directory.Exists(logFolderPath))
                    {
                        System.IO.Directory.CreateDirectory(logFolderPath);
                    }
                    return logFolderPath;
                }
                catch (Exception)
                {
                    return GetBaseApplicationPath();
                }
            }
        }

        #endregion

        #region Events and Event Handlers

        /// <summary>
        /// Carries the expected database location to DBNotFound handlers. Name and folder are split
        /// from the one stored full path on each read, e.g. C:\Data\App.mdb gives App.mdb and
        /// C:\Data.
        /// </summary>
        public class DBNotFoundEventArgs : EventArgs
        {
            #region ReplaceWithGeneratedFieldTemplate:FullPropertyStrings(Database,database)
            public const string FIELD_DatabaseFullPath = "DatabaseFullPath";
            public const string FIELD_DatabaseName = "DatabaseName";
            public const string FIELD_DatabasePath = "DatabasePath";
            #endregion
            private string _databaseFullPath;

            public string DatabaseFullPath
            {
                get
                {
                    return _databaseFullPath;
                }
            }

            public string DatabaseName
            {
                get
                {
                    return System.IO.Path.GetFileName(_databaseFullPath);
                }
            }

            public string DatabasePath
            {
                get
                {
                    return System.IO.Path.GetDirectoryName(_databaseFullPath);
                }
            }

            public DBNotFoundEventArgs(string databaseFullPath)
            {
                _databaseFullPath = databaseFullPath;
            }
        }

        public delegate void DBNotFoundEventHandler(object sender, DBNotFoundEventArgs e);

        /// <summary>
        /// Raised by CheckConnection when the database file is missing, before a blank copy is
        /// made. A handler that places a file at DatabasePath prevents that copy.
        /// </summary>
        public static event DBNotFoundEventHandler DBNotFound;

        /// <summary>
        /// Static raiser, so handlers always receive a null sender.
        /// </summary>
        protected static void OnDBNotFound(DBNotFoundEventArgs e)
        {
            if (DBNotFound != null)
            {
                DBNotFound(null, e);
            }
        }

        #endregion

        #region Properties

        /// <summary>
        /// Set to true only when InitializeComponent receives at least one upgrade script; while it
        /// is false, ValidateAppVersionAgainstDBVersion throws on any version mismatch instead of
        /// upgrading.
        /// </summary>
        private static bool _autoUpgradeEnabled = false;
        private static bool _componentIsInitialized = false;
        private static Assembly _runningApplication;
        private static string _applicationName;
        private static string _databaseName;
        /// <summary>
        /// Will contain the connection string to the database accessible through (Sage) SDO calls.
        /// Current SDO database context in used wull be applied here, (i.e. connection string).
        /// </summary>
        private static OleDbServerConnection _dataServer;
        /// <summary>
        /// Will contain the connection string to the database accessible through SQL.
        /// </summary>
        private static OleDbServerConnection _sqlDataServer; 
        private static UpgradeScripts _upgradeScripts;
        private static string _sageLine50Version;
        /// <summary>
        /// -1 marks the year as not yet derived; SageLine50VersionYear fills it lazily.
        /// </summary>
        private static int _sageLine50VersionYear = -1;

        /// <summary>
        /// True only after InitializeComponent has completed every step, including the version
        /// check; it is cleared at the start of each attempt.
        /// </summary>
        public static bool ComponentIsInitialized
        {
            get { return _componentIsInitialized; }
        }

        /// <summary>
        /// Assembly passed to InitializeComponent, whose version is compared with the database
        /// version; throws until it is set.
        /// </summary>
        public static Assembly RunningApplication
        {
            get
            {
                if (_runningApplication == null)
                {
                    throw new Exception(Properties.Resources.MsgError_ComponentNotInitialized);
                }
                return _runningApplication;
            }
        }

        public static string ApplicationName
        {
            get
            {
                if (String.IsNullOrEmpty(_applicationName))
                {
                    throw new Exception(Properties.Resources.MsgError_ComponentNotInitialized);
                }
                return _applicationName;
            }
        }

        public static string DatabaseName
        {
            get
            {
                if (String.IsNullOrEmpty(_databaseName))
                {
                    throw new Exception(Properties.Resources.MsgError_ComponentNotInitialized);
                }
                return _databaseName;
            }
        }

        /// <summary>
        /// Cleared at the start of every InitializeComponent call and set again only by
        /// CheckConnection, so it throws in between.
        /// </summary>
        public static OleDbServerConnection DataServer
        {
            get
            {
                if (_dataServer == null)
                {
                    throw new AvAppDataServerNotInitializedException();
                }
                return _dataServer;
            }
        }

        /// <summary>
        /// Gets the connection to the database accessible through SQL.
        /// It is often set to the same database as <see cref="DataServer"/>.
        /// </summary>
        public static OleDbServerConnection SQLDataServer
        {
            get
            {
                if (_sqlDataServer == null)
                {
                    throw new AvAppDataServerNotInitializedException();
                }
                return _sqlDataServer;
            }
        }

        private static string _debugDBPath;

        /// <summary>
        /// Uses the debug path when one was given to InitializeComponent. Otherwise it joins the
        /// logged-in company's Sage folder and DatabaseName by plain concatenation, so a Path of
        /// C:\Data\ and a name of App.mdb give C:\Data\App.mdb. Needs a completed Sage login.
        /// </summary>
        public static string DatabasePath
        {
            get
            {

                if (String.IsNullOrEmpty(_debugDBPath))
                {
                    return String.Format("{0}{1}", SageApplication.Line50.Path, DatabaseName);
                }
                else
                {
                    return _debugDBPath;
                }
            }
        }

        /// <summary>
        /// ACE OLE DB string for the Access file at DatabasePath, opened in shared mode with the
        /// database password.
        /// </summary>
        public static string ConnectionString
        {
            get
            {
                //OLEDB.4.0 for Access 2007.12, OLEDB.12 for MS Access 2010
                return String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Jet OLEDB:Database Password={1};", Component.DatabasePath, "DB_PASSWORD_PLACEHOLDER");
            }
        }

        /// <summary>
        /// Same as ConnectionString but with Mode=Share Exclusive, so opening it fails while any
        /// other connection holds the file; the upgrade manager switches to it for the length of an
        /// upgrade.
        /// </summary>
        public static string ConnectionStringExclusive
        {
            get
            {
                //OLEDB.4.0 for Access 2007.12, OLEDB.12 for MS Access 2010
                return String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Mode=Share Exclusive;Jet OLEDB:Database Password={1};", Component.DatabasePath, "DB_PASSWORD_PLACEHOLDER");
            }
        }

        public static SageApplication SageApplication
        {
            get
            {
                return MySage.SageApplication;
            }
        }

        /// <summary>
        /// Case- and space-insensitive match of the logged-in Sage user name against manager.
        /// </summary>
        public static bool IsManagerLogin
        {
            get
            {
                return SageApplication.SageUserName.Trim().ToLower() == "manager";
            }
        }

        /// <summary>
        /// Cached on the first successful lookup from the two-character suffix of this assembly's
        /// name, e.g. a suffix of 19 yields Sage L50 v2013. An unknown suffix leaves the field
        /// empty, so each read looks it up again and returns null.
        /// </summary>
        public static string SageLine50Version
        {
            get
            {
                if (String.IsNullOrEmpty(_sageLine50Version))
                {
                    switch (GetSageShellVersion())
                    {
                        case "16":
                            _sageLine50Version = "Sage L50 v2010";
                            break;
                        case "17":
                            _sageLine50Version = "Sage L50 v2011";
                            break;
                        case "18":
                            _sageLine50Version = "Sage L50 v2012";
                            break;
                        case "19":
                            _sageLine50Version = "Sage L50 v2013";
                            break;
                        case "20":
                            _sageLine50Version = "Sage L50 v2014";
                            break;
                        case "21":
                            _sageLine50Version = "Sage L50 v2015";
                            break;
                        case "22":
                            _sageLine50Version = "Sage L50 v2016";
                            break;
                    }
                }
                return _sageLine50Version;
            }
        }

        /// <summary>
        /// Same lookup as SageLine50Version but as a number, e.g. suffix 22 gives 2016. An unknown
        /// suffix keeps -1, and the lookup is retried on each read.
        /// </summary>
        public static int SageLine50VersionYear
        {
            get
            {
                if (_sageLine50VersionYear < 0) //has not been initialized
                {
                    switch (GetSageShellVersion())
                    {
                        case "16":
                            _sageLine50VersionYear = 2010;
                            break;
                        case "17":
                            _sageLine50VersionYear = 2011;
                            break;
                        case "18":
                            _sageLine50VersionYear = 2012;
                            break;
                        case "19":
                            _sageLine50VersionYear = 2013;
                            break;
                        case "20":
                            _sageLine50VersionYear = 2014;
                            break;
                        case "21":
                            _sageLine50VersionYear = 2015;
                            break;
                        case "22":
                            _sageLine50VersionYear = 2016;
                            break;
                    }
                }
                return _sageLine50VersionYear;
            }
        }

        #endregion

        /// <summary>
        /// Overload that always checks the application version against the database version.
        /// </summary>
        public static bool InitializeComponent(Assembly runningApplication, string applicationName, string databaseName, UpgradeScripts upgradeScripts, string debugDBPath)
        {
            return InitializeComponent(runningApplication, applicationName, databaseName, upgradeScripts, debugDBPath, true);
        }

        /// <summary>
        /// Runs the startup sequence in a fixed order. The names must be stored before
        /// Enable3rdParty, which registers under ApplicationName. The Sage login must succeed
        /// before CheckConnection, because DatabasePath reads the logged-in company path. Returns
        /// false only when the user cancels the company login; connection failures throw instead.
        /// Any exception logs off Sage and is rethrown, leaving ComponentIsInitialized false.
        /// </summary>
        public static bool InitializeComponent(Assembly runningApplication, string applicationName, string databaseName, UpgradeScripts upgradeScripts, string debugDBPath, bool validateAppVersionAgainstDBVersion)
        {
            //reset values
            try
            {
                _componentIsInitialized = false;
                _dataServer = null;

                //check for valid variables
                if (runningApplication == null)
                {
                    throw new Exception(String.Format(Properties.Resources.MsgError_InitArgumentNull, "runningApplication"));
                }
                if (String.IsNullOrEmpty(applicationName))
                {
                    throw new Exception(String.Format(Properties.Resources.MsgError_InitArgumentNull, "ApplicationName"));
                }
                if (String.IsNullOrEmpty(databaseName))
                {
                    throw new Exception(String.Format(Properties.Resources.MsgError_InitArgumentNull, "DatabaseName"));
                }

                //initialize properties
                _runningApplication = runningApplication;
                _applicationName = applicationName;
                _databaseName = databaseName;
                _debugDBPath = debugDBPath;

                //login to sage
                string basePath = GetSageLine50BasePath();

                Enable3rdParty(false);

                if (!SageLine50Login(basePath))
                {
                    return false;
                }

                //check for db connection
                if (!CheckConnection())
                {
                    return false;
                }

                //determine if the database can be updated
                if (upgradeScripts != null && upgradeScripts.Count > 0)
                {
                    _autoUpgradeEnabled = true;
                }
                _upgradeScripts = upgradeScripts;

                if (validateAppVersionAgainstDBVersion)
                {
                    ValidateAppVersionAgainstDBVersion();
                }

                //set up finished, Component is fully initialized and ready
                _componentIsInitialized = true;
            }
            catch (Exception ex)
            {
                SageLine50Logoff();
                throw ex;
            }

            return true;
        }

        /// <summary>
        /// Returns the SageLine50 base path used to find COMPANY files for each compnay.
        /// It also allows the user to select the path interactively when the path for
        /// the shell has not being previously selected, saved or when the path does 
        /// not contain any COMPANY files.
        /// </summary>
        /// <returns></returns>
        public static string GetSageLine50BasePath()
        {
            // Loads settings when a settings file exists so a saved path is used; with no saved
            // path, the validator falls back to the standard installation folder.
            if (SettingsFile.FileExists)
            {
                SettingsFile.LoadSettingsFile();
            }
            string basePath = ValidateSageLine50BasePath(SettingsFile.SageBasePath);

            // Neither the saved nor the standard folder holds a COMPANY file, so the user is
            // asked. An invalid choice shows an error and starts the whole lookup again.
            // Cancelling leaves the path empty and ends in the exception below.
            if (String.IsNullOrEmpty(basePath))
            {
                FolderBrowserDialog folderDialog = new FolderBrowserDialog();
                folderDialog.Description = Properties.Resources.Msg_SetupSageBasePathMessage;
                if (folderDialog.ShowDialog() == DialogResult.OK)
                {
                    basePath = ValidateSageLine50BasePath(folderDialog.SelectedPath);
                    if (String.IsNullOrEmpty(basePath))
                    {
                        MyMessageBox.ErrorBox(Properties.Resources.MsgError_InvalidSageBasePathMessage);
                        return GetSageLine50BasePath();
                    }
                    else
                    {
                        basePath = folderDialog.SelectedPath;
                    }
                }
            }

            basePath = ValidateSageLine50BasePath(basePath);
            if (String.IsNullOrEmpty(basePath))
            {
                throw new Exception(Properties.Resources.MsgError_SageBasePathNotProvidedMessage);
            }

            SettingsFile.ResetSageBasePath(basePath);
            return basePath;
        }

        /// <summary>
        /// A folder counts as a Sage data folder only if it contains a file named COMPANY; an empty
        /// argument is first replaced by the standard folder. Returns the folder or an empty
        /// string.
        /// </summary>
        private static string ValidateSageLine50BasePath(string basePath)
        {
            if (String.IsNullOrEmpty(basePath))
            {
                basePath = GetStandardSageLine50BasePath();
            }
            if (System.IO.File.Exists(String.Format(@"{0}\COMPANY", basePath)))
            {
                return basePath;
            }
            else
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// Builds the default data folder from the Windows major version and the Sage version
        /// suffix, e.g. major version 6 with suffix 20 gives C:\ProgramData\Sage\Accounts\2014. A
        /// first digit other than 5 or 6 returns empty. An unknown suffix keeps the folder without
        /// a year, and a folder that does not exist also yields empty.
        /// </summary>
        private static string GetStandardSageLine50BasePath()
        {
            string rtnValue = String.Empty;

            string windowsOSVersion = Environment.OSVersion.Version.Major.ToString();
            if (windowsOSVersion.Substring(0, 1) == "5")
            {
                rtnValue = 
                    @"C:\Documents and Settings\All Users\Application Data\Sage\Accounts\";
            }
            else if (windowsOSVersion.Substring(0, 1) == "6")
            {
                rtnValue = @"C:\ProgramData\Sage\Accounts\";
            }
            else
            {
                return String.Empty;
            }


            switch (GetSageShellVersion())
            {
                case "16":
                    rtnValue = String.Format(@"{0}2010", rtnValue);
                    break;
                case "17":
                    rtnValue = String.Format(@"{0}2011", rtnValue);
                    break;
                case "18":
                    rtnValue = String.Format(@"{0}2012", rtnValue);
                    break;
                case "19":
                    rtnValue = String.Format(@"{0}2013", rtnValue);
                    break;
                case "20":
                    rtnValue = String.Format(@"{0}2014", rtnValue);
                    break;
                case "21":
                    rtnValue = String.Format(@"{0}2015", rtnValue);
                    break;
                case "22":
                    rtnValue = String.Format(@"{0}2016", rtnValue);
                    break;
            }

            if (!System.IO.Directory.Exists(rtnValue))
            {
                rtnValue = String.Empty;
            }

            return rtnValue;
        }

        /// <summary>
        /// Takes the last two characters of the executing assembly's name, e.g. a name ending in 21
        /// returns 21; every version lookup in this class keys on that value.
        /// </summary>
        internal static string GetSageShellVersion()
        {
            string assemblyName = Assembly.GetExecutingAssembly().GetName().Name;
            return assemblyName.Substring(assemblyName.Length - 2, 2);
        }

        /// <summary>
        /// Shows the company selection form for the base path. On OK, it hands the Line50 instance
        /// chosen in the form to the shared Sage application object, from which the company path
        /// and user name are later read.
        /// </summary>
        private static bool SageLine50Login(string path)
        {
            SageCompanyForm companyForm = new SageCompanyForm();
            companyForm.Icon = Properties.Resources.obderix_logo;
            companyForm.InitializeForm(path);

            if (companyForm.ShowDialog()== System.Windows.Forms.DialogResult.OK)
            {
                MySage.SageApplication.RunningInstance = companyForm.SageApplication.Line50;
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Failures are only written to the error log, so this can run inside InitializeComponent's
        /// catch block without replacing the exception being rethrown.
        /// </summary>
        public static void SageLine50Logoff()
        {
            try
            {
                if (SageApplication != null)
                {
                    SageApplication.Disconnect();
                }
            }
            catch (Exception ex)
            {
                Component.HandleErrorOfLastResort("Shell.SageLine50Logoff", ex);
            }
        }

        /// <summary>
        /// Reconnects the Sage application to were it was before <see cref="SageLine50Logoff"/> was called.
        /// </summary>
        public static void SageLine50Login()
        {
                SageApplication.Connect();
        }

        /// <summary>
        /// Makes sure the database file exists, first by raising DBNotFound, then by copying the
        /// blank template if the file is still missing. Opening and closing a connection proves the
        /// file can be reached, and that closed connection is kept as DataServer. Open failures are
        /// rethrown with the original message, so the method only ever returns true.
        /// </summary>
        private static bool CheckConnection()
        {
            if (!System.IO.File.Exists(DatabasePath))
            {
                OnDBNotFound(new DBNotFoundEventArgs(DatabasePath));

                if (!System.IO.File.Exists(DatabasePath))
                {
                    CopyEmptyDatabase();
                }
            }
            OleDbServerConnection connection = new OleDbServerConnection();
            connection.ConnectionString = Component.ConnectionString;
            try
            {
                connection.Open();
            }
            catch (Exception ex)
            {
                throw new Exception(String.Format(Properties.Resources.MsgError_DatabaseConnectionFailed, Environment.NewLine, ex.Message));
            }
            connection.Close();
            _dataServer = connection;

            return true;
        }

        /// <summary>
        /// Compares the application's assembly version with the version in the SysInfo row for
        /// ApplicationName, returning at once when they are equal. A mismatch without upgrade
        /// scripts throws, and so does a database newer than the application. An older database is
        /// upgraded after the user confirms; the method then calls itself to reload and compare
        /// again, so it returns normally only once the two versions match.
        /// </summary>
        private static void ValidateAppVersionAgainstDBVersion()
        {
            SysInfos sysInfos = new SysInfos();
            if (!sysInfos.Load(ApplicationName))
            {
                throw new Exception(Properties.Resources.MsgError_SysInfoTableNotInit);
            }

            AssemblyInfo assemblyInfo = new AssemblyInfo(RunningApplication);
            string shellVersion = String.Format("{0}.{1}.{2}.{3}", assemblyInfo.Version.Major.ToString(), assemblyInfo.Version.Minor.ToString(), assemblyInfo.Version.Build.ToString(), assemblyInfo.Version.Revision.ToString());
            System.Version dbVersionNumber = new System.Version(sysInfos.First.Version);
            System.Version shellVersionNumber = new System.Version(shellVersion);

            //If the two versions match the db connection code is good
            int difference = dbVersionNumber.CompareTo(shellVersionNumber);
            if (difference == 0)
            {
                return;
            }

            if (!_autoUpgradeEnabled)
            {
                throw new Exception(String.Format(Properties.Resources.MsgError_AppVersionAndDBVersionMismatch, shellVersion, sysInfos.First.Version, Environment.NewLine));
            }

            if (difference > 0)
            {
                throw new Exception(String.Format(Properties.Resources.MsgError_AppVersionLowerThanDBVErsion, shellVersion, sysInfos.First.Version, Environment.NewLine));
            }

            if (difference < 0)
            {
                if (!MyMessageBox.IsConfirmed(String.Format(Properties.Resources.MsgConfirm_UpgradeDatabase, shellVersion, sysInfos.First.Version, Environment.NewLine)))
                {
                    throw new Exception(String.Format(Properties.Resources.MsgError_AppVersionAndDBVersionMismatch, shellVersion, sysInfos.First.Version, Environment.NewLine));
                }
                // Starts from the stored version, so only the chain of scripts beginning there is
                // applied.
                DBUrgradeManager dbUpgradeManager = new DBUrgradeManager(_upgradeScripts, sysInfos.First.Version);
                dbUpgradeManager.UpgradeDatabase();
                ValidateAppVersionAgainstDBVersion();
            }
        }

        /// <summary>
        /// Copies the file named DatabaseName from the application's startup folder to DatabasePath
        /// and clears the read-only flag on the copy so it can be written. It is only reached when
        /// the target is missing; any failure is rethrown with the creation-failed message.
        /// </summary>
        private static void CopyEmptyDatabase()
        {
            try
            {
                string sourcePath = MyFile.Join(Application.StartupPath, DatabaseName);
                string targetPath = DatabasePath;
                System.IO.File.Copy(sourcePath, targetPath);
                System.IO.FileInfo fileInfo = new System.IO.FileInfo(targetPath);
                fileInfo.IsReadOnly = false;

            }
            catch (Exception ex)
            {
                throw new Exception(String.Format(Properties.Resources.MsgError_DatabaseCreationFailed, Environment.NewLine, ex.Message));
            }
        }

        /// <summary>
        /// Acts only while the Sage SDO engine is unregistered. Saved keys are loaded, and the key
        /// dialog is forced when the settings report no valid serial number; keys entered in the
        /// dialog are passed to the settings before registering. A failed registration calls this
        /// again with ask set, so the user is asked once more. Exceptions are shown in an error
        /// box, not rethrown, and the success message appears only when the user was asked.
        /// </summary>
        public static void Enable3rdParty(bool ask)
        {
            try
            {
                if (!MySage.SageApplication.Line50SDOEngine.IsRegistered)
                {
                    if (SettingsFile.FileExists)
                    {
                        SettingsFile.LoadSettingsFile();
                    }

                    if (!SettingsFile.SDOValidNo)
                    {
                        ask = true;
                    }

                    if (ask)
                    {
                        SDOActivationForm activationForm = new SDOActivationForm();
                        if (activationForm.ShowDialog() == DialogResult.OK)
                        {
                            SettingsFile.ResetSDOKeys(activationForm.SerialNumber, activationForm.Key);
                        }
                    }

                    if (!MySage.SageApplication.Line50SDOEngine.Register(SettingsFile.SDOSerialNo, SettingsFile.SDOKey, Component.ApplicationName, "Northwind Systems Ltd.", eProgramTypes.eProgTypeThirdParty))
                    {
                        Enable3rdParty(true);
                    }
                    else
                    {
                        if (ask)
                        {
                            MyMessageBox.Show("Sage SDO Data Objects have been successfully registered.");
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                string errorMessage = "An occurred while attempting to register the Sage Line 50 SDK Keys to allow for a third party application ({1}) to access Sage Line 50{0}{0}Error Message:{0}{2}";
                errorMessage = String.Format(errorMessage, Environment.NewLine, ApplicationName, ex.Message);
                MyMessageBox.ErrorBox(errorMessage);
            }
        }

        /// <summary>
        /// Builds a plain-text report of the source, time, message, stack trace and any inner
        /// exception, and writes it to a new log file. For an AvValidationException, the messages
        /// in its ExceptionList are appended to the main message. Any failure while building or
        /// saving is swallowed, so callers can use this from their own catch blocks.
        /// </summary>
        public static void HandleErrorOfLastResort(string source, Exception ex)
        {
            StringBuilder sb = new StringBuilder();

            try
            {
                string exceptionMessage = ex.Message;
                // GetType equality matches only that exact type; a subclass is logged with its
                // main message alone.
                if (ex.GetType() == typeof(AvValidationException))
                {
                    StringBuilder sbValidation = new StringBuilder();
                    foreach (Exception exVal in ((AvValidationException)ex).ExceptionList)
                    {
                        sbValidation.AppendLine(exVal.Message);
                    }
                    exceptionMessage = String.Format("{0}{1}{1}{2}", exceptionMessage, Environment.NewLine, sbValidation.ToString());
                }

                sb.AppendLine(String.Format("TALRILIA ERROR OF LAST RESORT LOG - START"));
                sb.AppendLine();
                sb.AppendLine(String.Format("Date and Time: {0}", DateTime.Now.ToString()));
                sb.AppendLine(String.Format("Throwing Source: {0}", source));
                sb.AppendLine();

                sb.AppendLine("---------------------------------------------------------------");
                sb.AppendLine(String.Format("Error Message:"));
                sb.AppendLine(String.Format("{0}", exceptionMessage));

                sb.AppendLine("---------------------------------------------------------------");
                sb.AppendLine(String.Format("Error Stack Trace:"));
                sb.AppendLine(ex.StackTrace);

                sb.AppendLine("---------------------------------------------------------------");
                if (ex.InnerException != null)
                {
                    sb.AppendLine(String.Format("Inner Error Message:"));
                    sb.AppendLine(ex.InnerException.Message);

                    sb.AppendLine("---------------------------------------------------------------");
                    sb.AppendLine(String.Format("Inner Error Stack Trace:"));
                    sb.AppendLine(ex.InnerException.StackTrace);

                    sb.AppendLine("---------------------------------------------------------------");
                }

                sb.AppendLine();
                sb.AppendLine(String.Format("TALRILIA ERROR OF LAST RESORT LOG - END"));

                SaveErrorLogFile(source, sb.ToString());
            }
            catch (Exception)
            {
                //do nothing
            }
        }

        /// <summary>
        /// File names take the form yyyy.MM.dd_HH.mm_&lt;source&gt;.log under LogFolderPath. Two
        /// errors from the same source in the same minute are told apart by GetUniqueFileName.
        /// </summary>
        private static void SaveErrorLogFile(string baseFileName, string fileContent)
        {
            System.IO.File.WriteAllText(GetUniqueFileName(String.Format("{0}_{1}", DateTime.Now.ToString("yyyy.MM.dd_HH.mm"), baseFileName)), fileContent);
        }

        /// <summary>
        /// If name.log exists, tries name (2).log, name (3).log and so on, returning the first free
        /// name.
        /// </summary>
        private static string GetUniqueFileName(string baseFileName)
        {
            string logFolderPath = LogFolderPath;
            string filename = baseFileName;
            string fullFilePath = String.Format(@"{0}\{1}.log", logFolderPath, filename);

            if (System.IO.File.Exists(fullFilePath))
            {
                for (int i = 2; i < 9999; i++)
                {
                    fullFilePath = String.Format(@"{0}\{1} ({2}).log", logFolderPath, filename, i.ToString());
                    if (!System.IO.File.Exists(fullFilePath))
                    {
                        break;
                    }
                }
            }
            return fullFilePath;
        }
    }
}
