/*
 * Shows posted retail sales summaries, posted franchise supplier invoices and the purge history on
 * three tabs, and lets the user permanently purge the selected records. Toolbar handlers check the
 * selected tab and send the action to the retail methods (first tab) or the franchise methods
 * (second tab). Each single purge opens a data-server transaction, writes a SysPurgedTranHistory
 * row, deletes the data and commits; on any exception it rolls back and rethrows. After a purge,
 * the matching refresh method reloads that tab's grid and the history grid. InitializeForm must
 * run before the form is shown, because it creates the toolbar buttons and subscribes the events.
 * Managers also get a bulk purge of everything older than a configured number of months.
 */
namespace BriteZa.Forms
{
    #region Using Directives
    using Obtaza.McConnect.UI.Grids;
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using DevExpress.XtraTab;
    using Xceed.Grid;
    using Obtaza.McConnect.UI.Forms;
    using Obtaza.McConnect.Retail.BusinessObjects;
    using Obtaza.McConnect.Franchise.BusinessObjects;
    using SageL50Shell.Core;
    using Obtaza.McConnect.Franchise.UI.Forms;
    using Obtaza.McConnect.Retail.UI.Forms;
    using Obtaza.McConnect.BusinessObjects;
    using Obtaza.McConnect.Retail;
    using Obtaza.Windows.Forms;
    using Application = System.Windows.Forms.Application;
    #endregion

    public partial class PurgeTransctionForm : ContentFormBase
    {
        #region Contructors

        public PurgeTransctionForm() : base()
        {
            InitializeComponent();
        }

        #endregion

        #region Private Declarations

        /// <summary>
        /// Kept as fields so the tab-change handler can disable them on the history tab; the
        /// manager-only bulk purge button is not stored, so it stays enabled on every tab.
        /// </summary>
        private ToolStripButton _viewDetailsButton;
        private ToolStripButton _purgeTransactionsButton;
        private ToolStripButton _exportToExcel;

        #endregion

        #region Public Methods

        /// <summary>
        /// Must be called once after construction: it builds the toolbar, initialises the filters
        /// and grids, and subscribes the handlers. The grids stay empty until a filter's
        /// RefreshClick fires.
        /// </summary>
        public void InitializeForm()
        {
            this.Size = Obtaza.McConnect.UI.ComponentManager.GetScreenSize(Obtaza.McConnect.UI.ComponentManager.ScreenSizeEnum.Large);
            this.Text = "Purge Posted Transactions";

            _viewDetailsButton = toolBar.AddButton(
                "View Details",
                Obtaza.McConnect.Resources.FranchiseIcons.Invoice.ToBitmap(),
                toolBar_ViewDetails);

            this.toolBar.AddSeparator();

            _purgeTransactionsButton = this.toolBar.AddButton(
                "Purge Transaction",
                Obtaza.McConnect.Resources.Icons.Symbol_Delete.ToBitmap(),
                toolBar_PurgeTransaction);

            _exportToExcel = this.toolBar.AddButton(
                ToolStripItemAlignment.Right,
                ToolStripItemDisplayStyle.ImageAndText,
                "Export to Excel",
                "",
                Obtaza.McConnect.Resources.Icons.Excel.ToBitmap(),
                toolBar_ExportToExcel);

            // The bulk purge button is added only for a manager login, so toolBar_PurgeOld is
            // reachable only from that session.
            if (Component.IsManagerLogin)
            {
                //Display 'Purge All Transactions' button to managers
                this.toolBar.AddSeparator();

                this.toolBar.AddButton(
                    "Purge old transactions",
                    Obtaza.McConnect.Resources.Icons.Symbol_Exclamation.ToBitmap(),
                    toolBar_PurgeOld);
            }

            //Franchise Transactions
            fcTransactionFilterControl1.InitializeControl();
            fcSupplierInvoiceGrid1.InitializeGrid(false);

            //Retail Transactions
            rcTransactionFilterControl1.InitializeControl();
            rcTransactionSummaryGrid1.InitializeGrid();
            // Double-clicking a retail summary row runs the same handler as the View Details
            // button on the retail tab.
            rcTransactionSummaryGrid1.SubscribeToCellDoubleClickEvent(
                new Obtaza.Windows.Forms.XGrid.XGridControl.CellDoubleClickEventHandler(toolBar_RC_ViewDetails));

            //History results
            purgedTranHistoryGrid1.InitializeGrid();

            //event subscription
            xtraTabControl1.SelectedPageChanged += new TabPageChangedEventHandler(xtraTabControl1_SelectedPageChanged);
            fcTransactionFilterControl1.RefreshClick += fcTransactionFilterControl1_RefreshClick;
            rcTransactionFilterControl1.RefreshClick += rcTransactionFilterControl1_RefreshClick;

            //Filters
            fcTransactionFilterControl1.SetFilters(Obtaza.McConnect.ComponentManager.DefaultDateFrom, Obtaza.McConnect.ComponentManager.DefaultDateTo, true);
            rcTransactionFilterControl1.SetFilters();
        }

