using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using PelreRex.Exceptions;
using PelreRex.Security;
using PelreRex.Services;
using PelreRex.UI.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace PelreRex.Tests
{
    /// <summary>
    /// Starts the licensing web service stand-in on a free 127.0.0.1 port (MCTEST at 2.0.0.0) and points the setting at it.
    /// </summary>
    public class LicenseServerFixture : IDisposable
    {
        private readonly Process server;

        public LicenseServerFixture()
        {
            int port = PelreRexTests.FreePort();
            server = Process.Start(new ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LicenseServer.exe"), port + " MCTEST 2.0.0.0 http://127.0.0.1/setup") { UseShellExecute = false });
            for (int i = 0; i < 100; i++) { try { new TcpClient("127.0.0.1", port).Close(); break; } catch (SocketException) { Thread.Sleep(100); } }
            Config.BaseURLOverwrite = "http://127.0.0.1:" + port;
            Config.SuppressWarnings = true;
            Config._productCode = "MCTEST";
            Config.LicenseInfoFilePath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\ObderixCloud");
            File.Delete(Config.GetSettingsFileName("MCTEST"));
        }

        public void Dispose()
        {
            server.Kill();
            File.Delete(Config.GetSettingsFileName("MCTEST"));
            File.Delete(Config.GetLicenseErrorLogFileName("MCTEST"));
            Directory.Delete(Config.LicenseInfoFilePath, true);
        }
    }

    public class PelreRexTests : IClassFixture<LicenseServerFixture>
    {
        public static int FreePort()
        {
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        static String LicenseXml(int daysToExpiry, int warnBeforeDays, int bonusDays, int daysSinceCheck, String customMessage = "")
        {
            return String.Format("<License><customerCode>C1</customerCode><productCode>MCTEST</productCode><productInfo>sh=2</productInfo><reference />" +
                "<expiryDate>{0:dd'/'MM'/'yyyy}</expiryDate><frequencyDays>7</frequencyDays><warnBeforeDays>{1}</warnBeforeDays><bonusDays>{2}</bonusDays><isLocked>0</isLocked>" +
                "<isActive>1</isActive><lockedMessage /><expiringMessage /><expiredMessage /><bonusMessage /><customMessage>{4}</customMessage>" +
                "<lastCheckDate>{3:dd'/'MM'/'yyyy} 10:00</lastCheckDate><lastModifiedDate /><serverTodayDate /></License>",
                DateTime.Today.AddDays(daysToExpiry), warnBeforeDays, bonusDays, DateTime.Today.AddDays(-daysSinceCheck), customMessage);
        }

        static LicenseInfo License(int daysToExpiry, int warnBeforeDays, int bonusDays, int daysSinceCheck, String customMessage = "")
        {
            LicenseInfo info = new LicenseInfo();
            info.LoadFromXML(LicenseXml(daysToExpiry, warnBeforeDays, bonusDays, daysSinceCheck, customMessage));
            return info;
        }

        static void WriteLicenseFile(String xml)
        {
            File.WriteAllText(Config.GetLicenseFileName("MCTEST"), DataProtectionService.EncryptText(xml));
        }

        [Fact]
        public void NoLicenseFileIsRefusedByTheServer()
        {
            File.Delete(Config.GetLicenseFileName("MCTEST"));
            Config._clientCode = "C1";
            ValidateLicenseExException ex = Assert.Throws<ValidateLicenseExException>(() => LicenseService.ValidateLicenseEx("MCTEST"));
            Assert.Equal(Messages.Error_LicenseNotFoundOnServer(), ex.Message);
            Assert.False(LicenseInfo.HasLicenseFile("MCTEST"));
        }

        [Fact]
        public void LicenseFileDueForRenewalIsRefusedByTheServer()
        {
            WriteLicenseFile(LicenseXml(100, 14, 5, 2));
            Assert.Equal("C1", LicenseService.GetCustomerCode("MCTEST"));
            Assert.Equal(Messages.Error_LicenseNotFoundOnServer(), Assert.Throws<ValidateLicenseExException>(() => LicenseService.ValidateLicenseEx("MCTEST")).Message);
            Assert.True(LicenseInfo.HasLicenseFile("MCTEST"));
        }

        [Fact]
        public void LicenseFileIsRefusedWhenTheServerCannotBeReached()
        {
            WriteLicenseFile(LicenseXml(100, 14, 5, 2));
            String savedBaseUrl = Config.BaseURLOverwrite;
            Config.BaseURLOverwrite = "http://127.0.0.1:" + FreePort();
            try { Assert.StartsWith("It has been 2 days since the license could be validated on-line.", Assert.Throws<ValidateLicenseExException>(() => LicenseService.ValidateLicenseEx("MCTEST")).Message); }
            finally { Config.BaseURLOverwrite = savedBaseUrl; }
        }

        [Fact]
        public void CorruptedLicenseFileIsDeletedAndRefused()
        {
            WriteLicenseFile("<License><customerCode>C1</customerCode></License>");
            Assert.Equal(Messages.Error_LicenseFileCorrupted(), Assert.Throws<ValidateLicenseExException>(() => LicenseService.ValidateLicenseEx("MCTEST")).Message);
            Assert.False(LicenseInfo.HasLicenseFile("MCTEST"));
        }

        [Fact]
        public void NewerVersionOffersTheDownload()
        {
            String offered = null;
            using (System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 200 })
            {
                timer.Tick += (s, e) => { foreach (Form form in Application.OpenForms) { if (form is DownloadUpgradeForm) { offered = form.Controls[0].Text; form.DialogResult = DialogResult.Cancel; } } };
                timer.Start();
                Assert.False(VersionCheckServices.ValidateProductVersion("MCTEST", "1.5.0.0", false));
            }
            Assert.StartsWith("Version 2.0.0.0 of MCTEST is available, you have version 1.5.0.0.", offered);
        }

        [Fact]
        public void SameVersionIsUpToDate()
        {
            Assert.True(VersionCheckServices.ValidateProductVersion("MCTEST", "2.0.0.0", false));
            ProductkInfo info = VersionCheckServices.GetProductInfo("MCTEST");
            Assert.Equal("2.0.0.0", info.LatestVersion);
            Assert.False(info.UpgradeAvailable);
        }

        [Fact]
        public void MissingProductIsNotFound()
        {
            Assert.False(VersionCheckServices.ValidateProductVersion("NOPRODUCT", "1.0.0.0", false));
            Assert.Throws<VersionCheckProductNotFoundException>(() => VersionCheckServices.GetProductInfo("NOPRODUCT"));
        }

        [Fact]
        public void SettingsAreSavedPerUserAndStopSilentChecks()
        {
            try
            {
                Settings.DoNotCheckForUpgrades = true;
                Assert.Contains("_License_" + Environment.UserName + ".settings", Config.GetSettingsFileName("MCTEST"));
                typeof(Settings).GetField("_doNotCheckForUpgrades", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
                Assert.True(Settings.DoNotCheckForUpgrades);
                Assert.False(VersionCheckServices.ValidateProductVersion("MCTEST", "1.5.0.0", false));
            }
            finally { Settings.DoNotCheckForUpgrades = false; }
        }

        [Fact]
        public void WarningBeforeExpiry()
        {
            LicenseInfo info = License(10, 14, 5, 0);
            Assert.Equal(10, info.DaysToExpire);
            Assert.True(info.ActivateWarningMessage);
            Assert.False(info.IsRunningOnBonus);
            Assert.False(License(15, 14, 5, 0).ActivateWarningMessage);
        }

        [Fact]
        public void BonusDaysAfterExpiry()
        {
            LicenseInfo info = License(-5, 14, 5, 0);
            Assert.False(info.IsExpired);
            Assert.True(info.IsRunningOnBonus);
            Assert.Equal(Messages.Error_StandardBonusMessage(-5, 5), info.bonusMessage);
            Assert.True(License(-6, 14, 5, 0).IsExpired);
        }

        [Fact]
        public void StaleAfterSixtyMinutesAndCustomMessageText()
        {
            LicenseInfo info = License(30, 14, 0, 1, "Expires in #DD# days#NL#on #ED#");
            Assert.True(info.RefreshData);
            Assert.True(info.NeedsRedownload);
            Assert.Equal("Expires in 30 days" + Environment.NewLine + "on " + info.expiryDateDisplay, info.customMessage);
        }
    }
}
