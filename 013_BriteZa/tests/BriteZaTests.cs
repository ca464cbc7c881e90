using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BriteZa.Forms;
using Microsoft.Win32;
using Obtaza.McConnect.BusinessObjects;
using SageL50Shell.Core;
using Xunit;
using McConnect = Obtaza.McConnect;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BriteZa.Tests
{
    public class StartUpTests
    {
        static void Main(params string[] args) =>
            typeof(Program).GetMethod("Main", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static).Invoke(null, new object[] { args });

        const string EngineKey = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\BriteZaTestAccessEngine";

        [Fact]
        public void WithoutTheAccessEngineStartUpOffersItsDownload()
        {
            Registry.LocalMachine.DeleteSubKey(EngineKey, false);
            var seen = Ui.Run(() => Main(),
                ("MessageBoxForm", f => Ui.Answer(f, DialogResult.No)),
                ("AdvancedErrorMessageForm", f => f.Close()));
            Assert.Contains("Access Database Engine 2007", seen[0]);
            Assert.Contains("The Application cannot start!", seen[1]);
        }

        /// <summary>The licence server stand-in on a free 127.0.0.1 port, PelreRex's setting pointed at it; no licence file.</summary>
        [Fact]
        public void WithoutALicenceStartUpEndsAtTheLicenceCheck()
        {
            var listener = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            listener.Start();
            int port = ((System.Net.IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            var server = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LicenseServer.exe"), port.ToString()) { UseShellExecute = false });
            PelreRex.Config.BaseURLOverwrite = "http://127.0.0.1:" + port;
            PelreRex.Config.LicenseInfoFilePath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;
            using (var key = Registry.LocalMachine.CreateSubKey(EngineKey))
                key.SetValue("DisplayName", "Microsoft Access database engine 2010 (English)");
            try
            {
                System.Threading.Thread.Sleep(1000);
                var seen = Ui.Run(() => Main("compactAndRepair=1|\"\""),
                    ("MessageBoxForm", f => Ui.Answer(f, DialogResult.OK)),
                    ("CustomerCodeForm", f => { f.Controls.OfType<TextBox>().Single().Text = "C1001"; Ui.Answer(f, DialogResult.OK); }),
                    ("MessageBoxForm", f => Ui.Answer(f, DialogResult.OK)));
                Assert.Contains("compact and repair completed successfully", seen[0]);
                Assert.Contains("No License information was found on our server", seen[2]);
                Assert.Equal(3, seen.Count);
                Assert.False(Component.ComponentIsInitialized);
            }
            finally
            {
                Registry.LocalMachine.DeleteSubKey(EngineKey, false);
                server.Kill();
            }
        }

        [Fact]
        public void FailedCompactAndRepairIsShownWithItsMessage()
        {
            var seen = Ui.Run(() => DataMaintenanceManager.DatabaseCompactAndRepair_AfterRun_ShowMessage(new[] { "compactAndRepair=0|File in use#NL#by another user" }),
                ("MessageBoxForm", f => Ui.Answer(f, DialogResult.OK)));
            Assert.Contains("process has failed!", seen[0]);
            Assert.Contains("File in use" + Environment.NewLine + "by another user", seen[0]);
            Assert.Empty(Ui.Run(() => DataMaintenanceManager.DatabaseCompactAndRepair_AfterRun_ShowMessage(new[] { "/other" })));
        }

        [Fact]
        public void UpgradeScriptsChainFrom1000ToTheProgramVersion()
        {
            var scripts = UpgradeScriptService.SetUpgradeScripts();
            Assert.Equal(48, scripts.Count);
            Assert.Equal("1.0.0.0", scripts[0].FromVersion);
            Assert.Equal(typeof(Program).Assembly.GetName().Version.ToString(), scripts.Last().ToVersion);
            Assert.Equal(5, scripts[0].Scripts.Count);
            Assert.Equal(2, scripts[1].Scripts.Count);
            Assert.All(scripts, s => Assert.EndsWith(string.Format("Version = '{0}' WHERE SysID = 'BriteZa'", s.ToVersion), s.Scripts.Last()));
        }
    }

    /// <summary>Behind the licence check: the Sage company is logged in and the shell knows the database.</summary>
    public class WindowTests
    {
        static readonly string Dir = Path.Combine(Path.GetTempPath(), "britezatests-" + Guid.NewGuid().ToString("N"));

        static WindowTests()
        {
            Directory.CreateDirectory(Dir);
            File.WriteAllText(Path.Combine(Dir, "BriteZa.DTA"), "database");
            File.WriteAllText(Path.Combine(Dir, "SETUP.DTA"), "Pizza Ltd\n");
            File.WriteAllText(Path.Combine(Dir, "Users.tsv"), "USER_NAME\tPASSWORD\nmanager\tsecret\n");
            try { Component.GetBaseApplicationPath(); } catch (Exception) { }
            string settings = Obtaza.CodeBase.MyFile.Join(Obtaza.CodeBase.MyFile.Join(Component.GetBaseApplicationPath(), "BriteZaTest"),
                string.Format("SageSettings_SDOv{0}_{1}_{2}.xml", Component.GetSageShellVersion(), Environment.UserDomainName, Environment.UserName));
            if (File.Exists(settings)) File.Delete(settings);
            Ui.Run(() => Assert.ThrowsAny<Exception>(() => Component.InitializeComponent(typeof(Program).Assembly, "BriteZaTest", "BriteZa.DTA", null, Path.Combine(Dir, "BriteZa.DTA"))),
                ("DialogForm", f => f.Close()));
            Component.SageApplication.Connect("manager", "secret", Dir);
        }

        static void Next(Form f) => Press(f, "Next >");
        static void Press(Form f, string text) => f.BeginInvoke((Action)(() => Ui.Button(f, text).PerformClick()));

        /// <summary>Run as its own process by the test below, so that its program folder is this output folder, which holds dbsrv.exe as BriteZa's does.</summary>
        static void Main() => DataMaintenanceManager.DatabaseCompactAndRepair_Run();

        /// <summary>The main window's Compact &amp; Repair: dbsrv compacts the database and restarts a script named BriteZa.exe in the current folder.</summary>
        [Fact]
        public void CompactAndRepairStartsDbsrvFromTheProgramFolder()
        {
            File.WriteAllText(Path.Combine(Dir, "BriteZa.exe"), "#!/bin/sh\necho \"$@\" > args.txt\n");
            System.Diagnostics.Process.Start("chmod", "+x " + Path.Combine(Dir, "BriteZa.exe")).WaitForExit();
            System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("mono", typeof(WindowTests).Assembly.Location) { UseShellExecute = false, WorkingDirectory = Dir }).WaitForExit();
            var argsFile = Path.Combine(Dir, "args.txt");
            for (int i = 0; i < 200 && !File.Exists(argsFile); i++) System.Threading.Thread.Sleep(100);
            System.Threading.Thread.Sleep(100);
            Assert.Equal("compactAndRepair=1|", File.ReadAllText(argsFile).Trim());
        }

        [Fact]
        public void SetUpWizardValidatesEachPageBeforeMovingOn()
        {
            var shop = McConnect.ComponentManager.Shops.AddNew();
            shop.ShopCode = "R1";
            string logs = Directory.CreateDirectory(Path.Combine(Dir, "logs")).FullName;
            var seen = Ui.Run(() =>
            {
                using (var form = new SetupWizardForm())
                {
                    form.InitializeForm();
                    Assert.Equal(DialogResult.Cancel, form.ShowDialog());
                }
            },
                ("SetupWizardForm", Next),
                ("SetupWizardForm", Next),
                ("MessageBoxForm", f => { shop.ShopName = "Rome"; Ui.Answer(f, DialogResult.OK); }),
                ("SetupWizardForm", Next),
                ("SetupWizardForm", Next),
                ("SetupWizardForm", Next),
                ("SetupWizardForm", Next),
                ("MessageBoxForm", f => Ui.Answer(f, DialogResult.OK)),
                ("SetupWizardForm", f => { foreach (var p in new[] { "ArchivePath", "LogPath", "ExportPath" }) Ui.Find<TextBox>(f, p).Text = logs; Next(f); }),
                ("SetupWizardForm", f => Press(f, "Cancel")),
                ("MessageBoxForm", f => Ui.Answer(f, DialogResult.Yes)));
            Assert.Contains("Restaurants Settings", seen[1]);
            Assert.Contains("needs a code and a name", seen[2]);
            Assert.Contains("Retail Default Locations", seen[6]);
            Assert.Contains("folder", seen[7]);
            Assert.Contains("Franchise Sage Settings", seen[9]);
            Assert.Contains("discard", seen[10]);
        }

        [Fact]
        public void MainWindowOpensPurgeBackUpAndUpdateCheckAndAsksForARestart()
        {
            var seen = Ui.Run(() =>
            {
                using (var form = new MainForm())
                {
                    form.InitializeForm();
                    form.ShowDialog();
                }
            },
                ("MainForm", f => Menu(f, "Purge Transactions")),
                ("MainForm", f => Menu(f, "Back-Up Database")),
                ("DatabaseBackUpForm", f => f.Close()),
                ("MainForm", f => Menu(f, "Check for Updates")),
                ("AdvancedErrorMessageForm", f => f.Close()),
                ("MainForm", f => Menu(f, "Restart")));
            try
            {
                Assert.True(Program.Restart);
                Assert.Contains("Purge Posted Transactions", seen[1]);
                Assert.Contains("Back-Up BriteZa Database", seen[2]);
                Assert.Contains("could not be retrieved", seen[4]);
            }
            finally { Program.Restart = false; }
        }

        static void Menu(Form f, string item) =>
            f.BeginInvoke((Action)(() => f.MainMenuStrip.Items.Cast<ToolStripItem>().Single(i => i.Text.Replace("&&", "&") == item.Replace("&&", "&")).PerformClick()));

        [Fact]
        public void PurgeWithoutASelectedInvoiceIsRefused()
        {
            bool purgeOnHistoryTab = true;
            var seen = Ui.Run(() =>
            {
                using (var form = new PurgeTransctionForm())
                {
                    form.InitializeForm();
                    form.ShowDialog();
                }
            },
                ("PurgeTransctionForm", f => { Tabs(f).SelectedIndex = 1; Tool(f, "Purge Transaction"); }),
                ("MessageBoxForm", f => Ui.Answer(f, DialogResult.OK)),
                ("PurgeTransctionForm", f => { Tabs(f).SelectedIndex = 2; purgeOnHistoryTab = ToolItem(f, "Purge Transaction").Enabled; f.Close(); }));
            Assert.Contains("No Invoice is selected", seen[1]);
            Assert.False(purgeOnHistoryTab);
        }

        static TabControl Tabs(Form f) => Ui.Find<TabControl>(f, "xtraTabControl1");
        static ToolStripItem ToolItem(Form f, string text) => Ui.Find<ToolStrip>(f, "toolBar").Items.Cast<ToolStripItem>().Single(i => i.Text == text);
        static void Tool(Form f, string text) => f.BeginInvoke((Action)(() => ToolItem(f, text).PerformClick()));

        [Fact]
        public void DataMaintenanceDeletesFilesOlderThanThePurgeAge()
        {
            string folder = Directory.CreateDirectory(Path.Combine(Dir, "archive")).FullName;
            string old = Path.Combine(folder, "old.csv"), recent = Path.Combine(folder, "recent.csv");
            File.WriteAllText(old, "");
            File.WriteAllText(recent, "");
            File.SetLastWriteTime(old, DateTime.Now.AddMonths(-3));
            McConnect.ComponentManager.ParameterInfo.PurgeTransactionsOlderThanMonths = 2;
            McConnect.Retail.ComponentManager.ParameterInfo.ArchivePath = folder;
            new DataMaintenanceManager().RunMaintenance();
            Assert.False(File.Exists(old));
            Assert.True(File.Exists(recent));
            Assert.True(DataMaintenanceManager.ProcessHasRun);
        }
    }
}
