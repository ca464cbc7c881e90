/*
 * Runs a multi-page setup wizard in which each page embeds one editing control over shared
 * component-manager data: shops, retail transaction type links, franchise product categories and
 * tax codes, and three parameter sets. The constructor only builds the controls, and
 * InitializeForm must run next to size the form, prepare controls and title panels, and attach the
 * page events. Each BeforeMoveNext handler validates its page and, if validation throws, sets
 * e.Cancel so the wizard stays put. Leaving the finish page saves everything inside one
 * data-server transaction. Row states are captured first so a failed save can be rolled back and
 * the objects returned to their pre-save states for another try.
 */
using System;
using System.Windows.Forms;
using Obtaza.Data.Core;
using Obtaza.McConnect.Resources;
using Obtaza.McConnect.UI;
using Obtaza.McConnect.UI.Controls;
using Obtaza.Windows.Forms;
using McConnect = Obtaza.McConnect;
using Retail = Obtaza.McConnect.Retail;
using Franchise = Obtaza.McConnect.Franchise;

namespace BriteZa.Forms
{
    /// <summary>
    /// Summary description for SetupWizardForm.
    /// </summary>
    public class SetupWizardForm : SageL50Shell.Core.Forms.FormBase
    {
        /// <summary>
        /// Disposed in Dispose only when non-null; the designer code shown never assigns it, so the
        /// null check is what keeps Dispose from failing.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Hosts all nine pages. The order users move through them comes from each page's NextPage
        /// and PreviousPage set in InitializeComponent, not from the order the pages are added to
        /// Controls.
        /// </summary>
        private Divelements.WizardFramework.Wizard wizard1;
        private Divelements.WizardFramework.IntroductionPage introductionPage1;
        private Divelements.WizardFramework.WizardPage shopSettingsPage;
        private Divelements.WizardFramework.FinishPage finishPage1;
        private Divelements.WizardFramework.WizardPage retailSageSettingsPage;
        private Divelements.WizardFramework.WizardPage franchiseSageSettingsPage;
        private Divelements.WizardFramework.WizardPage franchiseDefaultLocationsPage;
        private ManageShopControl manageShopControl1;
        private Obtaza.McConnect.Retail.UI.Controls.ManageTransactionTypeLinkControl manageTransactionTypeLinkControl1;
        private Obtaza.McConnect.Franchise.UI.Controls.ManageProductCategoryControl manageProductMappingControl1;
        private Divelements.WizardFramework.WizardPage retailDefaultLocationsPage;
        /// <summary>
        /// Retail-side parameter control, shown on the retail default locations page; it shares its
        /// simple type name with the franchise control below, so only the namespace tells them
        /// apart.
        /// </summary>
        private Obtaza.McConnect.Retail.UI.Controls.ManageParameterControl manageParameterControl1;
        /// <summary>
        /// Franchise-side parameter control, shown on the franchise default locations page.
        /// </summary>
        private Obtaza.McConnect.Franchise.UI.Controls.ManageParameterControl manageParameterControl2;
        private DevExpress.XtraEditors.PanelControl panelControl1;
        private DevExpress.XtraEditors.PanelControl panelControl2;
        private DevExpress.XtraEditors.PanelControl panelControl3;
        private DevExpress.XtraEditors.PanelControl panelControl4;
        private DevExpress.XtraEditors.PanelControl panelControl5;
        private DevExpress.XtraEditors.PanelControl panelControl6;
        private DevExpress.XtraEditors.PanelControl panelControl7;
        private DevExpress.XtraEditors.PanelControl panelControl8;
        private DevExpress.XtraEditors.PanelControl panelControl9;
        private DevExpress.XtraEditors.PanelControl panelControl10;
        private WizardPageTitlePanel spWizardTitelPanel;
        private WizardPageTitlePanel rcSageWizardTitelPanel;
        private WizardPageTitlePanel rcPathsWizardTitelPanel;
        private WizardPageTitlePanel fcSageWizardTitelPanel;
        private WizardPageTitlePanel fcPathsWizardTitelPanel;
        private WizardPageTitlePanel wizardWelcomePageTitlePanel;
        private WizardPageTitlePanel wizardCompletePageTitlePanel;
        private Divelements.WizardFramework.WizardPage franchiseSageTaxSettingsPage;
        private Obtaza.McConnect.Franchise.UI.Controls.ManageTaxMappingControl manageTaxMappingControl1;
        private DevExpress.XtraEditors.PanelControl panelControl11;
        private WizardPageTitlePanel fcSageTaxWizardTitelPanel;
        private Divelements.WizardFramework.WizardPage retailAutoImportSettingsPage;
        private DevExpress.XtraEditors.PanelControl panelControl12;
        private Obtaza.McConnect.UI.Controls.WizardPageTitlePanel rcAutoImportWizardTitelPanel;
        private DevExpress.XtraEditors.PanelControl panelControl13;
        private Obtaza.McConnect.Retail.UI.Controls.ManageAutoImportControl manageAutoImportControl1;
        /// <summary>
        /// Holds one restore action per captured object. CaptureRowStates fills it and
        /// ResetRowStates replays it, and it is cleared at every capture, so it only ever reflects
        /// the latest Finish attempt.
        /// </summary>
        private System.Collections.Generic.List<MethodInvoker> savedRowStates = new System.Collections.Generic.List<MethodInvoker>();

        #region Private Properties

        /// <summary>
        /// Read only when the form is closing. It checks six sources in turn, two retail, three
        /// franchise and the shops, and returns true at the first one that reports unsaved edits.
        /// </summary>
        private bool IsDirty
        {
            get
            {
                if (Retail.ComponentManager.ParameterInfo.IsDirty) return true;
                if (Retail.ComponentManager.RCTransactionTypeLinks.IsDirty) return true;

                if (Franchise.ComponentManager.ParameterInfo.IsDirty) return true;
                if (Franchise.ComponentManager.FCProductCategorys.IsDirty) return true;
                if (Franchise.ComponentManager.FCTaxCodes.IsDirty) return true;

                if (McConnect.ComponentManager.Shops.IsDirty) return true;

                return false;
            }
        }

