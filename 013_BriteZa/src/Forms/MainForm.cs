using System;
using System.Windows.Forms;
using SageL50Shell.Core.Forms;

namespace BriteZa.Forms
{
    //********************************************************** 
    // Class Name : BriteZa.Forms.MainForm
    // Implements : SageL50Shell.Core.Forms.FormBase
    //********************************************************** 
    /// <summary>
    /// Main window: opens the purge, back-up, compact and repair and update-check jobs, runs the data
    /// maintenance while open, and asks Program.Main for a restart. A read-only licence opens no job
    /// that writes.
    /// </summary>
    public class MainForm : FormBase
    {
        private MenuStrip menu;

        #region Windows Form Designer generated code
        private void InitializeComponent()
        {
            this.menu = new MenuStrip { Name = "menu" };
            AddItem("Purge Transactions", purge_Click, !Program.DataViewOnly);
            AddItem("Back-Up Database", backUp_Click, true);
            AddItem("Compact && Repair Database", compactAndRepair_Click, !Program.DataViewOnly);
            AddItem("Check for Updates", checkForUpdates_Click, true);
            AddItem("Restart", restart_Click, true);
            this.Controls.Add(this.menu);
            this.MainMenuStrip = this.menu;
            this.IsMdiContainer = true;
            this.Name = "MainForm";
            this.Text = "BriteZa";
        }
        #endregion

        public MainForm()
        {
            InitializeComponent();
        }

        public void InitializeForm()
        {
            this.Size = Obtaza.McConnect.UI.ComponentManager.GetScreenSize(Obtaza.McConnect.UI.ComponentManager.ScreenSizeEnum.Large);
            this.FormClosed += (s, e) => DataMaintenanceManager.StopThread();
            DataMaintenanceManager.StartRunMaintenanceTherad();
        }

        private void AddItem(string text, Action click, bool enabled)
        {
            menu.Items.Add(new ToolStripMenuItem(text, null, (s, e) => Run(click)) { Enabled = enabled });
        }

        private void Run(Action job)
        {
            try
            {
                CursorBusy();
                job();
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

        private void purge_Click()
        {
            PurgeTransctionForm form = new PurgeTransctionForm();
            form.MdiParent = this;
            form.InitializeForm();
            form.Show();
        }

        private void backUp_Click()
        {
            using (DatabaseBackUpForm form = new DatabaseBackUpForm())
            {
                form.InitializeForm();
                form.ShowDialog(this);
            }
        }

        // dbsrv waits for the database to be free, compacts it and starts BriteZa again.
        private void compactAndRepair_Click()
        {
            DataMaintenanceManager.DatabaseCompactAndRepair_Run();
            Close();
        }

        private void checkForUpdates_Click()
        {
            if (UpgradeScriptService.CheckLatestVersion(false))
                Close();
        }

        private void restart_Click()
        {
            Program.Restart = true;
            Close();
        }
    }
}
