using System;
using System.Windows.Forms;

// The Obtaza.Windows.Forms.v2 controls that DatabaseBackUpForm is built with.
namespace Obtaza.Windows.Forms.v2.Controls
{
    public enum BrowseButtonEditTypeEnum { FolderBrowserDialog }

    public class BrowseButtonEditEventArgs : EventArgs
    {
        public BrowseButtonEditEventArgs(DialogResult result) { Result = result; }
        public DialogResult Result { get; private set; }
    }
    public delegate void DialogFormClosedEventHandler(object sender, BrowseButtonEditEventArgs e);

    /// <summary>
    /// Button edit whose button opens a folder dialog (the only DialogType used); the chosen path becomes its text.
    /// </summary>
    public class BrowseButtonEdit : DevExpress.XtraEditors.ButtonEdit
    {
        public string DialogDescription { get; set; }
        public string DialogFilter { get; set; }
        public Environment.SpecialFolder DialogRootFolder { get; set; }
        public bool DialogShowNewFolderButton { get; set; }
        public BrowseButtonEditTypeEnum DialogType { get; set; }
        public event DialogFormClosedEventHandler DialogFormClosed;

        public BrowseButtonEdit()
        {
            ButtonClick += (s, e) => Browse();
        }

        public void Browse()
        {
            DialogResult result;
            using (FolderBrowserDialog d = new FolderBrowserDialog { Description = DialogDescription, RootFolder = DialogRootFolder, ShowNewFolderButton = DialogShowNewFolderButton, SelectedPath = Text })
                if ((result = d.ShowDialog(this)) == DialogResult.OK) Text = d.SelectedPath;
            if (DialogFormClosed != null) DialogFormClosed(this, new BrowseButtonEditEventArgs(result));
        }
    }

    public class DialogButtonPanelEventArgs : EventArgs
    {
        public DialogButtonPanelEventArgs(DialogResult result) { Result = result; }
        public DialogResult Result { get; private set; }
    }
    public delegate void DialogButtonClickEventHandler(object sender, DialogButtonPanelEventArgs e);

    /// <summary>
    /// Row of dialog buttons (the Show*Button ones); a click raises DialogButtonClick with the
    /// button's result (Close answers Cancel, Save answers OK).
    /// </summary>
    public class DialogButtonPanel : FlowLayoutPanel
    {
        public bool ShowAbortButton { get; set; }
        public bool ShowCancelButton { get; set; }
        public bool ShowCloseButton { get; set; }
        public bool ShowIgnoreButton { get; set; }
        public bool ShowNoButton { get; set; }
        public bool ShowOKButton { get; set; }
        public bool ShowRetryButton { get; set; }
        public bool ShowSaveButton { get; set; }
        public bool ShowYesButton { get; set; }
        public event DialogButtonClickEventHandler DialogButtonClick;

        public DialogButtonPanel()
        {
            FlowDirection = FlowDirection.RightToLeft;
        }

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            Add(ShowCloseButton, "Close", DialogResult.Cancel);
            Add(ShowCancelButton, "Cancel", DialogResult.Cancel);
            Add(ShowIgnoreButton, "Ignore", DialogResult.Ignore);
            Add(ShowRetryButton, "Retry", DialogResult.Retry);
            Add(ShowAbortButton, "Abort", DialogResult.Abort);
            Add(ShowNoButton, "No", DialogResult.No);
            Add(ShowYesButton, "Yes", DialogResult.Yes);
            Add(ShowSaveButton, "Save", DialogResult.OK);
            Add(ShowOKButton, "OK", DialogResult.OK);
        }

        private void Add(bool show, string text, DialogResult result)
        {
            if (!show) return;
            Button b = new Button { Text = text, Name = text + "Button" };
            b.Click += (s, e) => { if (DialogButtonClick != null) DialogButtonClick(this, new DialogButtonPanelEventArgs(result)); };
            Controls.Add(b);
        }
    }
}
