// Stand-in for the Obtaza.McConnect family's UI (see Data.cs): forms, the content form base, the wizard's page controls,
// the transaction filters and the grids, as plain WinForms controls (the grids over the Xceed grid of Obtaza's
// XGridControl), with only the members BriteZa calls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Obtaza.McConnect.BusinessObjects;
using Obtaza.McConnect.Core;
using Obtaza.McConnect.Franchise.BusinessObjects;
using Obtaza.McConnect.Retail.BusinessObjects;

namespace Obtaza.McConnect.Core
{
    /// <summary>A dialog with a message box, an OK and (optionally) a Cancel button.</summary>
    public class MessageFormBase : Form
    {
        protected readonly TextBox MessageText = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Vertical, Name = "messageTextBox" };
        protected readonly Button OkButton = new Button { Text = "OK", DialogResult = DialogResult.OK, Name = "okButton" };
        protected readonly Button CancelButtonControl = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Name = "cancelButton" };

        public MessageFormBase()
        {
            var bar = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            bar.Controls.AddRange(new Control[] { CancelButtonControl, OkButton });
            Controls.Add(MessageText);
            Controls.Add(bar);
            AcceptButton = OkButton;
            CancelButton = CancelButtonControl;
            StartPosition = FormStartPosition.CenterScreen;
            Size = new Size(480, 260);
        }

        protected void SetMessage(string title, string text, bool canCancel)
        {
            Text = title;
            MessageText.Text = (text ?? "").Replace("\r\n", "\n").Replace("\n", Environment.NewLine);
            CancelButtonControl.Visible = canCancel;
        }
    }

    /// <summary>A list of records in an editable grid; validation commits the pending edit and checks each record.</summary>
    public class RecordListControl : UserControl
    {
        protected readonly DataGridView Grid = new DataGridView { Dock = DockStyle.Fill, Name = "grid" };
        IBindingList list;

        public RecordListControl() { Controls.Add(Grid); }

        protected void Bind(IBindingList records, bool readOnly)
        {
            list = records;
            Grid.ReadOnly = readOnly;
            Grid.AllowUserToAddRows = Grid.AllowUserToDeleteRows = !readOnly;
            Grid.DataSource = records;
        }

        public void ResizeControl() => Grid.AutoResizeColumns();
        public void ShowErrorColumn() => Grid.ShowRowErrors = true;

        /// <summary>Shows the stored records again (the stand-in holds no defaults of its own).</summary>
        public void LoadDefaults() { Grid.DataSource = null; Grid.DataSource = list; }

        public void Wizard_Validate()
        {
            if (!Grid.EndEdit()) throw new Exception("The current row holds an invalid value.");
            foreach (Record r in list) Validate(r);
        }

        protected virtual void Validate(Record record) { }
    }

    /// <summary>Edits the archive, log and export folders of a module.</summary>
    public class PathsControl : UserControl
    {
        public PathsControl() { Padding = new Padding(6); }

        protected void Bind(PathParameter parameter, bool readOnly)
        {
            Controls.Clear();
            int y = 6;
            foreach (var p in new[] { ("Archive folder", "ArchivePath"), ("Log folder", "LogPath"), ("Export folder", "ExportPath") })
            {
                var box = new TextBox { Name = p.Item2, Location = new Point(110, y), Width = 400, ReadOnly = readOnly, Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right };
                box.DataBindings.Add("Text", parameter, p.Item2, false, DataSourceUpdateMode.OnPropertyChanged);
                Controls.Add(new Label { Text = p.Item1, Location = new Point(6, y + 3), AutoSize = true });
                Controls.Add(box);
                y += 30;
            }
        }
    }

    /// <summary>From / to dates and a Refresh button raising RefreshClick.</summary>
    public class FilterControlBase : UserControl
    {
        protected readonly FlowLayoutPanel Panel = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false };
        readonly DateTimePicker from = new DateTimePicker { Name = "dateFrom", Format = DateTimePickerFormat.Short, Width = 110 };
        readonly DateTimePicker to = new DateTimePicker { Name = "dateTo", Format = DateTimePickerFormat.Short, Width = 110 };
        readonly Button refresh = new Button { Name = "refreshButton", Text = "Refresh" };
        public event EventHandler RefreshClick;

        public FilterControlBase()
        {
            Controls.Add(Panel);
            refresh.Click += (s, e) => RefreshClick?.Invoke(this, e);
        }

        public DateTime DateFrom => from.Value.Date;
        public DateTime DateTo => to.Value.Date;

        public void InitializeControl()
        {
            Panel.Controls.Clear();
            AddControls();
            Panel.Controls.AddRange(new Control[] { Label("From"), from, Label("To"), to, refresh });
        }

        protected virtual void AddControls() { }
        protected static Label Label(string text) => new Label { Text = text, AutoSize = true, Padding = new Padding(0, 6, 0, 0) };

        protected void SetDates(DateTime dateFrom, DateTime dateTo)
        {
            from.Value = dateFrom;
            to.Value = dateTo;
        }
    }

    /// <summary>Grid base: exports its rows to an Excel (SpreadsheetML) file in the temp folder, opened if asked.</summary>
    public class GridBase : Obtaza.Windows.Forms.XGrid.XGridControl
    {
        public void ExportToExcel(string fileName, bool open)
        {
            string path = Path.Combine(ComponentManager.ApplicationFolderPathTemp, fileName + ".xml");
            var exporter = new Xceed.Grid.Exporting.ExcelExporter();
            if (open) ExportToExcel(exporter, path);
            else exporter.Export(this, path);
        }

        protected void Show(object source) => DataSource = source;

        IEnumerable<Xceed.Grid.GroupByRow> GroupByRows => FixedHeaderRows.OfType<Xceed.Grid.GroupByRow>();
        public Color GroupByRowBaseColor { get => GroupByRows.Select(r => r.BackColor).FirstOrDefault(); set { foreach (var r in GroupByRows) r.BackColor = value; } }
        public bool GroupByRowVisible { get => GroupByRows.Any(r => r.Visible); set { foreach (var r in GroupByRows) r.Visible = value; } }
        public bool IsReadOnly { get => ReadOnly; set => ReadOnly = value; }
    }
}

