using System;
using System.Windows.Forms;

namespace PelreRex.UI.Controls
{
    /// <summary>
    /// Handler signature for button clicks on the dialog button panel.
    /// </summary>
    delegate void DialogButtonClickEventHandler(object sender, DialogButtonPanelEventArgs e);

    /// <summary>
    /// OK and Cancel buttons at the foot of a dialog; a click raises DialogButtonClick with the button's result.
    /// </summary>
    class DialogButtonPanel : FlowLayoutPanel
    {
        public event DialogButtonClickEventHandler DialogButtonClick;

        public DialogButtonPanel()
        {
            FlowDirection = FlowDirection.RightToLeft;
            Height = 38;
            AddButton("Cancel", DialogResult.Cancel);
            AddButton("OK", DialogResult.OK);
        }

        private void AddButton(String text, DialogResult result)
        {
            Button button = new Button { Text = text };
            button.Click += (s, e) => { if (DialogButtonClick != null) { DialogButtonClick(this, new DialogButtonPanelEventArgs(result)); } };
            Controls.Add(button);
        }
    }
}
