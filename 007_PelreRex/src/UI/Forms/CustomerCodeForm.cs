using System;
using System.Drawing;
using System.Windows.Forms;
using PelreRex.UI.Controls;

namespace PelreRex.UI.Forms
{
    /// <summary>
    /// Asks for the customer code of a product that has no licence on this computer yet.
    /// </summary>
    class CustomerCodeForm : Form
    {
        private TextBox customerCode = new TextBox { Dock = DockStyle.Bottom };
        public String CustomerCode { get { return customerCode.Text.Trim(); } }

        public CustomerCodeForm()
        {
            Text = "Licensing System - Customer Code";
            ClientSize = new Size(520, 300);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            Padding = new Padding(12);
            Controls.Add(new Label { Dock = DockStyle.Fill, Text = String.Format("{0}{1}{1}{2}", Messages.UINOTE_ContactObderix(), Environment.NewLine, Messages.UINOTE_ActivationMessage()) });
            Controls.Add(customerCode);
            DialogButtonPanel buttons = new DialogButtonPanel { Dock = DockStyle.Bottom };
            buttons.DialogButtonClick += (s, e) => DialogResult = e.Result;
            Controls.Add(buttons);
        }
    }
}