namespace Obtaza.McConnect.UI
{
    public static class ComponentManager
    {
        public enum ScreenSizeEnum { Large, AverageSized }

        public static Size GetScreenSize(ScreenSizeEnum size) => GetScreenSize(size, 1024, 768);

        /// <summary>Large: nine tenths of the screen's working area; AverageSized: the given size, within the screen.</summary>
        public static Size GetScreenSize(ScreenSizeEnum size, int width, int height)
        {
            Size area = Screen.PrimaryScreen.WorkingArea.Size;
            return size == ScreenSizeEnum.Large ? new Size(area.Width * 9 / 10, area.Height * 9 / 10) : new Size(Math.Min(width, area.Width), Math.Min(height, area.Height));
        }
    }
}

namespace Obtaza.McConnect.UI.Exceptions
{
    public class ApplicationException : Exception { }
}

namespace Obtaza.McConnect.UI.Forms
{
    public class AdvancedErrorMessageForm : MessageFormBase
    {
        public void InitializeForm(Exception ex) => SetMessage("Error", ex.Message + Environment.NewLine + Environment.NewLine + ex, false);

        public static void HandleHerror(string message)
        {
            using (var f = new AdvancedErrorMessageForm())
            {
                f.SetMessage("Error", message, false);
                f.ShowDialog();
            }
        }
    }

    public class MessageForm : MessageFormBase
    {
        /// <summary>Shows the message while the caller works; the caller closes it.</summary>
        public void InitializeForm(string title, string text)
        {
            SetMessage(title, text, false);
            OkButton.Visible = false;
            Show();
            Refresh();
        }

        /// <summary>Prepares the message for ShowDialog; with canCancel the user may answer Cancel.</summary>
        public void InitializeForm(string title, string text, bool canCancel) => SetMessage(title, text, canCancel);
    }

    public class PurgeTransactionConfirmForm : MessageFormBase
    {
        public void InitializeForm(string display) => InitializeForm(display, null);
        public void InitializeForm(string display, string details) =>
            SetMessage("Purge Transactions", "The following will be purged:" + Environment.NewLine + display + (string.IsNullOrEmpty(details) ? "" : Environment.NewLine + Environment.NewLine + details), true);
    }

