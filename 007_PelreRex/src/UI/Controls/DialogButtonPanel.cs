using System.Windows.Forms;

namespace PelreRex.UI.Controls
{
    /// <summary>
    /// Handler signature for button clicks on the dialog button panel.
    /// </summary>
    delegate void DialogButtonClickEventHandler(object sender, DialogButtonPanelEventArgs e);
}
