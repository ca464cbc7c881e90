using System;
using System.Drawing;
using System.Windows.Forms;
using PelreRex.Services;
using PelreRex.UI.Controls;

namespace PelreRex.UI.Forms
{
    /// <summary>
    /// Offers the upgrade of a product: OK means download it, Cancel keeps the installed version.
    /// </summary>
    class DownloadUpgradeForm : Form
    {
        public void InitializeForm(ProductkInfo info)
        {
            Text = String.Format("{0} - Upgrade available", info.Name);
            ClientSize = new Size(520, 280);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            Controls.Add(new Label
            {
                Dock = DockStyle.Fill,
                Padding = new Padding(12),
                Text = String.Format("Version {0} of {1} is available, you have version {2}.{3}{3}{4}", info.LatestVersion, info.Name, info.CurrentVersion, Environment.NewLine, Messages.UINOTE_ProductUpgrade())
            });
            DialogButtonPanel buttons = new DialogButtonPanel { Dock = DockStyle.Bottom };
            buttons.DialogButtonClick += (s, e) => DialogResult = e.Result;
            Controls.Add(buttons);
        }
    }
}