    /// <summary>A window with a tool bar above its content panel.</summary>
    public class ContentFormBase : Obtaza.Windows.Forms.BaseForm
    {
        protected ContentToolBar toolBar = new ContentToolBar { Dock = DockStyle.Top, Name = "toolBar" };
        protected ContentPanel mainContainerPanel = new ContentPanel { Dock = DockStyle.Fill, Name = "mainContainerPanel" };

        public ContentFormBase()
        {
            Controls.Add(mainContainerPanel);
            Controls.Add(toolBar);
        }
    }

    public class ContentPanel : Panel, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class ContentToolBar : ToolStrip
    {
        public ToolStripButton AddButton(string text, Bitmap image, EventHandler click) =>
            AddButton(ToolStripItemAlignment.Left, ToolStripItemDisplayStyle.ImageAndText, text, text, image, click);

        public ToolStripButton AddButton(ToolStripItemAlignment alignment, ToolStripItemDisplayStyle style, string text, string toolTip, Bitmap image, EventHandler click)
        {
            var b = new ToolStripButton(text, image, click) { Alignment = alignment, DisplayStyle = style, ToolTipText = toolTip };
            Items.Add(b);
            return b;
        }

        public void AddSeparator() => Items.Add(new ToolStripSeparator());
    }
}

namespace Obtaza.McConnect.UI.Controls
{
    public class WizardPageTitlePanel : UserControl
    {
        public void InitializeControl(Bitmap image, string title, string text)
        {
            Controls.Clear();
            Controls.Add(new Label { Text = text, Dock = DockStyle.Fill, Padding = new Padding(6) });
            Controls.Add(new Label { Text = title, Dock = DockStyle.Top, Height = 28, Font = new Font(Font.FontFamily, 12, FontStyle.Bold), Padding = new Padding(6, 6, 0, 0) });
            Controls.Add(new PictureBox { Image = image, Dock = DockStyle.Left, Width = 56, SizeMode = PictureBoxSizeMode.CenterImage });
        }
    }

    /// <summary>The restaurants: each needs a code and a name, and the licence limits how many there are.</summary>
    public class ManageShopControl : RecordListControl
    {
        public void InitializeControl(bool readOnly) => Bind(McConnect.ComponentManager.Shops, readOnly);

        protected override void Validate(Record record)
        {
            var shop = (SysShop)record;
            if (string.IsNullOrWhiteSpace(shop.ShopCode) || string.IsNullOrWhiteSpace(shop.ShopName))
                throw new Exception("Each restaurant needs a code and a name!");
            if (McConnect.ComponentManager.Shops.Count > Math.Max(1, McConnect.ComponentManager.LicenseShopCount))
                throw new Exception(string.Format("Your licence allows {0} restaurant(s)!", Math.Max(1, McConnect.ComponentManager.LicenseShopCount)));
        }
    }
}

namespace Obtaza.McConnect.UI.Grids
{
    public class PurgedTranHistoryGrid : GridBase
    {
        public void InitializeGrid() => RefreshGrid(new SysPurgedTranHistorys());
        public void RefreshGrid(SysPurgedTranHistorys historys) => Show(historys);
    }
}

namespace Obtaza.McConnect.Retail.UI.Controls
{
    public class ManageTransactionTypeLinkControl : RecordListControl
    {
        public void InitializeControl(bool readOnly) => Bind(ComponentManager.RCTransactionTypeLinks, readOnly);
    }

    public class ManageAutoImportControl : UserControl
    {
        public void InititalizeControl(bool readOnly) => Enabled = !readOnly;
        public void ResizeControl() => PerformLayout();
    }

    public class ManageParameterControl : PathsControl
    {
        public void InititalizeControl(bool readOnly) => Bind(ComponentManager.ParameterInfo, readOnly);
    }

    /// <summary>Shop (0 = all restaurants) and dates of the posted sales to show.</summary>
    public class TransactionFilterControl : FilterControlBase
    {
        readonly ComboBox shop = new ComboBox { Name = "shop", DropDownStyle = ComboBoxStyle.DropDownList, Width = 200, DisplayMember = "Value", ValueMember = "Key" };
        public bool TransactionTypeFilterVisible { get; set; }
        public int SelectedShopID => shop.SelectedValue == null ? 0 : (int)shop.SelectedValue;

