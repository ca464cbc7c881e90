using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Ionic.Zip;
using SageL50Shell.Core;
using SageL50Shell.Core.Forms;
using SageL50Shell.Core.UpgradeManager;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SageL50Shell.Core.Tests
{
    /// <summary>
    /// The shell's start-up, run once per test run as far as this machine allows: the data path (none saved, the
    /// folder dialog cancelled) fails, which leaves the application identity set for the other tests.
    /// </summary>
    public static class Shell
    {
        public static readonly string Dir = Path.Combine(Path.GetTempPath(), "shelltests-" + Guid.NewGuid().ToString("N"));
        public static readonly string Database = Path.Combine(Dir, "Shell.DTA");
        public static string StartUpError { get; private set; }

        static Shell()
        {
            Directory.CreateDirectory(Path.Combine(Dir, "Acme"));
            File.WriteAllText(Path.Combine(Dir, "COMPANY"), "Acme\n");
            File.WriteAllText(Path.Combine(Dir, "Acme", "SETUP.DTA"), "Acme Ltd\n");
            File.WriteAllText(Path.Combine(Dir, "Acme", "Users.tsv"), "USER_NAME\tPASSWORD\nmanager\tsecret\n");
            File.WriteAllText(Database, "database bytes");
            // Settings left by an earlier run would skip the data path dialog.
            try { Component.GetBaseApplicationPath(); } catch (Exception) { }
            string settings = Obtaza.CodeBase.MyFile.Join(Obtaza.CodeBase.MyFile.Join(Component.GetBaseApplicationPath(), "ShellTest"),
                string.Format("SageSettings_SDOv{0}_{1}_{2}.xml", Component.GetSageShellVersion(), Environment.UserDomainName, Environment.UserName));
            if (File.Exists(settings)) File.Delete(settings);
            Ui.Run(() =>
            {
                try { Component.InitializeComponent(typeof(Shell).Assembly, "ShellTest", "Shell.DTA", null, Database); }
                catch (Exception ex) { StartUpError = ex.Message; }
            }, ("DialogForm", f => f.Close()));
        }
    }

    public class StartUpTests
    {
        [Fact]
        public void DataPathComesFromTheSettingsFileAndMustHoldACompanyFile()
        {
            Assert.Equal(Properties.Resources.MsgError_SageBasePathNotProvidedMessage, Shell.StartUpError);
            SettingsFile.ResetSageBasePath(Shell.Dir);
            Assert.Equal(Shell.Dir, Component.GetSageLine50BasePath());

            SettingsFile.ResetSageBasePath(Path.Combine(Shell.Dir, "Acme"));
            string error = null;
            var seen = Ui.Run(() => { try { Component.GetSageLine50BasePath(); } catch (Exception ex) { error = ex.Message; } },
                ("DialogForm", f => f.Close()));
            Assert.Equal(Properties.Resources.MsgError_SageBasePathNotProvidedMessage, error);
            SettingsFile.ResetSageBasePath(Shell.Dir);
        }

        [Fact]
        public void SageVersionComesFromTheLastTwoDigitsOfTheAssemblyName()
        {
            Assert.NotNull(Shell.StartUpError);
            Assert.Equal("22", Component.GetSageShellVersion());
            Assert.Equal(2016, Component.SageLine50VersionYear);
            Assert.Contains("SageSettings_SDOv22_", SettingsFile.FilePath);
        }

        [Fact]
        public void RegistrationAsksForTheKeysAgainWhileTheSageDataObjectsRefuseThem()
        {
            Assert.NotNull(Shell.StartUpError);
            SettingsFile.ResetSageBasePath(Shell.Dir);
            var seen = Ui.Run(() => Component.Enable3rdParty(false),
                ("SDOActivationForm", f => { Keys(f, "1234567", "ABCDEFG"); Ui.Click(f, "okButton"); }),
                ("SDOActivationForm", f => { Keys(f, "7654321", "GFEDCBA"); File.Delete(SettingsFile.FilePath); Directory.CreateDirectory(SettingsFile.FilePath); Ui.Click(f, "okButton"); }),
                ("MessageBoxForm", f => { Directory.Delete(SettingsFile.FilePath); SettingsFile.SaveSettingsFile(); Ui.Answer(f, DialogResult.OK); }));
            Assert.Equal(3, seen.Count);
            Assert.Equal("7654321", SettingsFile.SDOSerialNo);
            Assert.Equal("GFEDCBA", SettingsFile.SDOKey);
            Assert.False(Component.SageApplication.Line50SDOEngine.IsRegistered);
        }

        static void Keys(Form f, string serialNumber, string key)
        {
            Ui.Find<TextBox>(f, "serialNumberTextBox").Text = serialNumber;
            Ui.Find<TextBox>(f, "keyTextBox").Text = key;
        }

        [Fact]
        public void CompanyLoginGoesThroughTheCompanyAndLoginForms()
        {
            MethodInfo login = typeof(Component).GetMethod("SageLine50Login", BindingFlags.NonPublic | BindingFlags.Static);
            bool loggedIn = false;
            var seen = Ui.Run(() => loggedIn = (bool)login.Invoke(null, new object[] { Shell.Dir }),
                ("SageCompanyForm", f => Ui.Click(f, "btnOk")),
                ("SageLoginForm", f => { Ui.Find<TextBox>(f, "txtUserName").Text = "manager"; Ui.Find<TextBox>(f, "txtPassword").Text = "wrong"; Ui.Click(f, "btnOk"); }),
                ("MessageBoxForm", f => Ui.Answer(f, DialogResult.OK)),
                ("SageLoginForm", f => { Ui.Find<TextBox>(f, "txtPassword").Text = "secret"; Ui.Click(f, "btnOk"); }));
            try
            {
                Assert.True(loggedIn);
                Assert.Equal("Acme Ltd", Component.SageApplication.CompanyName);
                Assert.True(Component.IsManagerLogin);
            }
            finally { Component.SageLine50Logoff(); }
        }

        [Fact]
        public void AMissingDatabaseIsRaisedThenCreationFailsWithoutTheTemplate()
        {
            MethodInfo check = typeof(Component).GetMethod("CheckConnection", BindingFlags.NonPublic | BindingFlags.Static);
            File.Move(Shell.Database, Shell.Database + ".away");
            string raised = null;
            Component.DBNotFoundEventHandler handler = (s, e) => raised = e.DatabaseFullPath;
            Component.DBNotFound += handler;
            try
            {
                var ex = Assert.Throws<TargetInvocationException>(() => check.Invoke(null, null));
                Assert.Equal(Shell.Database, raised);
                Assert.StartsWith(string.Format(Properties.Resources.MsgError_DatabaseCreationFailed, Environment.NewLine, ""), ex.InnerException.Message);
            }
            finally
            {
                Component.DBNotFound -= handler;
                File.Move(Shell.Database + ".away", Shell.Database);
            }
        }
    }

    public class ServiceTests
    {
        [Fact]
        public void BackUpFormZipsTheDatabaseIntoTheChosenFolder()
        {
            Assert.NotNull(Shell.StartUpError);
            string folder = Directory.CreateDirectory(Path.Combine(Shell.Dir, "backups")).FullName;
            var seen = Ui.Run(() =>
            {
                using (var form = new DatabaseBackUpForm())
                {
                    form.InitializeForm();
                    Ui.Find<Control>(form, "browseButtonEdit1").Text = folder;
                    Ui.Find<Control>(form, "textEdit1").Text = "copy.DTA";
                    form.Shown += (s, e) => Ui.Click(form, "OKButton");
                    Assert.Equal(DialogResult.OK, form.ShowDialog());
                }
            }, ("MessageBoxForm", f => Ui.Answer(f, DialogResult.No)));
            Assert.Contains("copy.DTA", seen[0]);
            using (var zip = ZipFile.Read(Path.Combine(folder, "copy.zip")))
            using (var data = new MemoryStream())
            {
                zip["copy.DTA"].Extract(data);
                Assert.Equal(File.ReadAllBytes(Shell.Database), data.ToArray());
            }
            Assert.False(File.Exists(Path.Combine(folder, "copy.DTA")));
            var again = Assert.Throws<Exception>(() => DatabaseBackupManager.BackupDatabase(folder, "copy.DTA"));
            Assert.Contains("Already exists", again.Message);
            File.WriteAllText(Path.Combine(folder, "kept.DTA"), "kept");
            Assert.ThrowsAny<IOException>(() => DatabaseBackupManager.BackupDatabase(folder, "kept.DTA"));
            Assert.Equal("kept", File.ReadAllText(Path.Combine(folder, "kept.DTA")));
        }

        [Fact]
        public void SettingsAreSavedAndReadBack()
        {
            Assert.NotNull(Shell.StartUpError);
            SettingsFile.ResetSageBasePath(Shell.Dir);
            SettingsFile.ResetDeafultBackUpPath("/backups");
            SettingsFile.ResetSageBasePath("elsewhere");
            File.WriteAllText(SettingsFile.FilePath, File.ReadAllText(SettingsFile.FilePath).Replace("elsewhere", Shell.Dir));
            SettingsFile.LoadSettingsFile();
            Assert.Equal(Shell.Dir, SettingsFile.SageBasePath);
            Assert.Equal("/backups", SettingsFile.DeafultBackUpPath);

            File.Delete(SettingsFile.FilePath);
            var ex = Assert.Throws<Exception>(() => SettingsFile.LoadSettingsFile());
            Assert.Equal(Properties.Resources.MsgError_SettingsFileNotFound, ex.Message);
            SettingsFile.ResetSageBasePath(Shell.Dir);
        }

        [Fact]
        public void ErrorOfLastResortIsWrittenToANewLogFileEachTime()
        {
            Assert.NotNull(Shell.StartUpError);
            string source = "Test" + Guid.NewGuid().ToString("N");
            Component.HandleErrorOfLastResort(source, new Exception("first", new Exception("inner cause")));
            Component.HandleErrorOfLastResort(source, new Obtaza.Data.Core.AvValidationException("Update", "SysShop", new System.Collections.Generic.List<Obtaza.Data.Core.AvDataException> { new Obtaza.Data.Core.AvInvalidDataException(new Obtaza.Data.Core.DataField("ShopCode", typeof(string))) }));
            var logs = Directory.GetFiles(Component.LogFolderPath, "*" + source + "*.log").OrderBy(f => f.Length).Select(File.ReadAllText).ToList();
            Assert.Equal(2, logs.Count);
            Assert.Contains("first", logs[0]);
            Assert.Contains("inner cause", logs[0]);
            Assert.Contains("'ShopCode' is not valid", logs[1]);
        }

        [Fact]
        public void LicenceAgreementReturnsTheUsersChoice()
        {
            using (var form = new License.AcceptLicenseAgreementForm())
            {
                form.licenseAgreementTextBox.Text = "Terms";
                form.Shown += (s, e) => form.Controls.OfType<Button>().Single(b => b.Text == "I do NOT Agree").PerformClick();
                Assert.Equal(DialogResult.Cancel, form.ShowDialog());
            }
        }

        [Fact]
        public void UpgradeScriptsMustStartAt1000AndFollowOnFromEachOther()
        {
            var scripts = new UpgradeScripts();
            Assert.Throws<Exception>(() => scripts.Add(new UpgradeScript("1.0.0.1", "1.0.0.2", "A")));
            scripts.Add(new UpgradeScript("1.0.0.0", "1.0.0.1", "A"));
            Assert.Throws<Exception>(() => scripts.Add(new UpgradeScript("1.0.0.2", "1.0.0.3", "B")));
            scripts.Add(new UpgradeScript("1.0.0.1", "1.0.0.2", ""));
            Assert.Empty(scripts[1].Scripts);
            Assert.Throws<Exception>(() => new UpgradeScript("1.0.0.3", "1.0.0.3", "C"));
            Assert.Equal("1.0.1.0", new UpgradeScript("1.0.0.10", "1.0.1.0", "D").ToVersion);
        }
    }
}
