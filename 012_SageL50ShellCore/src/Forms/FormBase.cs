/*
 * Shared base for the shell's forms: it centres each form on screen and gives it the project's
 * logo icon, and derived forms such as the backup dialog inherit both.
 */
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace SageL50Shell.Core.Forms
{
    //********************************************************** 
    // Class Name : SageL50Shell.Core.Forms.FormBase
    // Implements : Obtaza.Windows.Forms.BaseForm
    //********************************************************** 
    public class FormBase : Obtaza.Windows.Forms.BaseForm
	{
        private IContainer components;

        #region Dispose Method
        /// <summary>
        /// Disposes the container only when called explicitly, then defers to the base form.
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormBase));
            this.SuspendLayout();
            // 
            // FormBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(292, 266);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FormBase";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "FormBase";
            this.ResumeLayout(false);

		}
        #endregion

        #region Constructors
        //-------------------------------------------------------
        public FormBase()
        {
            InitializeComponent();
            // Runs after InitializeComponent, so this project resource icon replaces the icon the
            // designer loaded from the form's own resources.
            this.Icon = Properties.Resources.obderix_logo;
        }

        #endregion
    }
}
