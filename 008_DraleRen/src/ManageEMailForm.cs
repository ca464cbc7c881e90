/*
 * Shows one email in an embedded editor control, then either saves the edits or sends the email at
 * once. After construction the caller must call Initilize, which passes the email and the
 * read-only flag to the control and chooses between the Save button and the send toolbar. Save and
 * send both confirm the control's changes first. Send then calls Send on the control's original
 * email and closes with OK, while the settings button opens the mail settings dialog.
 */
using System;
using System.Windows.Forms;
using Obtaza.Windows.Forms;
using DevExpress.XtraEditors;

namespace DraleRen 
{                 
	public class ManageEMailForm : BaseForm
	{
		#region Microsoft Generated
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ManageEMailForm));
			this.saveButton = new DevExpress.XtraEditors.SimpleButton();
			this.panelControl1 = new DevExpress.XtraEditors.PanelControl();
			this.closeButton = new DevExpress.XtraEditors.SimpleButton();
			this.toolStrip1 = new System.Windows.Forms.ToolStrip();
			this.toolSend = new System.Windows.Forms.ToolStripButton();
			this.toolSettings = new System.Windows.Forms.ToolStripButton();
			this.emailViewer1 = new DraleRen.Controls.ManageEMailControl();
			((System.ComponentModel.ISupportInitialize)(this.panelControl1)).BeginInit();
			this.panelControl1.SuspendLayout();
			this.toolStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// saveButton
			// 
			this.saveButton.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.saveButton.Location = new System.Drawing.Point(5, 5);
			this.saveButton.Name = "saveButton";
			this.saveButton.Size = new System.Drawing.Size(75, 23);
			this.saveButton.TabIndex = 0;
			this.saveButton.Text = "Save";
			this.saveButton.Click += new System.EventHandler(this.saveButton_Click);
			// 
			// panelControl1
			// 
			this.panelControl1.Controls.Add(this.closeButton);
			this.panelControl1.Controls.Add(this.saveButton);
			this.panelControl1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelControl1.Location = new System.Drawing.Point(0, 431);
			this.panelControl1.Name = "panelControl1";
			this.panelControl1.Size = new System.Drawing.Size(484, 31);
			this.panelControl1.TabIndex = 1;
			// 
			// closeButton
			// 
			this.closeButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.closeButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.closeButton.Location = new System.Drawing.Point(404, 5);
			this.closeButton.Name = "closeButton";
			this.closeButton.Size = new System.Drawing.Size(75, 23);
			this.closeButton.TabIndex = 1;
			this.closeButton.Text = "Cancel";
			// 
			// toolStrip1
			// 
			this.toolStrip1.AutoSize = false;
			this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
			this.toolStrip1.ImageScalingSize = new System.Drawing.Size(32, 32);
			this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolSend,
            this.toolSettings});
			this.toolStrip1.Location = new System.Drawing.Point(0, 0);
			this.toolStrip1.Name = "toolStrip1";
			this.toolStrip1.Padding = new System.Windows.Forms.Padding(3, 0, 1, 0);
			this.toolStrip1.Size = new System.Drawing.Size(484, 42);
			this.toolStrip1.TabIndex = 2;
			this.toolStrip1.Text = "toolStrip1";
			// 
			// toolSend
			// 
			this.toolSend.Image = ((System.Drawing.Image)(resources.GetObject("toolSend.Image")));
			this.toolSend.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.toolSend.Name = "toolSend";
			this.toolSend.Size = new System.Drawing.Size(95, 39);
			this.toolSend.Text = "Send Mail";
			// 
			// toolSettings
			// 
			this.toolSettings.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
			this.toolSettings.Image = ((System.Drawing.Image)(resources.GetObject("toolSettings.Image")));
			this.toolSettings.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.toolSettings.Name = "toolSettings";
			this.toolSettings.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.toolSettings.Size = new System.Drawing.Size(111, 39);
			this.toolSettings.Text = "Mail Settings";
			this.toolSettings.Click += new System.EventHandler(this.toolSettings_Click);
			// 
			// emailViewer1
			// 
			this.emailViewer1.BackColor = System.Drawing.Color.White;
			this.emailViewer1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.emailViewer1.Location = new System.Drawing.Point(0, 42);
			this.emailViewer1.Name = "emailViewer1";
			this.emailViewer1.Size = new System.Drawing.Size(484, 389);
			this.emailViewer1.TabIndex = 0;
			// 
			// ManageEMailForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(484, 462);
			this.Controls.Add(this.emailViewer1);
			this.Controls.Add(this.panelControl1);
			this.Controls.Add(this.toolStrip1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "ManageEMailForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "EmailViewerForm";
			((System.ComponentModel.ISupportInitialize)(this.panelControl1)).EndInit();
			this.panelControl1.ResumeLayout(false);
			this.toolStrip1.ResumeLayout(false);
			this.toolStrip1.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion

		#region Classes
		#region Controls
		#region Microsoft Generated
		private System.ComponentModel.IContainer components;
		private DraleRen.Controls.ManageEMailControl emailViewer1;
		private SimpleButton saveButton;
		private PanelControl panelControl1;
		private SimpleButton closeButton;
		private ToolStrip toolStrip1;
		private ToolStripButton toolSend;
		private ToolStripButton toolSettings;
		#endregion Microsoft Generated


		#endregion Controls
		#region Initilize Controls
		#region Microsoft Generated
		public ManageEMailForm()
		{
			InitializeComponent();
		}
		#endregion Microsoft Generated

		/// <summary>
		/// Load Controls with Values
		/// </summary>
		public void Initilize(Email email, bool readOnly, bool showSendButton)
		{
			this.Text = "Email Viewer - Contoso Cloud Mail Utility";

			//Display Form
			if (readOnly)
			{
				saveButton.Visible = false;
			}
			emailViewer1.Initilize(email, readOnly);

			// The toolbar and the Save button are shown in turn, never together: send mode shows
			// only the toolbar.
			toolStrip1.Visible = showSendButton;
			saveButton.Visible = !showSendButton;

			if (showSendButton)
			{
				toolSend.Image = Properties.Resources.Envelope.ToBitmap();
				toolSettings.Image = Properties.Resources.Icon_Settings.ToBitmap();

				// The send handler is attached here rather than in the designer code, so it exists
				// only in send mode.
				toolSend.Click += new EventHandler(toolSend_Click);
			}
		}

		/// <summary>
		/// Send Email Immediistly
		/// </summary>
		private void toolSend_Click(object sender, EventArgs e)
		{
			try
			{
				CursorBusy();

				//save email if changes have been made.
				emailViewer1.ConfirmChanges();
				
				// Errors from Send go to the catch, which reports them and leaves the dialog open,
				// since DialogResult is set only after a successful send.
				emailViewer1.OriginalEMail.Send();
				
				MyMessageBox.Show("The eMail was successfully sent!");

				this.DialogResult = DialogResult.OK;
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
		#endregion Initilize Controls

		#region Buttons

		private void saveButton_Click(object sender, EventArgs e)
		{
			// Save carries DialogResult OK, so the form closes once this handler returns, unless confirming fails.
			try
			{
				CursorBusy();

				//save email if changes have been made.
				emailViewer1.ConfirmChanges();
			}
			catch (Exception err)
			{
				HandleError(err);
				// Setting None here is what keeps the form open after a failed confirm.
				this.DialogResult = DialogResult.None;
			}
			finally
			{
				CursorDefault();
			}
		}

		#region Toolstrip
		private void toolSettings_Click(object sender, EventArgs e)
		{
			try
			{
				CursorBusy();

				// The settings dialog opens modally, and this handler waits until it closes.
				ManageSettingsForm oForm = new ManageSettingsForm();
				
				oForm.Initilize();

				oForm.ShowDialog();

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
		#endregion Toolstrip

		#endregion Buttons

		#endregion Classes
	}
}
