namespace SageL50Shell.Core.License
{
    public class AcceptLicenseAgreementForm : SageL50Shell.Core.Forms.FormBase
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public AcceptLicenseAgreementForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows 窗体设计器生成的代码

        /// <summary>
        /// 设计器支持所需的方法 - 不要
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            this.simpleButton1 = new DevExpress.XtraEditors.SimpleButton();
            this.licenseAgreementTextBox = new System.Windows.Forms.RichTextBox();
            this.simpleButton2 = new DevExpress.XtraEditors.SimpleButton();
            this.SuspendLayout();
            // 
            // simpleButton1
            // 
            this.simpleButton1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.simpleButton1.Appearance.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.simpleButton1.Appearance.Options.UseFont = true;
            this.simpleButton1.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.simpleButton1.Location = new System.Drawing.Point(12, 630);
            this.simpleButton1.Name = "simpleButton1";
            this.simpleButton1.Size = new System.Drawing.Size(113, 23);
            this.simpleButton1.TabIndex = 0;
            this.simpleButton1.Text = "I Agree";
            // 
            // licenseAgreementTextBox
            // 
            this.licenseAgreementTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.licenseAgreementTextBox.BackColor = System.Drawing.Color.White;
            this.licenseAgreementTextBox.Location = new System.Drawing.Point(12, 12);
            this.licenseAgreementTextBox.Name = "licenseAgreementTextBox";
            this.licenseAgreementTextBox.ReadOnly = true;
            this.licenseAgreementTextBox.Size = new System.Drawing.Size(860, 609);
            this.licenseAgreementTextBox.TabIndex = 2;
            this.licenseAgreementTextBox.Text = "";
            // 
            // simpleButton2
            // 
            this.simpleButton2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.simpleButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.simpleButton2.Location = new System.Drawing.Point(759, 630);
            this.simpleButton2.Name = "simpleButton2";
            this.simpleButton2.Size = new System.Drawing.Size(113, 23);
            this.simpleButton2.TabIndex = 3;
            this.simpleButton2.Text = "I do NOT Agree";
            // 
            // AcceptLicenseAgreementForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(884, 662);
            this.Controls.Add(this.simpleButton2);
            this.Controls.Add(this.licenseAgreementTextBox);
            this.Controls.Add(this.simpleButton1);
            this.Name = "AcceptLicenseAgreementForm";
            this.Text = "Accept License Agreement";
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraEditors.SimpleButton simpleButton1;
        /// <summary>
        /// Internal so code in the same assembly can fill in the agreement text, which the designer
        /// leaves empty.
        /// </summary>
        internal System.Windows.Forms.RichTextBox licenseAgreementTextBox;
        private DevExpress.XtraEditors.SimpleButton simpleButton2;
    }
}
