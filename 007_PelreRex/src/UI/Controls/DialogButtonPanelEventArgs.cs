using System;
using System.Windows.Forms;

namespace PelreRex.UI.Controls
{
    /// <summary>
    /// The dialog result of the button clicked on a DialogButtonPanel.
    /// </summary>
    class DialogButtonPanelEventArgs : EventArgs
    {
        public DialogButtonPanelEventArgs(DialogResult result) { Result = result; }
        public DialogResult Result { get; private set; }
    }
}