        #endregion

        #region Event Subscribed Methods

        /// <summary>
        /// Sends the action to the retail tab (page 1) or the franchise tab (page 2). The inner
        /// handlers catch and report their own errors and reset the cursor themselves, so this
        /// catch mostly sees the unexpected-tab exception.
        /// </summary>
        private void toolBar_ViewDetails(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                if (this.xtraTabControl1.SelectedTabPage == this.xtraTabPage1)
                {
                    toolBar_RC_ViewDetails(sender, e);
                }
                else if (this.xtraTabControl1.SelectedTabPage == this.xtraTabPage2)
                {
                    toolBar_FC_ViewDocument(sender, e);
                }
                else
                {
                    // Reached on the history tab, where the tab-change handler normally disables
                    // this button.
                    throw new Exception("Invalid action on this tab page1");
                }
            }
            catch (Exception err)
            {
                HandleError(err);
                return;
            }
            finally
            {
                CursorDefault();
            }
        }

        /// <summary>
        /// Uses the same tab dispatch as View Details. Each inner delete handler asks for its own
        /// confirmation before it purges anything.
        /// </summary>
        private void toolBar_PurgeTransaction(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                if (this.xtraTabControl1.SelectedTabPage == this.xtraTabPage1)
                {
                    toolBar_RC_DeleteDocument(sender, e);
                }
                else if (this.xtraTabControl1.SelectedTabPage == this.xtraTabPage2)
                {
                    toolBar_FC_DeleteDocument(sender, e);
                }
                else
                {
                    throw new Exception("Invalid action on this tab page1");
                }
            }
            catch (Exception err)
            {
                HandleError(err);
                return;
            }
            finally
            {
                CursorDefault();
            }
        }

        /// <summary>
        /// Unlike the other two handlers, this one has no rejecting branch: any tab other than the
        /// first two exports the history grid. This is why the export button stays enabled on the
        /// history tab.
        /// </summary>
        private void toolBar_ExportToExcel(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                if (xtraTabControl1.SelectedTabPage == xtraTabPage1)
                {
                    rcTransactionSummaryGrid1.ExportToExcel("PurgedRetailTransactions", true);
                }
                else if (xtraTabControl1.SelectedTabPage == xtraTabPage2)
                {
                    fcSupplierInvoiceGrid1.ExportToExcel("PurgedFranchiseTransactions", true);
                }
                else
                {
                    purgedTranHistoryGrid1.ExportToExcel("PurgedTransactionsHistory", true);
                }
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

        private void xtraTabControl1_SelectedPageChanged(object sender, TabPageChangedEventArgs e)
        {
            try
            {
                CursorBusy();

                // The history tab has no transaction to view or purge, so both buttons are
                // disabled there and enabled again on the other tabs.
                _viewDetailsButton.Enabled = (xtraTabControl1.SelectedTabPage != xtraTabPage3);
                _purgeTransactionsButton.Enabled = (xtraTabControl1.SelectedTabPage != xtraTabPage3);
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

        #endregion

        #region History Methods

        /// <summary>
        /// Loads all history rows with no filter. Both refresh methods call this, so the history
        /// tab reflects every purge without a refresh of its own.
        /// </summary>
        private void RefreshHistoryData()
        {
            SysPurgedTranHistorys historys = new SysPurgedTranHistorys();
            historys.Load();
            purgedTranHistoryGrid1.RefreshGrid(historys);
        }

        #endregion

        #region Franchise Methods

        private void fcTransactionFilterControl1_RefreshClick(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                //refresh the fc data grid
                FCRefreshData();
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

        private void toolBar_FC_ViewDocument(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                fcSupplierInvoiceGrid1.ViewDocument();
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

        private void toolBar_FC_DeleteDocument(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                // This guard comes first, before the confirmation text reads DocumentNumber and
                // DocumentDate from the current document.
                if (fcSupplierInvoiceGrid1.CurrentDocument == null)
                {
                    throw new Exception(Obtaza.McConnect.Resources.ErrorMessages.Grid_NoItemSelected("Invoice"));
                }

                PurgeTransactionConfirmForm confirmForm = new PurgeTransactionConfirmForm();
                confirmForm.InitializeForm(string.Format("Supplier Invoice: {0} - {1}",
                    this.fcSupplierInvoiceGrid1.CurrentDocument.DocumentNumber,
                    this.fcSupplierInvoiceGrid1.CurrentDocument.DocumentDate)
                    );
                // On cancel, the return still passes through finally, so the cursor is reset and
                // nothing is purged.
                if (confirmForm.ShowDialog() != DialogResult.OK)
                {
                    return;
                }

                // If the purge throws, the transaction has already been rolled back and the
                // refresh is skipped, so the grid still shows the invoice and the error goes to
                // HandleError.
                FCPurgeTransactions(fcSupplierInvoiceGrid1.CurrentDocument);
                FCRefreshData();
            }
            catch (Exception err)
            {
                HandleError(err);
                return;
            }
            finally
            {
                CursorDefault();
            }
        }

        /// <summary>
        /// Writes the history row and purges the invoice inside one data-server transaction, so the
        /// two are committed together or rolled back together. The exception is rethrown, so
        /// callers decide how to report it: the single delete shows it, and the bulk purge counts
        /// and collects it.
        /// </summary>
        private void FCPurgeTransactions(FCSupplierInvoice invoice)
        {
            try
            {
                Component.DataServer.BeginTransaction();

                //Keep track of this invoice deleton in the History table
                SysPurgedTranHistory history = new SysPurgedTranHistorys().AddNew();
                history.ModuleName = "Franchise";
                history.TransactionDate = invoice.DocumentDate;
                history.TransactionReference = invoice.DocumentNumber;
                history.SecondReference = invoice.FileName;
                history.NetAmount = invoice.TotalNetValue;
                history.TaxAmount = invoice.TotalTaxValue;
                // Franchise invoices have no receipt value, so only net and tax are recorded.
                history.ReceiptAmount = 0;
                history.Update();
                //delte the actual invoice
                FCSupplierInvoices invoices = new FCSupplierInvoices();
                // The purge goes through a new, empty collection by ID, so the collection that
                // FCPurgeOldData is enumerating is not changed by this code.
                invoices.Purge(invoice.SupplierInvoiceID);

                Component.DataServer.Commit();
            }
            catch (System.Exception)
            {
                Component.DataServer.Rollback();
                throw;
            }
        }

        /// <summary>
        /// Reloads the franchise grid from the filter's date range and document number, then the
        /// history grid.
        /// </summary>
        private void FCRefreshData()
        {
            FCSupplierInvoices invoices = new FCSupplierInvoices();
            invoices.LoadPosted(fcTransactionFilterControl1.DateFrom, fcTransactionFilterControl1.DateTo, fcTransactionFilterControl1.DocumentNumber);

            fcSupplierInvoiceGrid1.RefreshGrid(invoices);

            RefreshHistoryData();
        }
        #endregion

        #region Retail Transactions

        private void rcTransactionFilterControl1_RefreshClick(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();
                RCRefreshData();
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

        private void toolBar_RC_ViewDetails(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                // Group and header rows are not data rows, and reading the cells below needs a
                // real data row.
                if (!rcTransactionSummaryGrid1.IsCurrentRowDataRow())
                {
                    throw new Exception(
                        "Please select an item from the list!");
                }

                // The summary row supplies the shop, the day and the posted flag that
                // SageTransactionForm needs to show the details of that day.
                int shopId = Convert.ToInt32(rcTransactionSummaryGrid1.CurrentDataRow.Cells["ShopID"].Value);
                DateTime date = Convert.ToDateTime(rcTransactionSummaryGrid1.CurrentDataRow.Cells["TransactionDate"].Value);
                bool posted = Convert.ToBoolean(rcTransactionSummaryGrid1.CurrentDataRow.Cells["Posted"].Value);

                SageTransactionForm form = new SageTransactionForm();
                form.InitializeForm(shopId, date, posted);
                // The grid is reloaded after the dialog closes, whatever its result.
                form.ShowDialog();

                //refresh the grid
                RCRefreshData();
            }
            catch (Exception err)
            {
                HandleError(err);
                return;
            }
            finally
            {
                CursorDefault();
            }
        }

        private void toolBar_RC_DeleteDocument(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                // Only checks for null here, unlike View Details, which uses IsCurrentRowDataRow.
                if (rcTransactionSummaryGrid1.CurrentDataRow == null)
                {
                    throw new Exception(Obtaza.McConnect.Resources.ErrorMessages.Grid_NoItemSelected("Transaction"));
                }

                DateTime transactionDate = Convert.ToDateTime(rcTransactionSummaryGrid1.CurrentDataRow.Cells["TransactionDate"].Value);
                SysShop shop = null;
                int shopId = Convert.ToInt32(rcTransactionSummaryGrid1.CurrentDataRow.Cells["ShopID"].Value);
                // Only a positive ShopID is looked up. A ShopID of 0 leaves shop null, and then
                // both the confirmation text and the purge treat the row as covering all
                // restaurants.
                if (shopId > 0)
                {
                    shop = SysShops.Fetch(shopId);
                }

                // The text is built in two steps: the shop name, or "All Restaurants" when shop is
                // null, fills the second slot, and the day is always written as dd/MM/yyyy.
                string display = "Transaction Date: {0} for {1}";
                if (shop == null)
                {
                    display = string.Format(display,
                        transactionDate.ToString("dd/MM/yyyy"),
                        "All Restaurants");
                }
                else
                {
                    display = string.Format(display,
                        transactionDate.ToString("dd/MM/yyyy"),
                        string.Format("[{0}] {1}", shop.ShopCode, shop.ShopName));
                }

                PurgeTransactionConfirmForm deleteSaleConfirmForm = new PurgeTransactionConfirmForm();
                deleteSaleConfirmForm.InitializeForm(display);
                if (deleteSaleConfirmForm.ShowDialog() != DialogResult.OK)
                {
                    return;
                }

                // On success the grid and history are reloaded. On failure the rollback has
                // already run and the error is shown instead.
                RCPurgeTransactions(shop, transactionDate);
                RCRefreshData();
            }
            catch (Exception err)
            {
                HandleError(err);
                return;
            }
            finally
            {
                CursorDefault();
            }
        }

        /// <summary>
        /// Purges one day for one shop, or for all shops when shop is null, inside a single
        /// transaction along with its history row. Any failure rolls back both and rethrows to the
        /// caller.
        /// </summary>
        private void RCPurgeTransactions(SysShop shop, DateTime transactionDate)
        {
            try
            {
                Component.DataServer.BeginTransaction();

                //Keep track of this invoice deleton in the History table
                SysPurgedTranHistory history = new SysPurgedTranHistorys().AddNew();
                history.ModuleName = "Retail";
                history.TransactionDate = transactionDate;
                if (shop == null)
                {
                    history.TransactionReference = "All Restaurants";
                }
                else
                {
                    // The shop is recorded as "[code] name", the same form shown in the
                    // confirmation dialog.
                    history.TransactionReference = string.Format("[{0}] {1}", shop.ShopCode, shop.ShopName);
                }
                history.SecondReference = "None";
                // The amounts logged are the posted sales of the shop (every shop when none) and
                // date passed in, so the old-data loop logs each shop and day it purges.
                foreach (System.Data.DataRow row in TransactionManager.GetPostedTransactionSummary(shop == null ? 0 : shop.ShopID, transactionDate, transactionDate).Rows)
                {
                    // Each summary row adds its sales net, sales tax and receipt values to the
                    // single history row, so one history row covers the whole day.
                    history.NetAmount += Convert.ToDouble(row["SalesNetValue"]);
                    history.TaxAmount += Convert.ToDouble(row["SalesTaxValue"]);
                    history.ReceiptAmount += Convert.ToDouble(row["ReceiptValue"]);
                }
                history.Update();


                //delete the actual docs
                int shopId = 0;
                if (shop != null)
                {
                    shopId = shop.ShopID;
                }
                TransactionManager.Purge(shopId, transactionDate, false);

                Component.DataServer.Commit();
            }
            catch (System.Exception)
            {
                Component.DataServer.Rollback();
                throw;
            }
        }

        /// <summary>
        /// Reloads the retail grid from the filter's selected shop and date range, then reloads the
        /// history grid.
        /// </summary>
        private void RCRefreshData()
        {
            this.rcTransactionSummaryGrid1.RefreshGrid(
                TransactionManager.GetPostedTransactionSummary(
                    rcTransactionFilterControl1.SelectedShopID,
                    rcTransactionFilterControl1.DateFrom,
                    rcTransactionFilterControl1.DateTo));

            RefreshHistoryData();
        }

        #endregion

        /// <summary>
        /// The finally block runs even when the user cancels, so both grids and the history are
        /// reloaded in every case. The retail purge runs first; an exception that escapes it skips
        /// the franchise purge and goes to HandleError.
        /// </summary>
        private void toolBar_PurgeOld(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();

                //check confirmation
                int monthCount = Obtaza.McConnect.ComponentManager.ParameterInfo.PurgeTransactionsOlderThanMonths;
                // AddMonths moves back whole calendar months from today at midnight. For example,
                // with 6 months the cutoff is the same day of the month six months earlier,
                // clamped to the last day when that month is shorter.
                DateTime purgeOlderDate = DateTime.Today.AddMonths(-monthCount);

                string display = string.Format("All transaction older than {0} ({1} months) will be purged from the system",
                    purgeOlderDate.ToString("dd/MMM/yyyy"),
                    monthCount);

                string details = "The age of transactions to be purged can be adjusted on the 'Restaurant Settings' screen.";

                PurgeTransactionConfirmForm confirmForm = new PurgeTransactionConfirmForm();
                confirmForm.InitializeForm(display, details);
                if (confirmForm.ShowDialog() != DialogResult.OK)
                {
                    return;
                }

                RCPurgeOldData(purgeOlderDate);
                FCPurgeOldData(purgeOlderDate);
            }
            catch (System.Exception err)
            {
                HandleError(err);
            }
            finally
            {
                this.PurgeAllRefreshData();
                CursorDefault();
            }
        }

        /// <summary>
        /// Walks each shop day by day from its first value in GetMinMaxPostedDates up to, but not
        /// including, the cutoff. Each day is purged in its own transaction, so a failed day does
        /// not undo the days already purged.
        /// </summary>
        private void RCPurgeOldData(DateTime olderThan)
        {
            this.CursorBusy();
            // Lets pending window messages, such as the repaint for the busy cursor, run before
            // the long loop blocks the UI thread.
            Application.DoEvents();

            DateTime purgeDate;
            int deletedDates = 0;
            int deleteErrors = 0;

            System.Text.StringBuilder sbMessages = new System.Text.StringBuilder();
            foreach (SysShop shop in Obtaza.McConnect.ComponentManager.Shops)
            {
                try
                {
                    // The first cell of the first row is taken as the shop's starting date.
                    // Example: a start three days before the cutoff gives three calls, for that
                    // day, the next day and the day after.
                    purgeDate = Convert.ToDateTime(
                        TransactionManager.GetMinMaxPostedDates(shop.ShopID).Rows[0][0]);
                }
                catch (System.Exception)
                {
                    // If the table has no rows or the cell cannot be converted, today is used
                    // instead. With a non-negative month count, today is never before the cutoff,
                    // so the shop is skipped.
                    purgeDate = DateTime.Today;
                }

                while (purgeDate < olderThan)
                {
                    try
                    {
                        this.RCPurgeTransactions(shop, purgeDate);
                        deletedDates++;
                        purgeDate = purgeDate.AddDays(1);
                    }
                    catch (System.Exception err)
                    {
                        deleteErrors++;
                        sbMessages.AppendLine(string.Format("Shop: {0} - Date: {1} - Error: {2}",
                            shop.ShopCode,
                            purgeDate.ToString("dd/MM/yy"),
                            err.Message));
                        // The date moves forward on failure too, so one bad day cannot stop the
                        // loop from ending. The failure is counted and its message kept.
                        purgeDate = purgeDate.AddDays(1);
                    }
                }
            }

            if (deletedDates > 0)
            {
                // deletedDates counts shop-days across all shops, while the shop figure is the
                // total shop count, not the number of shops that had data.
                string successMessage = string.Format("Sales transactions for {0} days ({1} shops) where deleted",
                    deletedDates,
                    Obtaza.McConnect.ComponentManager.Shops.Count);

                if (deleteErrors > 0)
                {
                    successMessage = string.Format("{0}{1}{1}ERRORS: {2} days could not be deleted!",
                        successMessage,
                        Environment.NewLine,
                        deleteErrors);
                }

                MyMessageBox.Show(successMessage);
            }
            else if (deleteErrors == 0)
            {
                sbMessages.AppendLine("No Sales transactions were deleted!");
            }

            if (sbMessages.Length > 0)
            {
                AdvancedErrorMessageForm.HandleHerror(sbMessages.ToString());
            }
        }

        /// <summary>
        /// Purges each posted invoice dated before the cutoff, each in its own transaction. A
        /// failed invoice is counted and logged, and the loop moves on to the next one.
        /// </summary>
        private void FCPurgeOldData(DateTime olderThan)
        {
            this.CursorBusy();
            Application.DoEvents();

            int purgedInvoiceCount = 0;
            int deleteErrors = 0;

            System.Text.StringBuilder sbMessages = new System.Text.StringBuilder();
            FCSupplierInvoices invoices = new FCSupplierInvoices();
            // Loads every posted invoice dated from 1 Jan 1900 to the day before the cutoff. Example: a
            // cutoff of 15 Mar loads invoices up to 14 Mar. Like the grid's refresh, this uses
            // LoadPosted.
            invoices.LoadPosted(new DateTime(1900, 1, 1), olderThan.AddDays(-1), string.Empty);
            foreach (FCSupplierInvoice invoice in invoices)
            {
                try
                {
                    this.FCPurgeTransactions(invoice);
                    purgedInvoiceCount++;
                }
                catch (System.Exception err)
                {
                    deleteErrors++;
                    sbMessages.AppendLine(string.Format("Invoice: {0} - Error: {1}",
                        invoice.DocumentNumber,
                        err.Message));
                }
            }

            if (purgedInvoiceCount > 0)
            {
                // The shop figure is the total shop count, not a count of shops whose invoices
                // were purged.
                string successMessage = string.Format("{0} Purchase Invoices ({1} shops) where deleted",
                    purgedInvoiceCount,
                    Obtaza.McConnect.ComponentManager.Shops.Count);

                if (deleteErrors > 0)
                {
                    successMessage = string.Format("{0}{1}{1}ERRORS: {2} invoices could not be deleted!",
                        successMessage,
                        Environment.NewLine,
                        deleteErrors);
                }

                MyMessageBox.Show(successMessage);
            }
            else if (deleteErrors == 0)
            {
                sbMessages.AppendLine("No Purchase transactions were deleted!");
            }

            if (sbMessages.Length > 0)
            {
                AdvancedErrorMessageForm.HandleHerror(sbMessages.ToString());
            }
        }

        /// <summary>
        /// Reloads the franchise data, then the retail data, and each reload also reloads the
        /// history. If the franchise reload throws, the retail reload is skipped and the error is
        /// shown.
        /// </summary>
        private void PurgeAllRefreshData()
        {
            try
            {
                this.FCRefreshData();
                this.RCRefreshData();
            }
            catch (Exception err)
            {
                this.HandleError(err);
            }
        }
    }
}