        #endregion

        #region Constructor

        /// <summary>
        /// Builds the controls only. Until InitializeForm is called, no page validation, saving or
        /// close confirmation is attached.
        /// </summary>
        public SetupWizardForm()
        {
            InitializeComponent();
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Call once, after construction and before the form is shown. A second call would
        /// subscribe every page handler again, so each validation and the whole save would run
        /// twice per click.
        /// </summary>
        public void InitializeForm()
        {
            // Initialize UI
            this.Size = ComponentManager.GetScreenSize(ComponentManager.ScreenSizeEnum.AverageSized, 1100, 700);
            // Replaces the placeholder caption set by the designer code.
            this.Text = "Application Setup Wizard";

            // Every embedded control is initialized with the same false flag before any defaults
            // are loaded below.
            manageShopControl1.InitializeControl(false);
            manageTransactionTypeLinkControl1.InitializeControl(false);
            manageAutoImportControl1.InititalizeControl(false);
            manageParameterControl1.InititalizeControl(false);
            manageProductMappingControl1.InitializeControl(false);
            manageTaxMappingControl1.InitializeControl(false);
            manageParameterControl2.InititalizeControl(false);

            // Each page's title panel gets an icon, a heading and a description from
            // WizardMessages; the introduction and finish pages use the same kind of panel as the
            // settings pages.
            wizardWelcomePageTitlePanel.InitializeControl(Icons.ObderixLogo.ToBitmap(), "Obderix BriteZa Set-up Wizard", WizardMessages.WelcomePage());
            spWizardTitelPanel.InitializeControl(Icons.Settings.ToBitmap(), "Restaurants Settings", WizardMessages.ShopSettingsDescription());
            rcSageWizardTitelPanel.InitializeControl(Icons.Sage.ToBitmap(), "Retail Sage Settings", WizardMessages.RetailSageSettingsDescription());
            rcAutoImportWizardTitelPanel.InitializeControl(Icons.File_AutoImport.ToBitmap(), "Retail Automated Import Settings", WizardMessages.RetailAutoImportSettingsDescription());
            rcPathsWizardTitelPanel.InitializeControl(Icons.Folder.ToBitmap(), "Retail Default Locations", WizardMessages.RetailPathsSettingsDescription());
            fcSageWizardTitelPanel.InitializeControl(Icons.Sage.ToBitmap(), "Franchise Sage Settings", WizardMessages.FranchiseSageSettingsDescription());
            fcSageTaxWizardTitelPanel.InitializeControl(Icons.Sage.ToBitmap(), "Franchise Sage Tax Settings", WizardMessages.FranchiseSageTaxSettingsDescription());
            fcPathsWizardTitelPanel.InitializeControl(Icons.Folder.ToBitmap(), "Franchise Default Locations", WizardMessages.FranchisePathsSettingsDescription());
            wizardCompletePageTitlePanel.InitializeControl(Icons.Thumbs_Up.ToBitmap(), "Completing Obderix BriteZa Set-up Wizard", WizardMessages.FinishPage());

            // Only the transaction type link, product category and tax mapping controls load
            // defaults, and only after all seven controls have been initialized.
            manageTransactionTypeLinkControl1.LoadDefaults();
            manageProductMappingControl1.LoadDefaults();
            manageTaxMappingControl1.LoadDefaults();

            // page events 
            shopSettingsPage.AfterDisplay += new System.EventHandler(shopSettingsPage_AfterDisplay);
            shopSettingsPage.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(shopSettingsPage_BeforeMoveNext);
            retailSageSettingsPage.AfterDisplay += new System.EventHandler(retailSageSettingsPage_AfterDisplay);
            retailSageSettingsPage.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(retailSageSettingsPage_BeforeMoveNext);
            retailAutoImportSettingsPage.AfterDisplay +=new EventHandler(retailAutoImportSettingsPage_AfterDisplay);
            // This page resizes its control in BeforeDisplay, while the shop and mapping pages
            // resize after display.
            retailAutoImportSettingsPage.BeforeDisplay += new EventHandler(retailAutoImportSettingsPage_BeforeDisplay);
            // The two default locations pages have no display handler attached here; they only
            // validate when the user leaves them.
            retailDefaultLocationsPage.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(retailDefaultLocationsPage_BeforeMoveNext);
            franchiseSageSettingsPage.AfterDisplay += new EventHandler(franchiseSageSettingsPage_AfterDisplay);
            franchiseSageSettingsPage.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(franchiseSageSettingsPage_BeforeMoveNext);
            franchiseSageTaxSettingsPage.AfterDisplay += new System.EventHandler(franchiseSageTaxSettingsPage_AfterDisplay);
            franchiseSageTaxSettingsPage.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(franchiseSageTaxSettingsPage_BeforeMoveNext);
            franchiseDefaultLocationsPage.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(franchiseDefaultLocationsPage_BeforeMoveNext);
            // All saving happens in this one handler; no other page writes data.
            finishPage1.BeforeMoveNext += new Divelements.WizardFramework.WizardPageEventHandler(finishPage1_BeforeMoveNext);
            // Close confirmation is attached here rather than in the designer code, so it too
            // depends on InitializeForm having run.
            this.FormClosing += new FormClosingEventHandler(SetupWizardForm_FormClosing);
        }

        /// <summary>
        /// Asks only when IsDirty is true. Declining sets e.Cancel and the form stays open. If the
        /// dirty checks themselves throw, the error goes to HandleError, e.Cancel stays false and
        /// the close goes ahead.
        /// </summary>
        private void SetupWizardForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                if (IsDirty)
                {
                    if (!MyMessageBox.ConfirmCancel())
                        e.Cancel = true;
                }
            }
            catch (Exception error)
            {
                base.HandleError(error);
            }
        }

        #endregion
 
        #region PAGE: Shop Settings

        private void shopSettingsPage_AfterDisplay(object sender, EventArgs e)
        {
            // Runs each time the page is shown, not once at startup.
            manageShopControl1.ResizeControl();
        }

