/*
 * Sends a collection of emails, either silently in a loop that raises events as it goes, or by
 * showing a dialog: one form for a single email, a processing form otherwise. Initilize loads
 * stored settings or asks the user for them, then starts logging; neither sending path calls it
 * itself. In silent mode, each email's success or failure is reported through an event whose
 * CancelEventArgs lets a subscriber stop the run, and a processed counter drives the progress
 * value. Component supplies shared static helpers: a flag, control license setup, and folder paths
 * that are created when they are read.
 */
using System;
using System.IO;
using System.Net.Mail;
using System.Windows.Forms;
using Obtaza.CodeBase;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using System.Xml.Serialization;
using System.ComponentModel;
namespace DraleRen
{
    /// <summary>
    /// Owns the Emails collection and the counter that only the silent sending path updates.
    /// </summary>
    public class EmailProcessor
    {
        #region Events
        public event EmailProcessingStartedEventHandler EmailProcessStarted;

        public event EmailErrorOccurredEventHandler EmailErrorOccurred;

        public event EmailSentEventHandler EmailSent;

        public event EmailProcessingCompleteEventHandler EmailProcessComplete;
        #endregion

        #region Event Handlers
        protected void OnEmailProcessStarted()
        {
            // The null check skips raising when nothing is subscribed, because invoking a null
            // delegate would throw.
            if (this.EmailProcessStarted != null)
                this.EmailProcessStarted(this, EventArgs.Empty);
        }

        /// <summary>
        /// The same CancelEventArgs reaches the caller's loop, so a handler setting Cancel stops
        /// silent sending after the current email.
        /// </summary>
        protected void OnErrorOccurred(CancelEventArgs e)
        {
            if (this.EmailErrorOccurred != null)
                this.EmailErrorOccurred(this, e);
        }

        protected void OnEmailSent(CancelEventArgs e)
        {
            if (this.EmailSent != null)
                this.EmailSent(this, e);
        }

