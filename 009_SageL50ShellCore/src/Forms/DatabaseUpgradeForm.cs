using System.Windows.Forms;

namespace SageL50Shell.Core.Forms
{
    //********************************************************** 
    // Class Name : SageL50Shell.Core.Forms.DatabaseUpgradeForm
    // Implements : SageL50Shell.Core.Forms.FormBase
    //********************************************************** 
    /// <summary>
    /// Modeless progress of a database upgrade: one step of the bar per upgrade script.
    /// </summary>
    public class DatabaseUpgradeForm : FormBase
    {
        private Label messageLabel;
        private ProgressBar progressBar;

        #region Windows Form Designer generated code
        private void InitializeComponent()
        {
            this.messageLabel = new Label { Location = new System.Drawing.Point(12, 12), Size = new System.Drawing.Size(370, 30) };
            this.progressBar = new ProgressBar { Location = new System.Drawing.Point(12, 48), Size = new System.Drawing.Size(370, 23), Step = 1 };
            this.ClientSize = new System.Drawing.Size(394, 84);
            this.Controls.AddRange(new Control[] { messageLabel, progressBar });
            this.ControlBox = false;
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Name = "DatabaseUpgradeForm";
            this.Text = "Upgrading Database";
        }
        #endregion

        public DatabaseUpgradeForm()
        {
            InitializeComponent();
        }

        public void InitializeForm(int scriptCount)
        {
            progressBar.Minimum = 0;
            progressBar.Maximum = scriptCount;
            progressBar.Value = 0;
        }

        public void SetMessage(string message)
        {
            messageLabel.Text = message;
            Refresh();
        }

        public void Progress(string message)
        {
            progressBar.PerformStep();
            SetMessage(message);
        }
    }
}
