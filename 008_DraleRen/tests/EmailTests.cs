using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using Xunit;

namespace DraleRen.Tests
{
    public class EmailTests
    {
        private static string SettingsFile { get { return Component.ApplicationFolderPath + "\\Settings.xml"; } }

        // A silent send of a good mail, a mail with a bad address and an unticked one to an
        // SMTP sink (Debian's aiosmtpd) on this machine, the server coming from the settings.
        [Fact]
        public void SendEmailsSilent_SendsToSmtpServerOfSettingsAndCollectsResponses()
        {
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            ProcessStartInfo start = new ProcessStartInfo("/usr/bin/aiosmtpd", "-n -l 127.0.0.1:" + port) { UseShellExecute = false, RedirectStandardOutput = true };
            start.EnvironmentVariables["PYTHONUNBUFFERED"] = "1";
            using (Process sink = Process.Start(start))
            {
                for (int i = 0; i < 100; i++)
                {
                    try { new TcpClient("127.0.0.1", port).Close(); break; } catch (SocketException) { Thread.Sleep(100); }
                }
                EmailProcessor processor = new EmailProcessor();
                Email good = new Email("sender@example.test", new List<string> { "good@example.test" }, "Good mail", "Body", "Signature");
                Email bad = new Email("sender@example.test", new List<string> { "not an address" }, "Bad mail", "Body");
                Email unticked = new Email("sender@example.test", new List<string> { "other@example.test" }, "Unticked mail", "Body");
                unticked.SendEmail = false;
                Email copyOnly = new Email("sender@example.test", new List<string>(), new List<string> { "copy@example.test" }, "Copy only", "Body");
                processor.Emails.Add(good);
                processor.Emails.Add(bad);
                processor.Emails.Add(unticked);
                Settings.ServerType = ServerType.SMTP;
                Settings.SMTPServer = "127.0.0.1";
                Settings.SMTPPort = port;
                Settings.SMTPEnableSSL = false;
                Settings.SMTPServerUsername = Settings.SMTPServerPassword = "";
                List<string> events = new List<string>();
                processor.EmailProcessStarted += (s, e) => events.Add("started");
                processor.EmailSent += (s, e) => events.Add("sent " + processor.ProgressPercent);
                processor.EmailErrorOccurred += (s, e) => events.Add("error " + processor.ProgressPercent);
                processor.EmailProcessComplete += (s, e) => events.Add("complete");

                processor.SendEmailsSilent();
                copyOnly.Send();
                Assert.Equal(EmailResponce.SENT, copyOnly.Response);
                sink.Kill();
                string received = sink.StandardOutput.ReadToEnd();

                Assert.Equal(new[] { "started", "sent 33", "error 67", "sent 100", "complete" }, events);
                Assert.Equal(new[] { EmailResponce.SENT, EmailResponce.FAILED, EmailResponce.SKIPPED }, new[] { good.Response, bad.Response, unticked.Response });
                Assert.True(processor.ErrorsEncountered);
                Assert.False(string.IsNullOrEmpty(bad.ErrorMesage));
                Assert.Contains("Subject: Good mail", received);
                Assert.Contains("Body\nSignature", received.Replace("\r", ""));
                Assert.DoesNotContain("Bad mail", received);
                Assert.DoesNotContain("Unticked mail", received);
                Assert.Contains("Subject: Copy only", received);
                Assert.Contains("Bad mail", File.ReadAllText(string.Format("{0}\\{1:yyyy.MM.dd}.log", Component.ApplicationFolderLogPath, DateTime.Now)));
            }
        }

        // A handler that cancels stops the batch after the current mail.
        [Fact]
        public void SendEmailsSilent_StopsWhenAHandlerCancels()
        {
            EmailProcessor processor = new EmailProcessor();
            processor.Emails.Add(new Email("sender@example.test", new List<string> { "not an address" }, "first", "Body"));
            processor.Emails.Add(new Email("sender@example.test", new List<string> { "good@example.test" }, "second", "Body"));
            processor.EmailErrorOccurred += (s, e) => e.Cancel = true;

            processor.SendEmailsSilent();

            Assert.Equal(EmailResponce.FAILED, processor.Emails[0].Response);
            Assert.Equal(EmailResponce.UNKOWN, processor.Emails[1].Response);
            Assert.Equal(50, processor.ProgressPercent);
        }

        // The e-mail grid filled with two mails, exported as a SpreadsheetML workbook of its
        // shown columns in their order.
        [Fact]
        public void XLExporter_WritesTheShownColumnsOfTheEmailGrid()
        {
            EMails emails = new EMails();
            emails.Add(new Email("sender@example.test", new List<string> { "a@example.test", "b@example.test" }, "First", "Body"));
            emails.Add(new Email("sender@example.test", new List<string> { "c@example.test" }, "Second", "Body"));
            emails[1].SendEmail = false;
            string file = Path.Combine(Path.GetTempPath(), "DraleRenExport.xml");
            using (EmailGrid grid = new EmailGrid())
            {
                grid.InitializeGrid(emails);
                // The exporter opens the file with its program at the end; none is set up here.
                try { new XLExporter(grid).Export(file); } catch (Win32Exception) { }
            }

            XNamespace ss = "urn:schemas-microsoft-com:office:spreadsheet";
            string[][] rows = XDocument.Load(file).Descendants(ss + "Row").Select(r => r.Elements(ss + "Cell").Select(c => c.Value).ToArray()).ToArray();
            File.Delete(file);

            Assert.Equal(new[] { "", "", "", "To", "CC", "Subject" }, rows[0]);
            Assert.Equal(new[] { "True", "", "", "a@example.test;b@example.test", "", "First" }, rows[1]);
            Assert.Equal(new[] { "False", "", "", "c@example.test", "", "Second" }, rows[2]);
            Assert.Equal(3, rows.Length);
        }

        [Fact]
        public void Settings_AreSavedAndLoadedAgain()
        {
            byte[] kept = File.Exists(SettingsFile) ? File.ReadAllBytes(SettingsFile) : null;
            try
            {
                Settings.DefaultCCAdress = "a@example.test;b@example.test";
                Settings.ServerType = ServerType.EXCHANGE;
                Settings.SMTPPort = 2525;
                Settings.LogAll = true;
                Settings.SaveSettings();
                Settings.DefaultCCAdress = "";
                Settings.ServerType = ServerType.SMTP;
                Settings.SMTPPort = 0;
                Settings.LogAll = false;

                Assert.True(Settings.HasSettingsFile);
                Email email = new Email();

                Assert.Equal(new[] { "a@example.test", "b@example.test" }, email.CC);
                Assert.Equal(ServerType.EXCHANGE, Settings.ServerType);
                Assert.Equal(2525, Settings.SMTPPort);
                Assert.True(Settings.LogAll);
            }
            finally
            {
                if (kept != null) File.WriteAllBytes(SettingsFile, kept); else File.Delete(SettingsFile);
                Settings.LogAll = false;
                Settings.ServerType = ServerType.SMTP;
            }
        }
    }
}
