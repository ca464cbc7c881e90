using System;
using System.Windows.Forms;

namespace SageL50Shell.Core.Forms
{
    //********************************************************** 
    // Class Name : SageL50Shell.Core.Forms.SDOActivationForm
    // Implements : SageL50Shell.Core.Forms.FormBase
    //********************************************************** 
    /// <summary>
    /// Asks for the Sage Data Objects serial number and key; OK is enabled only when both hold
    /// 7 characters (SettingsFile.SDOValidNo).
    /// </summary>
    public class SDOActivationForm : FormBase
    {
        private Label serialNumberLabel;
        private Label keyLabel;
        private TextBox serialNumberTextBox;
        private TextBox keyTextBox;
        private Button okButton;
        private Button cancelButton;

        public string SerialNumber { get { return serialNumberTextBox.Text; } }
        public string Key { get { return keyTextBox.Text; } }

        #region Windows Form Designer generated code
        private void InitializeComponent()
        {
            this.serialNumberLabel = new Label { Text = "Serial Number:", Location = new System.Drawing.Point(12, 15), AutoSize = true };
            this.serialNumberTextBox = new TextBox { Name = "serialNumberTextBox", MaxLength = 7, Location = new System.Drawing.Point(110, 12), Width = 150 };
            this.keyLabel = new Label { Text = "Key:", Location = new System.Drawing.Point(12, 43), AutoSize = true };
            this.keyTextBox = new TextBox { Name = "keyTextBox", MaxLength = 7, Location = new System.Drawing.Point(110, 40), Width = 150 };
            this.okButton = new Button { Name = "okButton", Text = "OK", DialogResult = DialogResult.OK, Enabled = false, Location = new System.Drawing.Point(104, 75) };
            this.cancelButton = new Button { Name = "cancelButton", Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new System.Drawing.Point(185, 75) };
            this.serialNumberTextBox.TextChanged += new EventHandler(keys_TextChanged);
            this.keyTextBox.TextChanged += new EventHandler(keys_TextChanged);
            this.ClientSize = new System.Drawing.Size(272, 110);
            this.Controls.AddRange(new Control[] { serialNumberLabel, serialNumberTextBox, keyLabel, keyTextBox, okButton, cancelButton });
            this.AcceptButton = okButton;
            this.CancelButton = cancelButton;
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "SDOActivationForm";
            this.Text = "Sage Data Objects Activation";
        }
        #endregion

        public SDOActivationForm()
        {
            InitializeComponent();
        }

        private void keys_TextChanged(object sender, EventArgs e)
        {
            okButton.Enabled = serialNumberTextBox.Text.Length == 7 && keyTextBox.Text.Length == 7;
        }
    }
}
