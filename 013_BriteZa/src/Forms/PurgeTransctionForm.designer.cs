namespace BriteZa.Forms
{
    partial class PurgeTransctionForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.xtraTabControl1 = new DevExpress.XtraTab.XtraTabControl();
            this.xtraTabPage1 = new DevExpress.XtraTab.XtraTabPage();
            this.rcTransactionSummaryGrid1 = new Obtaza.McConnect.Retail.UI.Grids.TransactionSummaryGrid();
            this.dataRow1 = new Xceed.Grid.DataRow();
            this.groupByRow2 = new Xceed.Grid.GroupByRow();
            this.columnManagerRow2 = new Xceed.Grid.ColumnManagerRow();
            this.rcTransactionFilterControl1 = new Obtaza.McConnect.Retail.UI.Controls.TransactionFilterControl();
            this.xtraTabPage2 = new DevExpress.XtraTab.XtraTabPage();
            this.fcSupplierInvoiceGrid1 = new Obtaza.McConnect.Franchise.UI.Grids.FCSupplierInvoiceGrid();
            this.dataRowTemplate1 = new Xceed.Grid.DataRow();
            this.groupByRow1 = new Xceed.Grid.GroupByRow();
            this.columnManagerRow1 = new Xceed.Grid.ColumnManagerRow();
            this.fcTransactionFilterControl1 = new Obtaza.McConnect.Franchise.UI.Controls.TransactionFilterControl();
            this.xtraTabPage3 = new DevExpress.XtraTab.XtraTabPage();
            this.purgedTranHistoryGrid1 = new Obtaza.McConnect.UI.Grids.PurgedTranHistoryGrid();
            this.groupByRow3 = new Xceed.Grid.GroupByRow();
            this.columnManagerRow3 = new Xceed.Grid.ColumnManagerRow();
            this.dataRowTemplate2 = new Xceed.Grid.DataRow();
            ((System.ComponentModel.ISupportInitialize)(this.mainContainerPanel)).BeginInit();
            this.mainContainerPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.xtraTabControl1)).BeginInit();
            this.xtraTabControl1.SuspendLayout();
            this.xtraTabPage1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rcTransactionSummaryGrid1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataRow1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.columnManagerRow2)).BeginInit();
            this.xtraTabPage2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.fcSupplierInvoiceGrid1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataRowTemplate1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.columnManagerRow1)).BeginInit();
            this.xtraTabPage3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.purgedTranHistoryGrid1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.columnManagerRow3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataRowTemplate2)).BeginInit();
            this.SuspendLayout();
            // 
            // mainContainerPanel
            // 
            this.mainContainerPanel.Controls.Add(this.xtraTabControl1);
            // 
            // xtraTabControl1
            // 
            this.xtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.xtraTabControl1.Location = new System.Drawing.Point(2, 2);
            this.xtraTabControl1.Name = "xtraTabControl1";
            this.xtraTabControl1.SelectedTabPage = this.xtraTabPage1;
            this.xtraTabControl1.Size = new System.Drawing.Size(880, 583);
            this.xtraTabControl1.TabIndex = 0;
            this.xtraTabControl1.TabPages.AddRange(new DevExpress.XtraTab.XtraTabPage[] {
            this.xtraTabPage1,
            this.xtraTabPage2,
            this.xtraTabPage3});
            // 
            // xtraTabPage1
            // 
            this.xtraTabPage1.Controls.Add(this.rcTransactionSummaryGrid1);
            this.xtraTabPage1.Controls.Add(this.rcTransactionFilterControl1);
            this.xtraTabPage1.Name = "xtraTabPage1";
            this.xtraTabPage1.Size = new System.Drawing.Size(873, 554);
            this.xtraTabPage1.Text = "Posted Sales Transactions";
            // 
            // rcTransactionSummaryGrid1
            // 
            this.rcTransactionSummaryGrid1.DataRowTemplate = this.dataRow1;
            this.rcTransactionSummaryGrid1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rcTransactionSummaryGrid1.FixedHeaderRows.Add(this.groupByRow2);
            this.rcTransactionSummaryGrid1.FixedHeaderRows.Add(this.columnManagerRow2);
            this.rcTransactionSummaryGrid1.GroupByRowBaseColor = System.Drawing.Color.FromArgb(99, 177, 177);
            this.rcTransactionSummaryGrid1.GroupByRowVisible = true;
            this.rcTransactionSummaryGrid1.InsertionRow = null;
            this.rcTransactionSummaryGrid1.IsReadOnly = true;
            this.rcTransactionSummaryGrid1.Location = new System.Drawing.Point(0, 39);
            this.rcTransactionSummaryGrid1.Name = "rcTransactionSummaryGrid1";
            this.rcTransactionSummaryGrid1.Size = new System.Drawing.Size(873, 515);
            this.rcTransactionSummaryGrid1.TabIndex = 2;
            // 
            // rcTransactionFilterControl1
            // 
            this.rcTransactionFilterControl1.BackColor = System.Drawing.Color.Transparent;
            this.rcTransactionFilterControl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.rcTransactionFilterControl1.Location = new System.Drawing.Point(0, 0);
            this.rcTransactionFilterControl1.Name = "rcTransactionFilterControl1";
            this.rcTransactionFilterControl1.Size = new System.Drawing.Size(873, 39);
            this.rcTransactionFilterControl1.TabIndex = 3;
            this.rcTransactionFilterControl1.TransactionTypeFilterVisible = false;
            // 
            // xtraTabPage2
            // 
            this.xtraTabPage2.Controls.Add(this.fcSupplierInvoiceGrid1);
            this.xtraTabPage2.Controls.Add(this.fcTransactionFilterControl1);
            this.xtraTabPage2.Name = "xtraTabPage2";
            this.xtraTabPage2.Size = new System.Drawing.Size(873, 554);
            this.xtraTabPage2.Text = "Posted Purchase Transactions";
            // 
            // fcSupplierInvoiceGrid1
            // 
            this.fcSupplierInvoiceGrid1.DataRowTemplate = this.dataRowTemplate1;
            this.fcSupplierInvoiceGrid1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.fcSupplierInvoiceGrid1.FixedHeaderRows.Add(this.groupByRow1);
            this.fcSupplierInvoiceGrid1.FixedHeaderRows.Add(this.columnManagerRow1);
            this.fcSupplierInvoiceGrid1.GroupByRowBaseColor = System.Drawing.Color.FromArgb(99, 177, 177);
            this.fcSupplierInvoiceGrid1.GroupByRowVisible = true;
            this.fcSupplierInvoiceGrid1.InsertionRow = null;
            this.fcSupplierInvoiceGrid1.IsReadOnly = true;
            this.fcSupplierInvoiceGrid1.Location = new System.Drawing.Point(0, 39);
            this.fcSupplierInvoiceGrid1.Name = "fcSupplierInvoiceGrid1";
            this.fcSupplierInvoiceGrid1.Size = new System.Drawing.Size(873, 515);
            this.fcSupplierInvoiceGrid1.TabIndex = 2;
            // 
            // fcTransactionFilterControl1
            // 
            this.fcTransactionFilterControl1.BackColor = System.Drawing.Color.Transparent;
            this.fcTransactionFilterControl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.fcTransactionFilterControl1.Location = new System.Drawing.Point(0, 0);
            this.fcTransactionFilterControl1.Name = "fcTransactionFilterControl1";
            this.fcTransactionFilterControl1.Size = new System.Drawing.Size(873, 39);
            this.fcTransactionFilterControl1.TabIndex = 1;
            // 
            // xtraTabPage3
            // 
            this.xtraTabPage3.Controls.Add(this.purgedTranHistoryGrid1);
            this.xtraTabPage3.Name = "xtraTabPage3";
            this.xtraTabPage3.Size = new System.Drawing.Size(873, 554);
            this.xtraTabPage3.Text = "Purge Transaction History";
            // 
            // purgedTranHistoryGrid1
            // 
            this.purgedTranHistoryGrid1.DataRowTemplate = this.dataRowTemplate2;
            this.purgedTranHistoryGrid1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.purgedTranHistoryGrid1.FixedHeaderRows.Add(this.groupByRow3);
            this.purgedTranHistoryGrid1.FixedHeaderRows.Add(this.columnManagerRow3);
            this.purgedTranHistoryGrid1.GroupByRowBaseColor = System.Drawing.Color.FromArgb(99, 177, 177);
            this.purgedTranHistoryGrid1.GroupByRowVisible = true;
            this.purgedTranHistoryGrid1.InsertionRow = null;
            this.purgedTranHistoryGrid1.IsReadOnly = true;
            this.purgedTranHistoryGrid1.Location = new System.Drawing.Point(0, 0);
            this.purgedTranHistoryGrid1.Name = "purgedTranHistoryGrid1";
            this.purgedTranHistoryGrid1.Size = new System.Drawing.Size(873, 554);
            this.purgedTranHistoryGrid1.TabIndex = 0;
            // 
            // PurgeTransctionForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(884, 662);
            this.Name = "PurgeTransctionForm";
            this.Text = "PurgeTransctionForm";
            ((System.ComponentModel.ISupportInitialize)(this.mainContainerPanel)).EndInit();
            this.mainContainerPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.xtraTabControl1)).EndInit();
            this.xtraTabControl1.ResumeLayout(false);
            this.xtraTabPage1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.rcTransactionSummaryGrid1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataRow1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.columnManagerRow2)).EndInit();
            this.xtraTabPage2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.fcSupplierInvoiceGrid1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataRowTemplate1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.columnManagerRow1)).EndInit();
            this.xtraTabPage3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.purgedTranHistoryGrid1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.columnManagerRow3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataRowTemplate2)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private DevExpress.XtraTab.XtraTabControl xtraTabControl1;
        private DevExpress.XtraTab.XtraTabPage xtraTabPage1;
        private DevExpress.XtraTab.XtraTabPage xtraTabPage2;
        private DevExpress.XtraTab.XtraTabPage xtraTabPage3;
        private Obtaza.McConnect.Franchise.UI.Grids.FCSupplierInvoiceGrid fcSupplierInvoiceGrid1;
        private Xceed.Grid.DataRow dataRowTemplate1;
        private Xceed.Grid.GroupByRow groupByRow1;
        private Xceed.Grid.ColumnManagerRow columnManagerRow1;
        private Obtaza.McConnect.Franchise.UI.Controls.TransactionFilterControl fcTransactionFilterControl1;
        private Obtaza.McConnect.Retail.UI.Grids.TransactionSummaryGrid rcTransactionSummaryGrid1;
        private Xceed.Grid.DataRow dataRow1;
        private Xceed.Grid.GroupByRow groupByRow2;
        private Xceed.Grid.ColumnManagerRow columnManagerRow2;
        private Obtaza.McConnect.Retail.UI.Controls.TransactionFilterControl rcTransactionFilterControl1;
        private Obtaza.McConnect.UI.Grids.PurgedTranHistoryGrid purgedTranHistoryGrid1;
        private Xceed.Grid.DataRow dataRowTemplate2;
        private Xceed.Grid.GroupByRow groupByRow3;
        private Xceed.Grid.ColumnManagerRow columnManagerRow3;
    }
}
