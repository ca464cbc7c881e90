using System;
using System.ComponentModel;
using System.Windows.Forms;
using Obtaza.Windows.Forms;
using DevExpress.XtraEditors;

namespace DraleRen
{
    /// <summary>
    /// Lists the mails to send, sends the ticked ones with progress and shows each result.
    /// </summary>
    public class EmailProcessingForm : BaseForm
    {
        private ToolStrip toolStrip1;
        private ProgressBar progressBar1;
        private EmailGrid emailGrid1;
        private PanelControl panelControl1;
        private SimpleButton closeButton;
        private EMails _emails;
        private bool _closeOnSuccess;

        public EmailProcessingForm()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.toolStrip1 = new ToolStrip();
            this.progressBar1 = new ProgressBar();
            this.emailGrid1 = new EmailGrid();
            this.panelControl1 = new PanelControl();
            this.closeButton = new SimpleButton();
            ((ISupportInitialize)(this.emailGrid1)).BeginInit();
            this.toolStrip1.GripStyle = ToolStripGripStyle.Hidden;
            this.toolStrip1.Items.Add("Send Mail", Properties.Resources.Envelope.ToBitmap(), this.toolSend_Click);
            this.toolStrip1.Items.Add("Select All", null, (s, e) => emailGrid1.SelectAll());
            this.toolStrip1.Items.Add("Deselect All", null, (s, e) => emailGrid1.DeselectAll());
            this.toolStrip1.Items.Add("Invert Selection", null, (s, e) => emailGrid1.InvertSelection());
            this.toolStrip1.Items.Add("Export", null, this.toolExport_Click);
            this.emailGrid1.Dock = DockStyle.Fill;
            this.progressBar1.Dock = DockStyle.Bottom;
            this.closeButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.closeButton.DialogResult = DialogResult.Cancel;
            this.closeButton.Location = new System.Drawing.Point(604, 5);
            this.closeButton.Size = new System.Drawing.Size(75, 23);
            this.closeButton.Text = "Close";
            this.panelControl1.Dock = DockStyle.Bottom;
            this.panelControl1.Size = new System.Drawing.Size(684, 33);
            this.panelControl1.Controls.Add(this.closeButton);
            this.ClientSize = new System.Drawing.Size(684, 420);
            this.Controls.Add(this.emailGrid1);
            this.Controls.Add(this.progressBar1);
            this.Controls.Add(this.panelControl1);
            this.Controls.Add(this.toolStrip1);
            this.Icon = Properties.Resources.Envelope;
            this.StartPosition = FormStartPosition.CenterScreen;
            ((ISupportInitialize)(this.emailGrid1)).EndInit();
        }

        public void Initilize(EMails emails, bool closeOnSuccess)
        {
            this.Text = string.Format("Send eMails ({0})", emails.Count);
            _emails = emails;
            _closeOnSuccess = closeOnSuccess;
            emailGrid1.InitializeGrid(emails);
        }

        /// <summary>
        /// Sends the list; on full success the form closes when asked to, otherwise the errors show.
        /// </summary>
        private void toolSend_Click(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();
                EmailProcessor processor = new EmailProcessor();
                processor.Emails = _emails;
                processor.EmailSent += (s, args) => ShowProgress(processor);
                processor.EmailErrorOccurred += (s, args) => ShowProgress(processor);
                processor.SendEmailsSilent();
                emailGrid1.RefreshGrid(_emails, Email.FIELD_ID, true);
                emailGrid1.ShowResponseColumn();
                if (processor.ErrorsEncountered)
                {
                    emailGrid1.ShowErrorColumn();
                }
                else if (_closeOnSuccess)
                {
                    this.DialogResult = DialogResult.OK;
                }
            }
            catch (Exception err)
            {
                HandleError(err);
            }
            finally
            {
                CursorDefault();
            }
        }

        private void toolExport_Click(object sender, EventArgs e)
        {
            try
            {
                XLExporter.ExportGrid(emailGrid1, "EMails");
            }
            catch (Exception err)
            {
                HandleError(err);
            }
        }

        private void ShowProgress(EmailProcessor processor)
        {
            progressBar1.Value = processor.ProgressPercent;
            System.Windows.Forms.Application.DoEvents();
        }
    }
}
