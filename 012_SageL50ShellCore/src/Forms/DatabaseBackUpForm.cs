/*
 * Lets the user back up the database through two controls. A read-only folder picker is prefilled
 * from the settings file, and a file-name box is prefilled from the backup manager. A folder
 * confirmed in the picker is written straight back to the settings file, and OK runs the backup
 * and then offers to open the folder. The constructor only builds the controls; InitializeForm
 * must be called afterwards, because it fills the defaults and attaches both event handlers, so
 * without it neither button does anything. Each handler shows a busy cursor, passes exceptions to
 * HandleError and restores the cursor in finally.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using Obtaza.CodeBase;
using Ionic.Zip;

namespace SageL50Shell.Core.Forms
{
    //********************************************************** 
    // Class Name : SageL50Shell.Core.Forms.DatabaseBackUpForm
    // Implements : SageL50Shell.Core.Forms.FormBase
    //********************************************************** 
    public class DatabaseBackUpForm : FormBase
	{
        private IContainer components;
        private DevExpress.XtraEditors.GroupControl groupControl1;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.TextEdit textEdit1;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private Obtaza.Windows.Forms.v2.Controls.BrowseButtonEdit browseButtonEdit1;
        private Obtaza.Windows.Forms.v2.Controls.DialogButtonPanel dialogButtonPanel1;

        #region Dispose Method
        /// <summary>
        /// Disposes the designer container only on an explicit Dispose, not from a finalizer, and
        /// then lets the base form release its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region Windows Form Designer generated code
        //-------------------------------------------------------
        // Required method for Designer support - do not modify
        // the contents of this method with the code editor.
        //-------------------------------------------------------
        private void InitializeComponent()
		{
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.textEdit1 = new DevExpress.XtraEditors.TextEdit();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.dialogButtonPanel1 = new Obtaza.Windows.Forms.v2.Controls.DialogButtonPanel();
            this.browseButtonEdit1 = new Obtaza.Windows.Forms.v2.Controls.BrowseButtonEdit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).BeginInit();
            this.groupControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.textEdit1.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.browseButtonEdit1.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // groupControl1
            // 
            this.groupControl1.Controls.Add(this.browseButtonEdit1);
            this.groupControl1.Controls.Add(this.labelControl2);
            this.groupControl1.Controls.Add(this.textEdit1);
            this.groupControl1.Controls.Add(this.labelControl1);
            this.groupControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupControl1.Location = new System.Drawing.Point(0, 0);
            this.groupControl1.Name = "groupControl1";
            this.groupControl1.Size = new System.Drawing.Size(394, 137);
            this.groupControl1.TabIndex = 4;
            this.groupControl1.Text = "Back-Up BriteZa Database";
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(12, 79);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(219, 13);
            this.labelControl2.TabIndex = 3;
            this.labelControl2.Text = "Specify a name for the database back-up file.";
            // 
            // textEdit1
            // 
            this.textEdit1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.textEdit1.Location = new System.Drawing.Point(12, 98);
            this.textEdit1.Name = "textEdit1";
            this.textEdit1.Size = new System.Drawing.Size(370, 20);
            this.textEdit1.TabIndex = 2;
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(12, 34);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(304, 13);
            this.labelControl1.TabIndex = 0;
            this.labelControl1.Text = "Select a location where the database back-up file will be saved.";
            // 
            // dialogButtonPanel1
            // 
            this.dialogButtonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.dialogButtonPanel1.Location = new System.Drawing.Point(0, 137);
            this.dialogButtonPanel1.Name = "dialogButtonPanel1";
            this.dialogButtonPanel1.ShowAbortButton = false;
            this.dialogButtonPanel1.ShowCancelButton = true;
            this.dialogButtonPanel1.ShowCloseButton = false;
            this.dialogButtonPanel1.ShowIgnoreButton = false;
            this.dialogButtonPanel1.ShowNoButton = false;
            this.dialogButtonPanel1.ShowOKButton = true;
            this.dialogButtonPanel1.ShowRetryButton = false;
            this.dialogButtonPanel1.ShowSaveButton = false;
            this.dialogButtonPanel1.ShowYesButton = false;
            this.dialogButtonPanel1.Size = new System.Drawing.Size(394, 35);
            this.dialogButtonPanel1.TabIndex = 5;
            // 
            // browseButtonEdit1
            // 
            this.browseButtonEdit1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.browseButtonEdit1.DialogDescription = null;
            this.browseButtonEdit1.DialogFilter = "All Files (*.*)|*.*";
            this.browseButtonEdit1.DialogRootFolder = System.Environment.SpecialFolder.Desktop;
            this.browseButtonEdit1.DialogShowNewFolderButton = true;
            this.browseButtonEdit1.DialogType = Obtaza.Windows.Forms.v2.Controls.BrowseButtonEditTypeEnum.FolderBrowserDialog;
            this.browseButtonEdit1.Location = new System.Drawing.Point(12, 53);
            this.browseButtonEdit1.Name = "browseButtonEdit1";
            this.browseButtonEdit1.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.browseButtonEdit1.Properties.ReadOnly = true;
            this.browseButtonEdit1.Size = new System.Drawing.Size(370, 20);
            this.browseButtonEdit1.TabIndex = 4;
            // 
            // DatabaseBackUpForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(394, 172);
            this.Controls.Add(this.groupControl1);
            this.Controls.Add(this.dialogButtonPanel1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DatabaseBackUpForm";
            this.Text = "DatabaseBackUpForm";
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).EndInit();
            this.groupControl1.ResumeLayout(false);
            this.groupControl1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.textEdit1.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.browseButtonEdit1.Properties)).EndInit();
            this.ResumeLayout(false);
		}
        #endregion

        #region Constructor
        //-------------------------------------------------------
        public DatabaseBackUpForm()
        {
            InitializeComponent();
        }

        #endregion

        #region Initialize Forms
        //-------------------------------------------------------
        public void InitializeForm()
        {
            this.Text = "Back-Up Database";

            textEdit1.Text = DatabaseBackupManager.GetDefaultBackUpName();
            // The picker's editor is read-only, so this default folder can only be changed through
            // its folder dialog.
            browseButtonEdit1.Text = SettingsFile.DeafultBackUpPath;

            // Handlers are attached here rather than in the constructor, so calling InitializeForm
            // twice would run each handler twice per event.
            browseButtonEdit1.DialogFormClosed += new Obtaza.Windows.Forms.v2.Controls.DialogFormClosedEventHandler(browseButtonEdit1_DialogFormClosed);
            dialogButtonPanel1.DialogButtonClick += new Obtaza.Windows.Forms.v2.Controls.DialogButtonClickEventHandler(dialogButtonPanel1_DialogButtonClick);
        }
        #endregion

        #region Events Member

        private void browseButtonEdit1_DialogFormClosed(object sender, Obtaza.Windows.Forms.v2.Controls.BrowseButtonEditEventArgs e)
        {
            try
            {
                CursorBusy();
                // Only a dialog closed with OK stores the new folder, and SettingsFile rewrites
                // the whole settings file on every reset.
                if (e.Result == DialogResult.OK)
                {
                    SettingsFile.ResetDeafultBackUpPath(browseButtonEdit1.Text);
                }
            }
            catch (Exception exc)
            {
                //error handling
                HandleError(exc);
            }
            finally
            {
                //reset cursor
                CursorDefault();
            }
        }

        private void dialogButtonPanel1_DialogButtonClick(object sender, Obtaza.Windows.Forms.v2.Controls.DialogButtonPanelEventArgs e)
        {
            try
            {
                CursorBusy();
                if (e.Result == DialogResult.OK)
                {
                    // Folder and file name come straight from the controls; if the backup throws,
                    // HandleError reports it and the dialog stays open because DialogResult is
                    // never set.
                    DatabaseBackupManager.BackupDatabase(browseButtonEdit1.Text, textEdit1.Text);
                    if (Obtaza.Windows.Forms.MyMessageBox.IsConfirmed(string.Format("Database back-Up successfully completed (File Name: {1}){0}{0}Do you want to open the folder containing the back-up file?", Environment.NewLine, textEdit1.Text)))
                    {
                        // Setting DialogResult on a modal form closes it, so both answers end the
                        // dialog with OK; a yes also hands the folder path to the shell, which
                        // opens it.
                        DialogResult = DialogResult.OK;
                        System.Diagnostics.Process.Start(browseButtonEdit1.Text);
                        
                    }
                    else
                        DialogResult = DialogResult.OK;

                }
                else
                    Close();


            }
            catch (Exception exc)
            {
                //error handling
                HandleError(exc);
            }
            finally
            {
                //reset cursor
                CursorDefault();
            }
        }

        #endregion
    }
}