        /// <summary>
        /// Wizard_Validate signals bad input by throwing. The catch turns that into e.Cancel,
        /// keeping the wizard on this page, and finally restores the cursor on both paths. The
        /// other BeforeMoveNext handlers follow the same pattern.
        /// </summary>
        private void shopSettingsPage_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                manageShopControl1.Wizard_Validate();
            }
            catch (Exception error)
            {
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        #endregion

        #region PAGE: Retail - Sage Settings

        private void retailSageSettingsPage_AfterDisplay(object sender, EventArgs e)
        {
            manageTransactionTypeLinkControl1.ResizeControl();
        }

        private void retailSageSettingsPage_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                // Transaction type links must pass here before the automated import page can be
                // reached.
                manageTransactionTypeLinkControl1.Wizard_Validate();
            }
            catch (Exception error)
            {
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        #endregion

        #region PAGE: Retail - Automated Import

        private void retailAutoImportSettingsPage_BeforeDisplay(object sender, EventArgs e)
        {
            // Resizing before display means the control is laid out by the time the page appears.
            manageAutoImportControl1.ResizeControl();
        }

        private void retailAutoImportSettingsPage_AfterDisplay(object sender, EventArgs e)
        {
            try
            {
                CursorBusy();
            }
            catch (Exception error)
            {
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }
        #endregion

        #region PAGE: Retail - Default Locations

        private void retailDefaultLocationsPage_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                // Validation goes straight to the shared retail ParameterInfo rather than through
                // the page's control; a throw here keeps the user on the locations page.
                Retail.ComponentManager.ParameterInfo.ValidatePaths();
            }
            catch (Exception error)
            {
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        #endregion

        #region PAGE: Franchise - Sage Settings

        private void franchiseSageSettingsPage_AfterDisplay(object sender, EventArgs e)
        {
            manageProductMappingControl1.ResizeControl();
        }

        private void franchiseSageSettingsPage_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                // Product category mappings must pass before the tax page can be reached.
                manageProductMappingControl1.Wizard_Validate();
            }
            catch (Exception error)
            {
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        #endregion

        #region PAGE: Franchise - Sage Tax Settings

        private void franchiseSageTaxSettingsPage_AfterDisplay(object sender, EventArgs e)
        {
            manageTaxMappingControl1.ResizeControl();
        }

        private void franchiseSageTaxSettingsPage_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                // Tax mappings must pass before the franchise locations page can be reached.
                manageTaxMappingControl1.Wizard_Validate();
            }
            catch (Exception error)
            {
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        #endregion

        #region PAGE: Franchise - Default Locations

        private void franchiseDefaultLocationsPage_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                // Same check as on the retail locations page, run against the franchise
                // ParameterInfo; it is the last check before the finish page.
                Franchise.ComponentManager.ParameterInfo.ValidatePaths();
            }
            catch (Exception error)
            {
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        #endregion

        #region PAGE: Finish

        /// <summary>
        /// Every one of the seven saves is attempted even if an earlier one fails. Parameter saves
        /// report failure by throwing and are caught one by one. Collection saves report it by
        /// returning false and also show their grid's error column. All failure text is collected,
        /// and any text at all becomes a single exception that leads to rollback.
        /// </summary>
        private void finishPage1_BeforeMoveNext(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                CursorBusy();
                // Non-empty content is the only failure signal checked before commit. For example,
                // if shops and tax codes both fail, it holds two lines, and the thrown message is
                // the intro line, a blank line, those two lines, a blank line, then the advice to
                // go back.
                System.Text.StringBuilder saveInfo = new System.Text.StringBuilder();
                // Must run before BeginTransaction and before any Update or UpdateAll call changes
                // the row states it records.
                CaptureRowStates();
                SageL50Shell.Core.Component.DataServer.BeginTransaction();

                // General Parameters
                try { McConnect.ComponentManager.ParameterInfo.Update(); }
                catch (Exception error)
                {
                    // A parameter failure adds a heading line and then the exception message
                    // indented by three spaces.
                    saveInfo.AppendLine("General Parameter Details");
                    saveInfo.AppendLine(string.Format("   {0}", error.Message));
                }

                // Shops
                if (!McConnect.ComponentManager.Shops.UpdateAll())
                {
                    // The error column is shown on the grid whose collection failed, so the bad
                    // rows are visible when the user goes back to that page.
                    manageShopControl1.ShowErrorColumn();
                    saveInfo.AppendLine("Problems saving Restaurant Details!");
                }

                // Retail Parameters
                try { Retail.ComponentManager.ParameterInfo.Update(); }
                catch (Exception error)
                {
                    saveInfo.AppendLine("Retail Parameter Details");
                    saveInfo.AppendLine(string.Format("   {0}", error.Message));
                }

                // Transaction Type Links
                if (!Retail.ComponentManager.RCTransactionTypeLinks.UpdateAll())
                {
                    manageTransactionTypeLinkControl1.ShowErrorColumn();
                    saveInfo.AppendLine("Problems saving Retail Transaction Type Links Details");
                }

                // Franchise Parameters
                try { Franchise.ComponentManager.ParameterInfo.Update(); }
                catch (Exception error)
                {
                    saveInfo.AppendLine("Problems saving Franchise Parameter Details");
                    saveInfo.AppendLine(string.Format("   {0}", error.Message));
                }

                // Product Mapping
                if (!Franchise.ComponentManager.FCProductCategorys.UpdateAll())
                {
                    manageProductMappingControl1.ShowErrorColumn();
                    saveInfo.AppendLine("Problems saving Franchise Product Mapping Details");
                }

                // Tax Code Mapping
                if (!Franchise.ComponentManager.FCTaxCodes.UpdateAll())
                {
                    manageTaxMappingControl1.ShowErrorColumn();
                    saveInfo.AppendLine("Problems saving Franchise Tax Code Mapping Details");
                }

                // Check
                if (saveInfo.Length > 0)
                    throw new Exception(string.Format("Information could not be saved, see details below:{0}{0}{1}{0}{0}Please, go back and review entered details to adjust the problem", Environment.NewLine, saveInfo.ToString()));

                // Reached only when saveInfo is empty, meaning all seven saves succeeded.
                SageL50Shell.Core.Component.DataServer.Commit();

                MyMessageBox.Show("The application has been successfully set-up.");
            }
            catch (Exception error)
            {
                // Rollback comes before ResetRowStates so the in-memory state is returned to what it
                // was before this save, matching the rolled-back database.
                SageL50Shell.Core.Component.DataServer.Rollback();
                ResetRowStates();
                // Cancelling keeps the wizard on the finish page so the user can go back, correct
                // the data and press Finish again.
                e.Cancel = true;
                base.HandleError(error);
            }
            finally
            {
                CursorDefault();
            }
        }

        /// <summary>
        /// Records the row state of every shop, link, product category, tax code and parameter set
        /// before a save, so a rollback can return them to exactly that state.
        /// </summary>
        private void CaptureRowStates()
        {
            // Clearing first stops actions left from an earlier failed attempt from being
            // replayed.
            savedRowStates.Clear();
            // The state local is declared inside the loop body, so each delegate keeps the value
            // read for its own object.
            foreach (McConnect.BusinessObjects.SysShop SysShop in McConnect.ComponentManager.Shops)
            {
                System.Data.DataRowState state = SysShop.RowState;
                savedRowStates.Add(delegate { SysShop.RowState = state; });
            }

            foreach (Retail.BusinessObjects.RCTransactionTypeLink RCTransactionTypeLink in Retail.ComponentManager.RCTransactionTypeLinks)
            {
                System.Data.DataRowState state = RCTransactionTypeLink.RowState;
                savedRowStates.Add(delegate { RCTransactionTypeLink.RowState = state; });
            }

            foreach (Franchise.BusinessObjects.FCProductCategory FCProductCategory in Franchise.ComponentManager.FCProductCategorys)
            {
                System.Data.DataRowState state = FCProductCategory.RowState;
                savedRowStates.Add(delegate { FCProductCategory.RowState = state; });
            }

            foreach (Franchise.BusinessObjects.FCTaxCode FCTaxCode in Franchise.ComponentManager.FCTaxCodes)
            {
                System.Data.DataRowState state = FCTaxCode.RowState;
                savedRowStates.Add(delegate { FCTaxCode.RowState = state; });
            }

            // Each of the three parameter sets is a single object, so it gets one restore action,
            // added after all the collection entries.
            System.Data.DataRowState generalState = McConnect.ComponentManager.ParameterInfo.RowState;
            savedRowStates.Add(delegate { McConnect.ComponentManager.ParameterInfo.RowState = generalState; });
            System.Data.DataRowState retailState = Retail.ComponentManager.ParameterInfo.RowState;
            savedRowStates.Add(delegate { Retail.ComponentManager.ParameterInfo.RowState = retailState; });
            System.Data.DataRowState franchiseState = Franchise.ComponentManager.ParameterInfo.RowState;
            savedRowStates.Add(delegate { Franchise.ComponentManager.ParameterInfo.RowState = franchiseState; });
        }

        /// <summary>
        /// After a rollback the database is back to its state before the save, but the in-memory
        /// objects may still carry the row states the failed save left on them. Restoring the
        /// states recorded before the save means the next press of Finish repeats exactly the
        /// same inserts, updates and deletes.
        /// </summary>
        private void ResetRowStates()
        {
            // Replays in capture order. If nothing has been captured yet the list is empty and
            // this does nothing.
            foreach (MethodInvoker restore in savedRowStates)
                restore();
        }

        #endregion       
#region PAGE:

        private void franchiseSageSettingsPage_BeforeDisplay(object sender, EventArgs e)
        {

        }

        #endregion
        #region PAGE::Franchise - Default Locations

        private void franchiseDefaultLocationsPage_BeforeDisplay(object sender, EventArgs e)
        {

        }

        #endregion

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // The container is disposed only on explicit disposal, while base.Dispose runs in both
            // cases.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.wizard1 = new Divelements.WizardFramework.Wizard();
            this.introductionPage1 = new Divelements.WizardFramework.IntroductionPage();
            this.wizardWelcomePageTitlePanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.shopSettingsPage = new Divelements.WizardFramework.WizardPage();
            this.panelControl6 = new DevExpress.XtraEditors.PanelControl();
            this.manageShopControl1 = new Obtaza.McConnect.UI.Controls.ManageShopControl();
            this.panelControl1 = new DevExpress.XtraEditors.PanelControl();
            this.spWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.retailSageSettingsPage = new Divelements.WizardFramework.WizardPage();
            this.panelControl7 = new DevExpress.XtraEditors.PanelControl();
            this.manageTransactionTypeLinkControl1 = new Obtaza.McConnect.Retail.UI.Controls.ManageTransactionTypeLinkControl();
            this.panelControl2 = new DevExpress.XtraEditors.PanelControl();
            this.rcSageWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.retailAutoImportSettingsPage = new Divelements.WizardFramework.WizardPage();
            this.panelControl13 = new DevExpress.XtraEditors.PanelControl();
            this.manageAutoImportControl1 = new Obtaza.McConnect.Retail.UI.Controls.ManageAutoImportControl();
            this.panelControl12 = new DevExpress.XtraEditors.PanelControl();
            this.rcAutoImportWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.retailDefaultLocationsPage = new Divelements.WizardFramework.WizardPage();
            this.panelControl8 = new DevExpress.XtraEditors.PanelControl();
            this.manageParameterControl1 = new Obtaza.McConnect.Retail.UI.Controls.ManageParameterControl();
            this.panelControl3 = new DevExpress.XtraEditors.PanelControl();
            this.rcPathsWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.franchiseSageSettingsPage = new Divelements.WizardFramework.WizardPage();
            this.panelControl9 = new DevExpress.XtraEditors.PanelControl();
            this.manageProductMappingControl1 = new Obtaza.McConnect.Franchise.UI.Controls.ManageProductCategoryControl();
            this.panelControl4 = new DevExpress.XtraEditors.PanelControl();
            this.fcSageWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.franchiseSageTaxSettingsPage = new Divelements.WizardFramework.WizardPage();
            this.manageTaxMappingControl1 = new Obtaza.McConnect.Franchise.UI.Controls.ManageTaxMappingControl();
            this.panelControl11 = new DevExpress.XtraEditors.PanelControl();
            this.fcSageTaxWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.franchiseDefaultLocationsPage = new Divelements.WizardFramework.WizardPage();
            this.panelControl10 = new DevExpress.XtraEditors.PanelControl();
            this.manageParameterControl2 = new Obtaza.McConnect.Franchise.UI.Controls.ManageParameterControl();
            this.panelControl5 = new DevExpress.XtraEditors.PanelControl();
            this.fcPathsWizardTitelPanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.finishPage1 = new Divelements.WizardFramework.FinishPage();
            this.wizardCompletePageTitlePanel = new Obtaza.McConnect.UI.Controls.WizardPageTitlePanel();
            this.wizard1.SuspendLayout();
            this.introductionPage1.SuspendLayout();
            this.shopSettingsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl6)).BeginInit();
            this.panelControl6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl1)).BeginInit();
            this.panelControl1.SuspendLayout();
            this.retailSageSettingsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl7)).BeginInit();
            this.panelControl7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl2)).BeginInit();
            this.panelControl2.SuspendLayout();
            this.retailAutoImportSettingsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl13)).BeginInit();
            this.panelControl13.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl12)).BeginInit();
            this.panelControl12.SuspendLayout();
            this.retailDefaultLocationsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl8)).BeginInit();
            this.panelControl8.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl3)).BeginInit();
            this.panelControl3.SuspendLayout();
            this.franchiseSageSettingsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl9)).BeginInit();
            this.panelControl9.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl4)).BeginInit();
            this.panelControl4.SuspendLayout();
            this.franchiseSageTaxSettingsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl11)).BeginInit();
            this.panelControl11.SuspendLayout();
            this.franchiseDefaultLocationsPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl10)).BeginInit();
            this.panelControl10.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelControl5)).BeginInit();
            this.panelControl5.SuspendLayout();
            this.finishPage1.SuspendLayout();
            this.SuspendLayout();
            // 
            // wizard1
            // 
            this.wizard1.Controls.Add(this.introductionPage1);
            this.wizard1.Controls.Add(this.shopSettingsPage);
            this.wizard1.Controls.Add(this.finishPage1);
            this.wizard1.Controls.Add(this.franchiseDefaultLocationsPage);
            this.wizard1.Controls.Add(this.franchiseSageSettingsPage);
            this.wizard1.Controls.Add(this.retailSageSettingsPage);
            this.wizard1.Controls.Add(this.retailDefaultLocationsPage);
            this.wizard1.Controls.Add(this.franchiseSageTaxSettingsPage);
            this.wizard1.Controls.Add(this.retailAutoImportSettingsPage);
            this.wizard1.Location = new System.Drawing.Point(0, 0);
            this.wizard1.Name = "wizard1";
            this.wizard1.OwnerForm = this;
            this.wizard1.Size = new System.Drawing.Size(884, 662);
            this.wizard1.TabIndex = 0;
            // 
            // introductionPage1
            // 
            this.introductionPage1.BackColor = System.Drawing.Color.White;
            this.introductionPage1.Controls.Add(this.wizardWelcomePageTitlePanel);
            this.introductionPage1.IntroductionText = "";
            this.introductionPage1.Location = new System.Drawing.Point(38, 92);
            this.introductionPage1.Name = "introductionPage1";
            ((Divelements.WizardFramework.WizardPageBase)(this.introductionPage1)).NextPage = this.shopSettingsPage;
            this.introductionPage1.Size = new System.Drawing.Size(824, 500);
            this.introductionPage1.TabIndex = 1004;
            this.introductionPage1.Text = "Welcome to the Obderix BriteZa Set-Up Wizard";
            // 
            // wizardWelcomePageTitlePanel
            // 
            this.wizardWelcomePageTitlePanel.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.wizardWelcomePageTitlePanel.BackColor = System.Drawing.Color.Transparent;
            this.wizardWelcomePageTitlePanel.Location = new System.Drawing.Point(6, 6);
            this.wizardWelcomePageTitlePanel.Name = "wizardWelcomePageTitlePanel";
            this.wizardWelcomePageTitlePanel.Size = new System.Drawing.Size(807, 99);
            this.wizardWelcomePageTitlePanel.TabIndex = 0;
            // 
            // shopSettingsPage
            // 
            this.shopSettingsPage.BackColor = System.Drawing.Color.White;
            this.shopSettingsPage.Controls.Add(this.panelControl6);
            this.shopSettingsPage.Controls.Add(this.panelControl1);
            this.shopSettingsPage.Description = "";
            this.shopSettingsPage.Location = new System.Drawing.Point(38, 92);
            this.shopSettingsPage.Name = "shopSettingsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.shopSettingsPage)).NextPage = this.retailSageSettingsPage;
            ((Divelements.WizardFramework.WizardPageBase)(this.shopSettingsPage)).PreviousPage = this.introductionPage1;
            this.shopSettingsPage.Size = new System.Drawing.Size(824, 500);
            this.shopSettingsPage.TabIndex = 1005;
            this.shopSettingsPage.Text = "Restaurants Settings";
            // 
            // panelControl6
            // 
            this.panelControl6.Controls.Add(this.manageShopControl1);
            this.panelControl6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelControl6.Location = new System.Drawing.Point(0, 100);
            this.panelControl6.Name = "panelControl6";
            this.panelControl6.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl6.Size = new System.Drawing.Size(824, 400);
            this.panelControl6.TabIndex = 2;
            // 
            // manageShopControl1
            // 
            this.manageShopControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageShopControl1.Location = new System.Drawing.Point(5, 5);
            this.manageShopControl1.Name = "manageShopControl1";
            this.manageShopControl1.Size = new System.Drawing.Size(814, 390);
            this.manageShopControl1.TabIndex = 0;
            // 
            // panelControl1
            // 
            this.panelControl1.Controls.Add(this.spWizardTitelPanel);
            this.panelControl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl1.Location = new System.Drawing.Point(0, 0);
            this.panelControl1.Name = "panelControl1";
            this.panelControl1.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl1.Size = new System.Drawing.Size(824, 100);
            this.panelControl1.TabIndex = 1;
            // 
            // spWizardTitelPanel
            // 
            this.spWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.spWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.spWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.spWizardTitelPanel.Name = "spWizardTitelPanel";
            this.spWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.spWizardTitelPanel.TabIndex = 0;
            // 
            // retailSageSettingsPage
            // 
            this.retailSageSettingsPage.BackColor = System.Drawing.Color.White;
            this.retailSageSettingsPage.Controls.Add(this.panelControl7);
            this.retailSageSettingsPage.Controls.Add(this.panelControl2);
            this.retailSageSettingsPage.Description = "";
            this.retailSageSettingsPage.Location = new System.Drawing.Point(38, 92);
            this.retailSageSettingsPage.Name = "retailSageSettingsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.retailSageSettingsPage)).NextPage = this.retailAutoImportSettingsPage;
            ((Divelements.WizardFramework.WizardPageBase)(this.retailSageSettingsPage)).PreviousPage = this.shopSettingsPage;
            this.retailSageSettingsPage.Size = new System.Drawing.Size(824, 500);
            this.retailSageSettingsPage.TabIndex = 1009;
            this.retailSageSettingsPage.Text = "Retail Sage Settings";
            // 
            // panelControl7
            // 
            this.panelControl7.Controls.Add(this.manageTransactionTypeLinkControl1);
            this.panelControl7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelControl7.Location = new System.Drawing.Point(0, 100);
            this.panelControl7.Name = "panelControl7";
            this.panelControl7.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl7.Size = new System.Drawing.Size(824, 400);
            this.panelControl7.TabIndex = 3;
            // 
            // manageTransactionTypeLinkControl1
            // 
            this.manageTransactionTypeLinkControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageTransactionTypeLinkControl1.Location = new System.Drawing.Point(5, 5);
            this.manageTransactionTypeLinkControl1.Name = "manageTransactionTypeLinkControl1";
            this.manageTransactionTypeLinkControl1.Size = new System.Drawing.Size(814, 390);
            this.manageTransactionTypeLinkControl1.TabIndex = 0;
            // 
            // panelControl2
            // 
            this.panelControl2.Controls.Add(this.rcSageWizardTitelPanel);
            this.panelControl2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl2.Location = new System.Drawing.Point(0, 0);
            this.panelControl2.Name = "panelControl2";
            this.panelControl2.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl2.Size = new System.Drawing.Size(824, 100);
            this.panelControl2.TabIndex = 2;
            // 
            // rcSageWizardTitelPanel
            // 
            this.rcSageWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.rcSageWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rcSageWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.rcSageWizardTitelPanel.Name = "rcSageWizardTitelPanel";
            this.rcSageWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.rcSageWizardTitelPanel.TabIndex = 1;
            // 
            // retailAutoImportSettingsPage
            // 
            this.retailAutoImportSettingsPage.BackColor = System.Drawing.Color.White;
            this.retailAutoImportSettingsPage.Controls.Add(this.panelControl13);
            this.retailAutoImportSettingsPage.Controls.Add(this.panelControl12);
            this.retailAutoImportSettingsPage.Description = "This should be a piece of descriptive text about this page.";
            this.retailAutoImportSettingsPage.Location = new System.Drawing.Point(38, 92);
            this.retailAutoImportSettingsPage.Name = "retailAutoImportSettingsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.retailAutoImportSettingsPage)).NextPage = this.retailDefaultLocationsPage;
            ((Divelements.WizardFramework.WizardPageBase)(this.retailAutoImportSettingsPage)).PreviousPage = this.retailSageSettingsPage;
            this.retailAutoImportSettingsPage.Size = new System.Drawing.Size(824, 500);
            this.retailAutoImportSettingsPage.TabIndex = 1012;
            this.retailAutoImportSettingsPage.Text = "Retail Automated Import Settings";
            // 
            // panelControl13
            // 
            this.panelControl13.Controls.Add(this.manageAutoImportControl1);
            this.panelControl13.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelControl13.Location = new System.Drawing.Point(0, 100);
            this.panelControl13.Name = "panelControl13";
            this.panelControl13.Size = new System.Drawing.Size(824, 400);
            this.panelControl13.TabIndex = 4;
            // 
            // manageAutoImportControl1
            // 
            this.manageAutoImportControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageAutoImportControl1.Location = new System.Drawing.Point(2, 2);
            this.manageAutoImportControl1.Name = "manageAutoImportControl1";
            this.manageAutoImportControl1.Size = new System.Drawing.Size(820, 396);
            this.manageAutoImportControl1.TabIndex = 0;
            // 
            // panelControl12
            // 
            this.panelControl12.Controls.Add(this.rcAutoImportWizardTitelPanel);
            this.panelControl12.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl12.Location = new System.Drawing.Point(0, 0);
            this.panelControl12.Name = "panelControl12";
            this.panelControl12.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl12.Size = new System.Drawing.Size(824, 100);
            this.panelControl12.TabIndex = 3;
            // 
            // rcAutoImportWizardTitelPanel
            // 
            this.rcAutoImportWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.rcAutoImportWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rcAutoImportWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.rcAutoImportWizardTitelPanel.Name = "rcAutoImportWizardTitelPanel";
            this.rcAutoImportWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.rcAutoImportWizardTitelPanel.TabIndex = 1;
            // 
            // retailDefaultLocationsPage
            // 
            this.retailDefaultLocationsPage.BackColor = System.Drawing.Color.White;
            this.retailDefaultLocationsPage.Controls.Add(this.panelControl8);
            this.retailDefaultLocationsPage.Controls.Add(this.panelControl3);
            this.retailDefaultLocationsPage.Description = "";
            this.retailDefaultLocationsPage.Location = new System.Drawing.Point(38, 92);
            this.retailDefaultLocationsPage.Name = "retailDefaultLocationsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.retailDefaultLocationsPage)).NextPage = this.franchiseSageSettingsPage;
            ((Divelements.WizardFramework.WizardPageBase)(this.retailDefaultLocationsPage)).PreviousPage = this.retailAutoImportSettingsPage;
            this.retailDefaultLocationsPage.Size = new System.Drawing.Size(824, 500);
            this.retailDefaultLocationsPage.TabIndex = 1010;
            this.retailDefaultLocationsPage.Text = "Retail Default Locations";
            // 
            // panelControl8
            // 
            this.panelControl8.Controls.Add(this.manageParameterControl1);
            this.panelControl8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelControl8.Location = new System.Drawing.Point(0, 100);
            this.panelControl8.Name = "panelControl8";
            this.panelControl8.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl8.Size = new System.Drawing.Size(824, 400);
            this.panelControl8.TabIndex = 3;
            // 
            // manageParameterControl1
            // 
            this.manageParameterControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageParameterControl1.Location = new System.Drawing.Point(5, 5);
            this.manageParameterControl1.Name = "manageParameterControl1";
            this.manageParameterControl1.Size = new System.Drawing.Size(814, 390);
            this.manageParameterControl1.TabIndex = 0;
            // 
            // panelControl3
            // 
            this.panelControl3.Controls.Add(this.rcPathsWizardTitelPanel);
            this.panelControl3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl3.Location = new System.Drawing.Point(0, 0);
            this.panelControl3.Name = "panelControl3";
            this.panelControl3.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl3.Size = new System.Drawing.Size(824, 100);
            this.panelControl3.TabIndex = 2;
            // 
            // rcPathsWizardTitelPanel
            // 
            this.rcPathsWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.rcPathsWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rcPathsWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.rcPathsWizardTitelPanel.Name = "rcPathsWizardTitelPanel";
            this.rcPathsWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.rcPathsWizardTitelPanel.TabIndex = 1;
            // 
            // franchiseSageSettingsPage
            // 
            this.franchiseSageSettingsPage.BackColor = System.Drawing.Color.White;
            this.franchiseSageSettingsPage.Controls.Add(this.panelControl9);
            this.franchiseSageSettingsPage.Controls.Add(this.panelControl4);
            this.franchiseSageSettingsPage.Description = "";
            this.franchiseSageSettingsPage.Location = new System.Drawing.Point(38, 92);
            this.franchiseSageSettingsPage.Name = "franchiseSageSettingsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.franchiseSageSettingsPage)).NextPage = this.franchiseSageTaxSettingsPage;
            ((Divelements.WizardFramework.WizardPageBase)(this.franchiseSageSettingsPage)).PreviousPage = this.retailDefaultLocationsPage;
            this.franchiseSageSettingsPage.Size = new System.Drawing.Size(824, 500);
            this.franchiseSageSettingsPage.TabIndex = 1008;
            this.franchiseSageSettingsPage.Text = "Franchise Sage Settings";
            this.franchiseSageSettingsPage.BeforeDisplay += new System.EventHandler(this.franchiseSageSettingsPage_BeforeDisplay);
            // 
            // panelControl9
            // 
            this.panelControl9.Controls.Add(this.manageProductMappingControl1);
            this.panelControl9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelControl9.Location = new System.Drawing.Point(0, 100);
            this.panelControl9.Name = "panelControl9";
            this.panelControl9.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl9.Size = new System.Drawing.Size(824, 400);
            this.panelControl9.TabIndex = 3;
            // 
            // manageProductMappingControl1
            // 
            this.manageProductMappingControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageProductMappingControl1.Location = new System.Drawing.Point(5, 5);
            this.manageProductMappingControl1.Name = "manageProductMappingControl1";
            this.manageProductMappingControl1.Size = new System.Drawing.Size(814, 390);
            this.manageProductMappingControl1.TabIndex = 0;
            // 
            // panelControl4
            // 
            this.panelControl4.Controls.Add(this.fcSageWizardTitelPanel);
            this.panelControl4.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl4.Location = new System.Drawing.Point(0, 0);
            this.panelControl4.Name = "panelControl4";
            this.panelControl4.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl4.Size = new System.Drawing.Size(824, 100);
            this.panelControl4.TabIndex = 2;
            // 
            // fcSageWizardTitelPanel
            // 
            this.fcSageWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.fcSageWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.fcSageWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.fcSageWizardTitelPanel.Name = "fcSageWizardTitelPanel";
            this.fcSageWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.fcSageWizardTitelPanel.TabIndex = 1;
            // 
            // franchiseSageTaxSettingsPage
            // 
            this.franchiseSageTaxSettingsPage.BackColor = System.Drawing.Color.White;
            this.franchiseSageTaxSettingsPage.Controls.Add(this.manageTaxMappingControl1);
            this.franchiseSageTaxSettingsPage.Controls.Add(this.panelControl11);
            this.franchiseSageTaxSettingsPage.Description = "This should be a piece of descriptive text about this page.";
            this.franchiseSageTaxSettingsPage.Location = new System.Drawing.Point(38, 92);
            this.franchiseSageTaxSettingsPage.Name = "franchiseSageTaxSettingsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.franchiseSageTaxSettingsPage)).NextPage = this.franchiseDefaultLocationsPage;
            ((Divelements.WizardFramework.WizardPageBase)(this.franchiseSageTaxSettingsPage)).PreviousPage = this.franchiseSageSettingsPage;
            this.franchiseSageTaxSettingsPage.Size = new System.Drawing.Size(824, 500);
            this.franchiseSageTaxSettingsPage.TabIndex = 1011;
            this.franchiseSageTaxSettingsPage.Text = "Franchise Sage Tax Settings";
            // 
            // manageTaxMappingControl1
            // 
            this.manageTaxMappingControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageTaxMappingControl1.Location = new System.Drawing.Point(0, 100);
            this.manageTaxMappingControl1.Name = "manageTaxMappingControl1";
            this.manageTaxMappingControl1.Size = new System.Drawing.Size(824, 400);
            this.manageTaxMappingControl1.TabIndex = 4;
            // 
            // panelControl11
            // 
            this.panelControl11.Controls.Add(this.fcSageTaxWizardTitelPanel);
            this.panelControl11.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl11.Location = new System.Drawing.Point(0, 0);
            this.panelControl11.Name = "panelControl11";
            this.panelControl11.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl11.Size = new System.Drawing.Size(824, 100);
            this.panelControl11.TabIndex = 3;
            // 
            // fcSageTaxWizardTitelPanel
            // 
            this.fcSageTaxWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.fcSageTaxWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.fcSageTaxWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.fcSageTaxWizardTitelPanel.Name = "fcSageTaxWizardTitelPanel";
            this.fcSageTaxWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.fcSageTaxWizardTitelPanel.TabIndex = 1;
            // 
            // franchiseDefaultLocationsPage
            // 
            this.franchiseDefaultLocationsPage.BackColor = System.Drawing.Color.White;
            this.franchiseDefaultLocationsPage.Controls.Add(this.panelControl10);
            this.franchiseDefaultLocationsPage.Controls.Add(this.panelControl5);
            this.franchiseDefaultLocationsPage.Description = "";
            this.franchiseDefaultLocationsPage.Location = new System.Drawing.Point(38, 92);
            this.franchiseDefaultLocationsPage.Name = "franchiseDefaultLocationsPage";
            ((Divelements.WizardFramework.WizardPageBase)(this.franchiseDefaultLocationsPage)).NextPage = this.finishPage1;
            ((Divelements.WizardFramework.WizardPageBase)(this.franchiseDefaultLocationsPage)).PreviousPage = this.franchiseSageTaxSettingsPage;
            this.franchiseDefaultLocationsPage.Size = new System.Drawing.Size(824, 500);
            this.franchiseDefaultLocationsPage.TabIndex = 1007;
            this.franchiseDefaultLocationsPage.Text = "Franchise Default Locations";
            this.franchiseDefaultLocationsPage.BeforeDisplay += new System.EventHandler(this.franchiseDefaultLocationsPage_BeforeDisplay);
            // 
            // panelControl10
            // 
            this.panelControl10.Controls.Add(this.manageParameterControl2);
            this.panelControl10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelControl10.Location = new System.Drawing.Point(0, 100);
            this.panelControl10.Name = "panelControl10";
            this.panelControl10.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl10.Size = new System.Drawing.Size(824, 400);
            this.panelControl10.TabIndex = 3;
            // 
            // manageParameterControl2
            // 
            this.manageParameterControl2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.manageParameterControl2.Location = new System.Drawing.Point(5, 5);
            this.manageParameterControl2.Name = "manageParameterControl2";
            this.manageParameterControl2.Size = new System.Drawing.Size(814, 390);
            this.manageParameterControl2.TabIndex = 0;
            // 
            // panelControl5
            // 
            this.panelControl5.Controls.Add(this.fcPathsWizardTitelPanel);
            this.panelControl5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelControl5.Location = new System.Drawing.Point(0, 0);
            this.panelControl5.Name = "panelControl5";
            this.panelControl5.Padding = new System.Windows.Forms.Padding(3);
            this.panelControl5.Size = new System.Drawing.Size(824, 100);
            this.panelControl5.TabIndex = 2;
            // 
            // fcPathsWizardTitelPanel
            // 
            this.fcPathsWizardTitelPanel.BackColor = System.Drawing.Color.Transparent;
            this.fcPathsWizardTitelPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.fcPathsWizardTitelPanel.Location = new System.Drawing.Point(5, 5);
            this.fcPathsWizardTitelPanel.Name = "fcPathsWizardTitelPanel";
            this.fcPathsWizardTitelPanel.Size = new System.Drawing.Size(814, 90);
            this.fcPathsWizardTitelPanel.TabIndex = 1;
            // 
            // finishPage1
            // 
            this.finishPage1.BackColor = System.Drawing.Color.White;
            this.finishPage1.Controls.Add(this.wizardCompletePageTitlePanel);
            this.finishPage1.FinishText = "";
            this.finishPage1.Location = new System.Drawing.Point(38, 92);
            this.finishPage1.Name = "finishPage1";
            ((Divelements.WizardFramework.WizardPageBase)(this.finishPage1)).PreviousPage = this.franchiseDefaultLocationsPage;
            this.finishPage1.Size = new System.Drawing.Size(824, 500);
            this.finishPage1.TabIndex = 1006;
            this.finishPage1.Text = "Completing Obderix BriteZa Set-Up Wizard";
            // 
            // wizardCompletePageTitlePanel
            // 
            this.wizardCompletePageTitlePanel.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.wizardCompletePageTitlePanel.BackColor = System.Drawing.Color.Transparent;
            this.wizardCompletePageTitlePanel.Location = new System.Drawing.Point(6, 6);
            this.wizardCompletePageTitlePanel.Name = "wizardCompletePageTitlePanel";
            this.wizardCompletePageTitlePanel.Size = new System.Drawing.Size(807, 99);
            this.wizardCompletePageTitlePanel.TabIndex = 1;
            // 
            // SetupWizardForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(884, 662);
            this.Controls.Add(this.wizard1);
            this.Name = "SetupWizardForm";
            this.Text = "SetupWizardForm";
            this.wizard1.ResumeLayout(false);
            this.introductionPage1.ResumeLayout(false);
            this.shopSettingsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl6)).EndInit();
            this.panelControl6.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl1)).EndInit();
            this.panelControl1.ResumeLayout(false);
            this.retailSageSettingsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl7)).EndInit();
            this.panelControl7.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl2)).EndInit();
            this.panelControl2.ResumeLayout(false);
            this.retailAutoImportSettingsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl13)).EndInit();
            this.panelControl13.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl12)).EndInit();
            this.panelControl12.ResumeLayout(false);
            this.retailDefaultLocationsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl8)).EndInit();
            this.panelControl8.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl3)).EndInit();
            this.panelControl3.ResumeLayout(false);
            this.franchiseSageSettingsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl9)).EndInit();
            this.panelControl9.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl4)).EndInit();
            this.panelControl4.ResumeLayout(false);
            this.franchiseSageTaxSettingsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl11)).EndInit();
            this.panelControl11.ResumeLayout(false);
            this.franchiseDefaultLocationsPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl10)).EndInit();
            this.panelControl10.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.panelControl5)).EndInit();
            this.panelControl5.ResumeLayout(false);
            this.finishPage1.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
    }
}
