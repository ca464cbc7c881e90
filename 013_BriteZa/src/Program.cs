/*
 * Starts the desktop program, runs its main form in a loop, and tears down on exit. Main performs
 * an ordered startup: third-party license keys, a single-instance check, an Access database engine
 * check, splash screen, folder clean-up, a version check and product license parsing. Only then
 * does it enter a loop that initialises the data component, logs the user in, ensures setup exists
 * and runs the main form. The static Restart flag decides whether the loop repeats after the form
 * closes, with settings refreshed in between. The shared splashScreen process is opened and closed
 * at several points, and every exit path goes through the finally block that logs the user off.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Obtaza.CodeBase;
using MSH = PelreRex.Services.LicenseService;
using Obtaza.McConnect;
using Obtaza.McConnect.UI.Forms;
using Obtaza.Windows.Forms;
using PelreRex.Exceptions;
using Obtaza.SageL50v25.UI.Forms;
using BriteZa.Forms;
using Divelements.WizardFramework;
using SageL50Shell.Core;
using ApplicationException = Obtaza.McConnect.UI.Exceptions.ApplicationException;
using Obtaza.McConnect.SageLink;
using System.Diagnostics;
using System.Reflection;
using Obtaza.McConnect.BusinessObjects;
using Application = System.Windows.Forms.Application;

namespace BriteZa
{
    /// <summary>
    /// Holds process-wide state that other code reads, such as license-derived flags, or sets, such
    /// as Restart, to ask Main to run the main form again.
    /// </summary>
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        public static bool Restart = false;
        /// <summary>
        /// Set by ValidateLicense when any of the report tokens plrep, plrepv2, bsrep or rep equals
        /// 1, then copied into ComponentManager.
        /// </summary>
        public static bool ReportModuleEnabled;
        public static bool DataViewOnly;
        /// <summary>
        /// Shop count from the license "sh=" token, forced to at least 1 by ValidateLicense.
        /// </summary>
        public static int LicenseShopCount;

        /// <summary>
        /// Current splash process. It is replaced on each OpenSplashScreen call and never cleared,
        /// so CloseSplash may act on a process that has already ended.
        /// </summary>
        static Process splashScreen;
        [STAThread]
        static void Main(string[] args)
        {
            // ValidateLicenseExException is swallowed silently, while any other failure is logged
            // and shown in an error dialog; the finally block runs in both cases.
            try
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                // License keys are assigned before any form that could use those control libraries
                // is created.
                SetThirdPartyLicense();

                // A second instance exits here before any splash, clean-up or database work
                // happens.
                if (ApplicationRunningHelper.AlreadyRunning())
                    return;

                // checking for the access data db engine 2007
                if (!CheckAccessDatabaseEngine())
                    return;

                // perform data opertations after restart
                DataMaintenanceManager.DatabaseCompactAndRepair_AfterRun_ShowMessage(args);

                // The splash runs as a separate SplashScreen.exe process, so it stays responsive
                // while startup work blocks this thread.
                OpenSplashScreen();

                // perform actions releated to the clean up
                PerformObtazaCleanUp();

                // A true result from the version check ends startup without validating the license
                // or opening the main form.
                if (UpgradeScriptService.CheckLatestVersion(true))
                    return;

                // validate license
                ValidateLicense();

                // restart point for the application...
                while (true)
                {
                    // The splash is closed before component initialisation and reopened right
                    // after login.
                    CloseSplash();
                    // The handler is attached on every pass of the restart loop, so a restart adds
                    // another subscription to the same event.
                    Component.DBNotFound += new Component.DBNotFoundEventHandler(Component_DBNotFound);

                    // A false result ends Main; the finally block still attempts logoff.
                    if (!Component.InitializeComponent(Assembly.GetExecutingAssembly(), "BriteZa", "BriteZa.DTA", UpgradeScriptService.SetUpgradeScripts(), string.Empty))
                        return;
                    ComponentManager.UserLogIn(SageL50Shell.Core.Component.SageApplication.SageUserName);

                    // keeping the standard mail body (messy thing on Netscape/mozzila 4.08 versions)..
                    DraleRen.Component.DisableDefualtBodySetting = true;

                    OpenSplashScreen();

                    // POINT TO KNOW: Additional information of the company changed after running the app...
                    DataMaintenanceManager.DatabaseCompactAndRepair_AfterRun_DeleteDummy();
                    // Throws if the company has no setup and setup cannot be completed, which ends
                    // the loop through the general catch.
                    ValidateApplicationInitialized();

                    var mainForm = new MainForm();
                    mainForm.InitializeForm();

                    CloseSplash();

                    // main point of the application
                    Application.Run(mainForm);

                    // Restart is only true here if something set it while the main form was
                    // running; otherwise the program ends normally.
                    if (!Restart)
                        break;

                    // Settings are refreshed in every component and the logoff happens before the
                    // next pass initialises and logs in again. Restart is then reset so the
                    // following session does not loop by default.
                    Obtaza.McConnect.ComponentManager.RefreshSettings();
                    Obtaza.McConnect.Franchise.ComponentManager.RefreshSettings();
                    Obtaza.McConnect.Retail.ComponentManager.RefreshSettings();
                    Obtaza.McConnect.COAv2.Component.RefreshSettings();
                    Component.SageLine50Logoff();
                    Restart = false;
                }
            }
            catch (ValidateLicenseExException)
            {
            }
            catch (Exception ex)
            {
                // The error is logged first, then the splash is closed so the error dialog is not
                // hidden behind it.
                ComponentManager.HandleErrorOfLastResort("Program.Main", ex);
                CloseSplash();

                // If the error dialog itself fails, the original exception is logged a second time
                // rather than the dialog failure.
                try
                {
                    AdvancedErrorMessageForm messageForm = new AdvancedErrorMessageForm();
                    messageForm.InitializeForm(ex);
                    messageForm.ShowDialog();
                }
                catch (Exception)
                {
                    ComponentManager.HandleErrorOfLastResort("Program.Main", ex);
                }
            }
            finally
            {
                // Each cleanup step has its own try block, so one failure does not stop the later
                // logoff steps.
                CloseSplash();
                try
                {
                    var userName = string.Empty;
                    // Reading the user name may throw if the component was never initialised; the
                    // empty string then skips the logout call.
                    try
                    {
                        userName = Component.SageApplication.SageUserName;
                    }
                    catch (Exception)
                    {
                    }

                    if (!string.IsNullOrEmpty(userName))
                        ComponentManager.UserLogOut(Component.SageApplication.SageUserName);
                }
                catch (Exception ex)
                {
                    ComponentManager.HandleErrorOfLastResort("Program.Main.McConnectLogOff", ex);
                }

                try
                {
                    // Logoff is attempted even when startup failed before login.
                    Component.SageLine50Logoff();
                }
                catch (Exception ex)
                {
                    ComponentManager.HandleErrorOfLastResort("Program.Main.SageLine50LogOff", ex);
                }
            }
        }

        /// <summary>
        /// When the component reports a missing database, an existing BriteZa.accdb in the same
        /// folder is renamed to the expected full path. If that file is absent, nothing is done.
        /// </summary>
        static void Component_DBNotFound(object sender, Component.DBNotFoundEventArgs e)
        {
            var oldDBPath = MyFile.Join(e.DatabasePath, "BriteZa.accdb");
            if (File.Exists(oldDBPath))
                File.Move(oldDBPath, e.DatabaseFullPath);
        }
        /// <summary>
        /// Assigns each library's license key from XceedLicencer; it must run before those controls
        /// are constructed.
        /// </summary>
        private static void SetThirdPartyLicense()
        {
            Xceed.Grid.Licenser.LicenseKey = XceedLicencer.GridLicense;
            Xceed.Editors.Licenser.LicenseKey = XceedLicencer.EditorsLicense;
            Xceed.SmartUI.Licenser.LicenseKey = XceedLicencer.SmartUILicense;
            Xceed.Chart.Licenser.LicenseKey = XceedLicencer.ChartLicense;
        }

        /// <summary>
        /// Validate License...
        /// </summary>
        private static void ValidateLicense()
        {
            // validate license of the application...
            string info = MSH.ValidateLicenseEx("MCCONNECT");

            // store the readonly mode flag depending upon...
            //   * ro - data only...

            try
            {
                // Defaults are reset before parsing, but DataViewOnly is not reset and keeps any
                // earlier true value.
                ReportModuleEnabled = false;
                LicenseShopCount = 1;
                // The info string is a ';'-separated list of tokens compared after trimming and
                // lower-casing. For example "RO=1; sh=3" sets DataViewOnly and LicenseShopCount =
                // 3. A null info throws here and is rewrapped by the catch below.
                foreach (string tpl in info.Split(';'))
                {
                    if (tpl.Trim().ToLower() == "plrep=1")
                        ReportModuleEnabled = true;
                    if (tpl.Trim().ToLower() == "plrepv2=1")
                        ReportModuleEnabled = true;
                    if (tpl.Trim().ToLower() == "bsrep=1")
                        ReportModuleEnabled = true;
                    if (tpl.Trim().ToLower() == "rep=1")
                        ReportModuleEnabled = true;

                    // data view only
                    if (tpl.Trim().ToLower() == "ro=1")
                        DataViewOnly = true;

                    // SHOP COUNT
                    if (tpl.Trim().ToLower().StartsWith("sh="))
                    {
                        var count = 0;
                        // The value is taken by removing "sh=" from the lower-cased token. For
                        // example " SH=5" becomes " 5", which Int32.TryParse accepts as 5, while
                        // "sh=abc" fails and leaves the previous count.
                        if (Int32.TryParse(tpl.ToLower().Replace("sh=", ""), out count))
                            LicenseShopCount = count;
                    }
                }

                // A parsed zero or negative count, as in "sh=0", falls back to 1.
                if (LicenseShopCount <= 0)
                    LicenseShopCount = 1;

                // Pushes the parsed flags into ComponentManager, where the rest of the program
                // reads them.
                ComponentManager.IsReadOnlyMode = DataViewOnly;
                ComponentManager.LicenseShopCount = LicenseShopCount;
                ComponentManager.ReportModuleEnabled = ReportModuleEnabled;
            }
            catch (Exception exc)
            {
                // Any parsing failure is rethrown as a general Exception carrying the inner
                // message. Main's general catch then logs it and shows it.
                throw new Exception(String.Format("The Product Info Contained in the License Info is not in a correct format, see error details:{0}{0}{1}{0}{0}Please Contact Fabrikam Support!", Environment.NewLine, exc.Message));
            }
        }

        /// <summary>
        /// Validate Application is initialized
        /// </summary>
        private static void ValidateApplicationInitialized()
        {
            // Any one of these is enough to treat the company as set up: existing shops, retail
            // parameters or franchise parameters.
            if (ComponentManager.Shops.Count > 0)
                return;

            if (Obtaza.McConnect.Retail.BusinessObjects.RCParameters.Fetch() != null)
                return;
            if (Obtaza.McConnect.Franchise.BusinessObjects.FCParameters.Fetch() != null)
                return;

            // Setup is only offered to a full-access login that does not hold a read-only license.
            // Other cases throw, stopping startup with the given message.
            if (!SageService.IsFullAccessLogin)
                throw new Exception("Application is not set-up, please log-in as Manager to set-it up!");

            if (DataViewOnly)
                throw new Exception("Your license is a 'Read-Only' license, you cannot run the set-up on this company!");

            // Cancelling the setup wizard throws, so the main form is never shown for an
            // unconfigured company.
            var wForm = new SetupWizardForm();
            wForm.InitializeForm();
            if (wForm.ShowDialog() != DialogResult.OK)
                throw new Exception("The application was not set-up!");
        }

        /// <summary>
        /// perform the obtaza clean up related process
        /// </summary>
        private static void PerformObtazaCleanUp()
        {
            // Removes the two old folders and the settings file under CommonApplicationData. Each
            // step has its own try block, so one failure is logged without skipping the rest.
            try
            {
                // delete the old common application data...
                var appPath = string.Format(@"{0}\Obtaza_BriteZa", System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData));
                if (Directory.Exists(appPath))
                {
                    try
                    {
                        // A failed recursive delete is tried once more; a second failure reaches
                        // the outer catch and is logged.
                        Directory.Delete(appPath, true);
                    }
                    catch (Exception)
                    {
                        Directory.Delete(appPath, true);
                    }
                }

            }
            catch (Exception ex)
            {
                ComponentManager.HandleErrorOfLastResort("BriteZa.Program.PerformObtazaCleanUp.DeleteOldAppPath", ex);
            }


            try
            {
                var appPath = string.Format(@"{0}\BriteZa", System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData));
                if (Directory.Exists(appPath))
                {
                    try
                    {
                        Directory.Delete(appPath, true);
                    }
                    catch (Exception)
                    {
                        Directory.Delete(appPath, true);
                    }
                }

            }
            catch (Exception ex)
            {
                ComponentManager.HandleErrorOfLastResort("BriteZa.Program.PerformObtazaCleanUp.DeleteOldAppPath", ex);
            }


            // delete McConnetions_SageSettings.xml
            try
            {
                // The settings file is deleted on every start whenever it exists.
                var filePath = string.Format(@"{0}\BriteZa_SageSettings.xml", System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData));
                if (File.Exists(filePath))
                {
                    File.Delete(filePath);
                }
            }
            catch (Exception ex)
            {
                ComponentManager.HandleErrorOfLastResort("BriteZa.Program.PerformObtazaCleanUp.DeleteOldAppPath", ex);
            }
        }

        /// <summary>
        /// Starts SplashScreen.exe with one argument of the form "app;version;customerCode". A
        /// launch failure is logged and startup continues without a splash.
        /// </summary>
        private static void OpenSplashScreen()
        {
            try
            {
                splashScreen = new Process();
                // Spaces are replaced with underscores so the name does not add separators to the
                // argument string.
                var app = "BriteZa (for EvdeVia's)".Replace(" ", "_");
                var version = Application.ProductVersion;
                var customerCode = MSH.GetCustomerCode("MCCONNECT");
                // The three values are joined with ';'. A ';' inside any value would change how
                // the argument splits.
                var arg = string.Format("{0};{1};{2}", app, version, customerCode);

                splashScreen.StartInfo.FileName = MyFile.Join(Application.StartupPath, "SplashScreen.exe");
                splashScreen.StartInfo.Arguments = arg;
                splashScreen.StartInfo.UseShellExecute = false;
                splashScreen.StartInfo.WindowStyle = ProcessWindowStyle.Normal;

                splashScreen.Start();
            }
            catch (Exception ex)
            {
                ComponentManager.HandleErrorOfLastResort("BriteZa.Program.OpenSplashScreen", ex);
            }
        }

        /// <summary>
        /// All exceptions are swallowed, so this can be called repeatedly, including after the
        /// splash process has exited.
        /// </summary>
        private static void CloseSplash()
        {
            try
            {
                if (splashScreen != null)
                {
                    splashScreen.CloseMainWindow();
                    // Kill follows CloseMainWindow without waiting, so the splash is ended even if
                    // it ignores the close request.
                    splashScreen.Kill();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Checks whether Access DB Engine exists or not
        /// </summary>
        private static bool CheckAccessDatabaseEngine()
        {
            // When the engine is missing, the user must confirm a download or startup is aborted
            // with an exception. After the download the installer is launched and false is
            // returned so Main exits.
            var installed = IsAccessDBEngineInstalled();

            if (!installed)
            {
                CloseSplash();
                if (
                    !MyMessageBox.IsConfirmed(
                        String.Format(
                            @"Fabrikam BriteZa Software requires Microsoft™ Access Database Engine 2007 or higher.{0}{0}The package is not installed on this computer, click yes to download and install the package.",
                            System.Environment.NewLine)))
                    throw new Exception("The Application cannot start!");

                // The installer is saved to the temp folder; DownloadAccessDBEngine skips the
                // download if the file is already there.
                var fileName = MyFile.Join(ComponentManager.ApplicationFolderPathTemp, "AccessDatabaseEngine.exe");
                DownloadAccessDBEngine(fileName);

                MyMessageBox.Show(
                    "The package has been downloaded successfully, install the package and run Fabrikam BriteZa again.!");

                // start the process
                Process.Start(fileName);
                // False makes Main return, so the user restarts the program after installing.
                return false;
            }
            return true;


        }

        /// <summary>
        /// Check whether the "DataAccessEngine.exe is installed...
        /// </summary>
        /// <returns></returns>
        private static bool IsAccessDBEngineInstalled()
        {
            // Scans DisplayName values under the HKLM Uninstall key for names containing
            // "microsoft" plus either "access mui" or "access database engine" together with 2007
            // or 2010. Any error returns false, which leads to the download prompt.
            try
            {
                // Key that contains list of all installed programs
                string uninstallKey = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall";

                // Open HKLM key
                using (Microsoft.Win32.RegistryKey rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(uninstallKey))
                {
                    // Get all the sub keys (all software programs)
                    foreach (String keyName in rk.GetSubKeyNames())
                    {
                        // open the key and get the value of DisplayName to compare against input
                        using (var key = rk.OpenSubKey(keyName))
                        {
                            try
                            {
                                // Subkeys without a DisplayName, or that fail to read, are skipped
                                // rather than ending the scan.
                                var name = key.GetValue("DisplayName");
                                if (name == null)
                                    continue;

                                // Matching is case-insensitive because the name is lower-cased
                                // first. For example "Microsoft Access database engine 2010
                                // (English)" matches the second test.
                                var val = name.ToString().ToLower();
                                if (val.Contains("microsoft"))
                                {
                                    // check for offical package
                                    if (val.Contains("access mui") && val.Contains("2007")
                                        || val.Contains("access mui") && val.Contains("2010"))
                                    {
                                        if (Environment.MachineName == "DEV-PC.example")
                                            continue;
                                        return true;
                                    }

                                    // check for obderix/obtaza package
                                    if (val.Contains("access database engine") && val.Contains("2007")
                                        || val.Contains("access database engine") && val.Contains("2010"))
                                        return true;
                                }
                            }
                            catch (Exception)
                            {
                            }
                        }
                    }
                }
                // Reached only if no subkey matched.
                return false;
            }
            catch (Exception ex)
            {
                ComponentManager.HandleErrorOfLastResort("TMGC.Program.IsAccessDBEngineInstalled", ex);
                return false;
            }
        }

        /// <summary>
        /// Shows a wait message while the installer is downloaded to fileName. Any failure is
        /// logged and rethrown with instructions, and the message form is closed in every case.
        /// </summary>
        public static void DownloadAccessDBEngine(string fileName)
        {
            var messageForm = new MessageForm();
            try
            {
                messageForm.InitializeForm("Microsoft™ Access Database Engine 2007", "Microsoft™ Access Database Engine 2007 is being downloaded, this process may take up to few minutes, please wait...");

                // An existing file is reused without checking its contents, and the finally block
                // still closes the form.
                if (File.Exists(fileName))
                    return;

                const string url = @"http://downloads.example/support/utils/access-db-engine/accessdatabaseengine.exe";
                WebClientHelper.DownaloadFile(url, fileName);
            }
            catch (Exception ex)
            {
                ComponentManager.HandleErrorOfLastResort("TMGC.Program.DownloadFile", ex);
                throw new Exception(
                    String.Format(
                        "Microsoft™ Access Database Engine 2007 could not be downloaded for the following error:{0}{0}{1}{0}{0}Please go to Microsoft web-site and download the 'Microsoft™ Access Database Engine 2007'",
                        Environment.NewLine, ex.Message));
            }
            finally
            {
                // The wait form is closed whether the download succeeded, was skipped, or threw.
                messageForm.Close();
                messageForm = null;
            }
        }
    }
}
