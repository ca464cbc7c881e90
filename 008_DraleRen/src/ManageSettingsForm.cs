using System;
using System.Windows.Forms;
using Obtaza.Windows.Forms;
using DevExpress.XtraEditors;

namespace DraleRen
{
    /// <summary>
    /// Edits the mail settings; Save stores them and closes with OK.
    /// </summary>
    public class ManageSettingsForm : BaseForm
    {
        private TableLayoutPanel table;
        private TextBox txtFrom, txtCC, txtSubject, txtBody, txtSignature, txtServer, txtUser, txtPassword, txtExchange;
        private NumericUpDown numPort;
        private CheckBox chkSSL, chkLogAll;
        private ComboBox cboServerType;
        private PanelControl panelControl1;
        private SimpleButton saveButton;
        private SimpleButton closeButton;

        public ManageSettingsForm()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.table = new TableLayoutPanel();
            this.panelControl1 = new PanelControl();
            this.saveButton = new SimpleButton();
            this.closeButton = new SimpleButton();
            this.table.Dock = DockStyle.Fill;
            this.table.ColumnCount = 2;
            this.table.Padding = new Padding(5);
            this.table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 130F));
            this.table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.txtFrom = AddField("Default From", new TextBox());
            this.txtCC = AddField("Default CC (;)", new TextBox());
            this.txtSubject = AddField("Default Subject", new TextBox());
            this.txtBody = AddField("Default Body", new TextBox { Multiline = true, Height = 60 });
            this.txtSignature = AddField("Default Signature", new TextBox { Multiline = true, Height = 40 });
            this.chkLogAll = AddField("Log all mails", new CheckBox());
            this.cboServerType = AddField("Server Type", new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList });
            this.cboServerType.Items.AddRange(new object[] { ServerType.SMTP, ServerType.EXCHANGE });
            this.txtServer = AddField("SMTP Server", new TextBox());
            this.numPort = AddField("SMTP Port", new NumericUpDown { Maximum = 65535 });
            this.chkSSL = AddField("SMTP SSL", new CheckBox());
            this.txtUser = AddField("SMTP Username", new TextBox());
            this.txtPassword = AddField("SMTP Password", new TextBox { PasswordChar = '*' });
            this.txtExchange = AddField("Exchange Server", new TextBox());
            this.saveButton.Location = new System.Drawing.Point(5, 5);
            this.saveButton.Size = new System.Drawing.Size(75, 23);
            this.saveButton.Text = "Save";
            this.saveButton.Click += new EventHandler(this.saveButton_Click);
            this.closeButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.closeButton.DialogResult = DialogResult.Cancel;
            this.closeButton.Location = new System.Drawing.Point(384, 5);
            this.closeButton.Size = new System.Drawing.Size(75, 23);
            this.closeButton.Text = "Cancel";
            this.panelControl1.Dock = DockStyle.Bottom;
            this.panelControl1.Size = new System.Drawing.Size(464, 33);
            this.panelControl1.Controls.Add(this.closeButton);
            this.panelControl1.Controls.Add(this.saveButton);
            this.ClientSize = new System.Drawing.Size(464, 470);
            this.Controls.Add(this.table);
            this.Controls.Add(this.panelControl1);
            this.CancelButton = this.closeButton;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Mail Settings";
        }

        private T AddField<T>(string title, T field) where T : Control
        {
            field.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            table.Controls.Add(new Label { Text = title, AutoSize = true, Anchor = AnchorStyles.Left }, 0, table.RowCount);
            table.Controls.Add(field, 1, table.RowCount++);
            return field;
        }

        /// <summary>
        /// Loads the stored settings into the fields.
        /// </summary>
        public void Initilize()
        {
            Settings.LoadSettings();
            txtFrom.Text = Settings.DefaultFromAddress;
            txtCC.Text = Settings.DefaultCCAdress;
            txtSubject.Text = Settings.DefaultSubject;
            txtBody.Text = Settings.DefaultBody;
            // A host that writes its own bodies turns the default body off.
            txtBody.Enabled = !Component.DisableDefualtBodySetting;
            txtSignature.Text = Settings.DefaultSignature;
            chkLogAll.Checked = Settings.LogAll;
            cboServerType.SelectedItem = Settings.ServerType;
            txtServer.Text = Settings.SMTPServer;
            numPort.Value = Settings.SMTPPort;
            chkSSL.Checked = Settings.SMTPEnableSSL;
            txtUser.Text = Settings.SMTPServerUsername;
            txtPassword.Text = Settings.SMTPServerPassword;
            txtExchange.Text = Settings.ExchangeServer;
        }

        private void saveButton_Click(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();
                Settings.DefaultFromAddress = txtFrom.Text;
                Settings.DefaultCCAdress = txtCC.Text;
                Settings.DefaultSubject = txtSubject.Text;
                Settings.DefaultBody = txtBody.Text;
                Settings.DefaultSignature = txtSignature.Text;
                Settings.LogAll = chkLogAll.Checked;
                Settings.ServerType = (ServerType)cboServerType.SelectedItem;
                Settings.SMTPServer = txtServer.Text;
                Settings.SMTPPort = (int)numPort.Value;
                Settings.SMTPEnableSSL = chkSSL.Checked;
                Settings.SMTPServerUsername = txtUser.Text;
                Settings.SMTPServerPassword = txtPassword.Text;
                Settings.ExchangeServer = txtExchange.Text;
                Settings.SaveSettings();
                // Set only once saved, so a failed save leaves the form open.
                this.DialogResult = DialogResult.OK;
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
    }
}
