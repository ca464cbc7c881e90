using System;
using System.Windows.Forms;

namespace DraleRen.Controls
{
    /// <summary>
    /// Shows one Email in editable fields; ConfirmChanges writes the edits back to it.
    /// </summary>
    public class ManageEMailControl : UserControl
    {
        private TableLayoutPanel table;
        private TextBox txtFrom, txtTo, txtCC, txtBCC, txtSubject, txtBody, txtSignature, txtAttachments;
        private Email _originalEMail;

        public Email OriginalEMail
        {
            get { return _originalEMail; }
        }

        public ManageEMailControl()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.table = new TableLayoutPanel();
            this.table.Dock = DockStyle.Fill;
            this.table.ColumnCount = 2;
            this.table.Padding = new Padding(5);
            this.table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 80F));
            this.table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.txtFrom = AddField("From", false);
            this.txtTo = AddField("To (;)", false);
            this.txtCC = AddField("CC (;)", false);
            this.txtBCC = AddField("BCC (;)", false);
            this.txtSubject = AddField("Subject", false);
            this.txtBody = AddField("Body", true);
            this.table.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            this.txtSignature = AddField("Signature", true);
            this.txtAttachments = AddField("Attachments", true);
            this.txtAttachments.ReadOnly = true;
            this.Controls.Add(this.table);
            this.Size = new System.Drawing.Size(484, 389);
        }

        private TextBox AddField(string title, bool multiLine)
        {
            TextBox field = new TextBox { Multiline = multiLine, Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top | AnchorStyles.Bottom, Height = 50, ScrollBars = multiLine ? ScrollBars.Vertical : ScrollBars.None };
            // Rows before the body keep their height, the body row takes the rest.
            while (table.RowStyles.Count < table.RowCount) table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            table.Controls.Add(new Label { Text = title, AutoSize = true }, 0, table.RowCount);
            table.Controls.Add(field, 1, table.RowCount++);
            return field;
        }

        public void Initilize(Email email, bool readOnly)
        {
            _originalEMail = email;
            txtFrom.Text = email.From;
            txtTo.Text = email.ToRecipientString;
            txtCC.Text = email.CCRecipientString;
            txtBCC.Text = email.BCCRecipientString;
            txtSubject.Text = email.Subject;
            txtBody.Text = email.Body;
            txtSignature.Text = email.Signature;
            txtAttachments.Text = email.AttachmentString;
            foreach (TextBox field in new TextBox[] { txtFrom, txtTo, txtCC, txtBCC, txtSubject, txtBody, txtSignature })
            {
                field.ReadOnly = readOnly;
            }
        }

        /// <summary>
        /// Writes the fields back into the shown Email unless it is shown read-only.
        /// </summary>
        public void ConfirmChanges()
        {
            if (txtFrom.ReadOnly) return;
            _originalEMail.From = txtFrom.Text;
            _originalEMail.ToRecipientString = txtTo.Text;
            _originalEMail.CCRecipientString = txtCC.Text;
            _originalEMail.BCCRecipientString = txtBCC.Text;
            _originalEMail.Subject = txtSubject.Text;
            _originalEMail.Body = txtBody.Text;
            _originalEMail.Signature = txtSignature.Text;
        }
    }
}