        protected override void AddControls() => Panel.Controls.AddRange(new Control[] { Label("Restaurant"), shop });

        public void SetFilters()
        {
            var items = new[] { new System.Collections.Generic.KeyValuePair<int, string>(0, "All Restaurants") }
                .Concat(McConnect.ComponentManager.Shops.Select(s => new System.Collections.Generic.KeyValuePair<int, string>(s.ShopID, string.Format("[{0}] {1}", s.ShopCode, s.ShopName)))).ToList();
            shop.DataSource = items;
            SetDates(McConnect.ComponentManager.DefaultDateFrom, McConnect.ComponentManager.DefaultDateTo);
        }
    }
}

namespace Obtaza.McConnect.Retail.UI.Grids
{
    public class TransactionSummaryGrid : GridBase
    {
        public void InitializeGrid() => RefreshGrid(TransactionManager.NewTable());
        public void RefreshGrid(DataTable summary) => Show(summary);
        public Xceed.Grid.DataRow CurrentDataRow => CurrentRow as Xceed.Grid.DataRow;
    }
}

namespace Obtaza.McConnect.Retail.UI.Forms
{
    /// <summary>The stored sales transactions of a shop and day.</summary>
    public class SageTransactionForm : Form
    {
        readonly DataGridView grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, Name = "grid" };

        public SageTransactionForm()
        {
            Controls.Add(grid);
            Size = new Size(700, 400);
            StartPosition = FormStartPosition.CenterScreen;
        }

        public void InitializeForm(int shopId, DateTime transactionDate, bool posted)
        {
            Text = string.Format("{0} Transactions of {1:dd/MM/yyyy}", posted ? "Posted" : "Pending", transactionDate);
            var t = TransactionManager.NewTable();
            foreach (var r in TransactionManager.Rows(shopId, false).Where(r => (bool)r["Posted"] == posted && ((DateTime)r["TransactionDate"]).Date == transactionDate.Date))
                t.ImportRow(r);
            grid.DataSource = t;
        }
    }
}

namespace Obtaza.McConnect.Franchise.UI.Controls
{
    public class ManageProductCategoryControl : RecordListControl
    {
        public void InitializeControl(bool readOnly) => Bind(ComponentManager.FCProductCategorys, readOnly);
    }

    public class ManageTaxMappingControl : RecordListControl
    {
        public void InitializeControl(bool readOnly) => Bind(ComponentManager.FCTaxCodes, readOnly);
    }

    public class ManageParameterControl : PathsControl
    {
        public void InititalizeControl(bool readOnly) => Bind(ComponentManager.ParameterInfo, readOnly);
    }

    /// <summary>Dates and document number of the purchase invoices to show.</summary>
    public class TransactionFilterControl : FilterControlBase
    {
        readonly TextBox document = new TextBox { Name = "documentNumber", Width = 120 };
        public string DocumentNumber => document.Text.Trim();

        protected override void AddControls() => Panel.Controls.AddRange(new Control[] { Label("Document No."), document });

        public void SetFilters(DateTime dateFrom, DateTime dateTo, bool enabled)
        {
            SetDates(dateFrom, dateTo);
            Enabled = enabled;
        }
    }
}

namespace Obtaza.McConnect.Franchise.UI.Grids
{
    public class FCSupplierInvoiceGrid : GridBase
    {
        FCSupplierInvoices invoices = new FCSupplierInvoices();

        public void InitializeGrid(bool readOnly)
        {
            ReadOnly = readOnly;
            RefreshGrid(invoices);
        }

        public void RefreshGrid(FCSupplierInvoices list) => Show(invoices = list);

        public FCSupplierInvoice CurrentDocument =>
            CurrentRow is Xceed.Grid.DataRow row ? invoices.FirstOrDefault(i => Equals(i.SupplierInvoiceID, row.Cells["SupplierInvoiceID"].Value)) : null;

        /// <summary>Opens the current invoice's file with its program.</summary>
        public void ViewDocument()
        {
            var document = CurrentDocument;
            if (document == null) throw new Exception(Resources.ErrorMessages.Grid_NoItemSelected("Invoice"));
            Obtaza.CodeBase.MyApplication.StartExternalAppForFile(document.FileName);
        }
    }
}