        protected void OnEmailProcessComplete()
        {
            if (this.EmailProcessComplete != null)
                this.EmailProcessComplete(this, EventArgs.Empty);
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Reset to 0 at the start of silent sending and incremented once per attempt, so failed
        /// emails are counted too.
        /// </summary>
        private int _emailsProcessed = 0;
        public int EMailsProcessed
        {
            get { return _emailsProcessed; }
        }
        /// <summary>
        /// Scans every email for a FAILED response; an empty collection gives false.
        /// </summary>
        public bool ErrorsEncountered
        {
            get {

                foreach (Email email in this.Emails)
                {
                    if (email.Response == EmailResponce.FAILED)
                    {
                        return true;
                    }
                }
                return false;
            }
        }
        private EMails _emails;
        public EMails Emails
        {
            get
            {
                // Created on first read, so the getter never returns null, even after the setter
                // has assigned null.
                if (_emails == null)
                {
                    _emails = new EMails();
                }
                return _emails;
            }
            set
            {
                _emails = value;
            }
        }

        public int ProgressPercent
        {
            get {
                // Decimal division keeps the fraction: 3 processed of 4 gives 0.75 * 100 = 75, and
                // 1 of 3 gives 33.33, which rounds to 33. With no emails, dividing a decimal by
                // zero throws DivideByZeroException.
                return Convert.ToInt32((Convert.ToDecimal(this._emailsProcessed) / Convert.ToDecimal(Emails.Count)) * 100);
            }
        }

        /// <summary>
        /// Only used when the processing form is shown for more than one email.
        /// </summary>
        private bool _closeProcessingFormOnSuccess;

        public bool CloseProcessingFormOnSucces
        {
            get { return _closeProcessingFormOnSuccess; }
            set { _closeProcessingFormOnSuccess = value; }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Initilize the application settings and logging feature
        /// </summary>
        public void Initilize()
        {
            // Without a settings file the user must confirm the settings dialog; any other result
            // throws, and logging is then never started.
            if (Settings.HasSettingsFile)
            {
                Settings.LoadSettings();
            }
            else
            {
                ManageSettingsForm settingsForm = new ManageSettingsForm();
                settingsForm.Initilize();
                if (settingsForm.ShowDialog() != DialogResult.OK)
                {
                    throw new Exception("The settings have not been initialized, process will now abort.");
                }
            }

            Logging.InitilizeLog();
        }

        
        /// <summary>
        /// This method sends all the emails that have been added to the Emails collection
        /// This will show the user the manage email form for a single email and the processing form for multiple
        /// </summary>
        public void SendEmails()
        {
            this.SendEmails(false);
        }
        /// <summary>
        /// This method sends all the emails that have been added to the Emails collection.
        /// This will not show the user any info silently attempt and send all mails.
        /// </summary>
        public void SendEmailsSilent()
        {
            this.SendEmails(true);
        }


        // performs the aviable email sending operations
        private void SendEmails(bool isSilent)
        {

            if (isSilent)
            {
                //jsut send all the emails without showing the user anything.
                _emailsProcessed = 0;
                try
                {
                    OnEmailProcessStarted();
                    foreach(Email email in this.Emails)
                    {
                        // A fresh instance per email, so a cancel set for one email is not carried
                        // over to the next.
                        CancelEventArgs cancelArgs = new CancelEventArgs();
                        // Incremented before the send, so ProgressPercent includes the current
                        // email whether it succeeds or fails.
                        _emailsProcessed++;
                        try
                        {
                            // A send exception is caught here and reported as an error event, so
                            // one failure does not end the loop unless a handler cancels.
                            email.Send();
                            OnEmailSent(cancelArgs);
                        }
                        catch (Exception)
                        {
                            OnErrorOccurred(cancelArgs);
                        }
                        if (cancelArgs.Cancel)break;
                    }
                }
                catch (Exception)
                {
                    
                }
                finally
                {
                    // Runs even if an event handler or the enumeration throws, so the log is
                    // written and completion is raised on every silent run.
                    Logging.WriteLogFile();
                    OnEmailProcessComplete();
                }
            }
            else
            {
                // Exactly one email opens the single-email form; zero or several go to the
                // processing form.
                if (this.Emails.Count == 1)
                {
                    ManageEMailForm mef = new ManageEMailForm();
                    mef.Initilize(this.Emails[0], false, true); 
                    mef.ShowDialog();
                }
                else
                {
                    EmailProcessingForm processingForm = new EmailProcessingForm();
                    processingForm.Initilize(this.Emails, CloseProcessingFormOnSucces);
                    processingForm.ShowDialog();
                }
            }
            
        }
        #endregion
        
    }
    public class Component
    {
        /// <summary>
        /// Static, so the value is shared by every user of Component in the process.
        /// </summary>
        private static bool _disableDefualtBodySetting;
        public static bool DisableDefualtBodySetting {
            get { return _disableDefualtBodySetting; }
            set { _disableDefualtBodySetting = value; }
        }
        /// <summary>
        /// Copies the grid and editors keys from XceedLicencer into the Xceed licensers.
        /// </summary>
        public static void SetControlLicenses()
        {
            //the xceed grid license
            Xceed.Grid.Licenser.LicenseKey = Obtaza.CodeBase.XceedLicencer.GridLicense;
            //the xceed editors license
            Xceed.Editors.Licenser.LicenseKey = Obtaza.CodeBase.XceedLicencer.EditorsLicense;
        }
        /// <summary>
        /// Returns the folder path where the application stores its settings
        /// </summary>
        public static string ApplicationFolderPath
        {
            get
            {
                // Rebuilt on every read under the machine-wide application data folder, and
                // created if it is missing.
                string filePath = string.Format("{0}\\DraleRen", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData));
                if (!Directory.Exists(filePath))
                {
                    Directory.CreateDirectory(filePath);
                }
                return filePath;
            }
        }

        public static string ApplicationFolderLogPath
        {
            get
            {
                // The Logs folder sits inside the application folder; CreateDirectory also creates
                // any missing parent folders.
                string filePath = string.Format("{0}\\DraleRen\\Logs", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData));
                if (!Directory.Exists(filePath))
                {
                    Directory.CreateDirectory(filePath);
                }
                return filePath;
            }
        }
    }
    /// <summary>
    /// Takes CancelEventArgs so that a subscriber can halt silent sending after a failure.
    /// </summary>
    public delegate void EmailErrorOccurredEventHandler(object sender, CancelEventArgs e);

    public delegate void EmailProcessingCompleteEventHandler(object sender, EventArgs e);

    public delegate void EmailProcessingStartedEventHandler(object sender, EventArgs e);
    public delegate void EmailSentEventHandler(object sender, CancelEventArgs e);
    /// <summary>
    /// Values for Email.Response; ErrorsEncountered only checks FAILED.
    /// </summary>
    public enum EmailResponce
    {
        UNKOWN,
        SENT,
        FAILED,
        SKIPPED
    }
    public enum ServerType
    {
        EXCHANGE,
        SMTP
    }
}
