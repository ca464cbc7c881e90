// Stand-in for the Obtaza.McConnect family (Obtaza.McConnect with .Retail, .Franchise, .COAv2 and their UI) that BriteZa
// is built around: only the types and members BriteZa calls. Records live in memory: what a caller stores (Update,
// UpdateAll, AddNew + Update, CreateDummyRecords) is what later loads, fetches and counts return; the stand-in fills
// in nothing by itself. This file: records, component managers, business objects, web and Sage helpers, resources.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Windows.Forms;
using Obtaza.McConnect.BusinessObjects;
using Obtaza.McConnect.Core;

namespace Obtaza.McConnect.Core
{
    /// <summary>A record: RowState follows its edits; Update keeps a copy that RefreshSettings goes back to.</summary>
    public abstract class Record
    {
        Record saved;
        public DataRowState RowState { get; set; } = DataRowState.Added;
        public bool IsDirty => RowState != DataRowState.Unchanged;
        internal bool IsStored => saved != null;

        protected void Set<T>(ref T field, T value)
        {
            if (Equals(field, value)) return;
            field = value;
            if (RowState == DataRowState.Unchanged) RowState = DataRowState.Modified;
        }

        public virtual void Update()
        {
            RowState = DataRowState.Unchanged;
            saved = (Record)MemberwiseClone();
        }

        internal T Reload<T>() where T : Record
        {
            if (saved == null) return null;
            var r = (T)saved.MemberwiseClone();
            r.saved = saved;
            return r;
        }
    }

    public class RecordList<T> : BindingList<T> where T : Record, new()
    {
        public bool IsDirty => this.Any(r => r.IsDirty);
        public bool UpdateAll() { foreach (T r in this) r.Update(); return true; }
        internal void Reload()
        {
            var kept = this.Where(r => r.IsStored).Select(r => r.Reload<T>()).ToList();
            Clear();
            kept.ForEach(Add);
        }
    }

    /// <summary>Archive, log and export folders of a module.</summary>
    public class PathParameter : Record
    {
        string archivePath, logPath, exportPath;
        public string ArchivePath { get => archivePath; set => Set(ref archivePath, value); }
        public string LogPath { get => logPath; set => Set(ref logPath, value); }
        public string ExportPath { get => exportPath; set => Set(ref exportPath, value); }

        public void ValidatePaths()
        {
            foreach (var p in new[] { ("Archive", ArchivePath), ("Log", LogPath), ("Export", ExportPath) })
                if (string.IsNullOrEmpty(p.Item2) || !Directory.Exists(p.Item2))
                    throw new Exception(string.Format("The {0} folder '{1}' does not exist!", p.Item1, p.Item2));
        }
    }
}

namespace Obtaza.McConnect
{
    public static class ComponentManager
    {
        static SysShops shops;
        static SysParameter parameterInfo;
        internal static string UserName;
        internal static readonly Dictionary<string, List<object>> Tables = new Dictionary<string, List<object>>(StringComparer.OrdinalIgnoreCase);

        public static bool IsReadOnlyMode { get; set; }
        public static int LicenseShopCount { get; set; }
        public static bool ReportModuleEnabled { get; set; }
        public static DateTime DefaultDateFrom => DateTime.Today;
        public static DateTime DefaultDateTo => DateTime.Today;
        public static SysShops Shops => shops ?? (shops = new SysShops());
        public static SysParameter ParameterInfo => parameterInfo ?? (parameterInfo = new SysParameter());
        public static string ApplicationFolderPathTemp => Folder("Temp");

        internal static string Folder(string name)
        {
            string path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Obtaza", "McConnect", name);
            Directory.CreateDirectory(path);
            return path;
        }

        internal static List<object> Table(string name)
        {
            name = name.Trim('[', ']');
            if (!Tables.TryGetValue(name, out var rows)) Tables[name] = rows = new List<object>();
            return rows;
        }

        public static void UserLogIn(string userName) => UserName = userName;
        public static void UserLogOut(string userName) { if (UserName == userName) UserName = null; }
        public static int CountRecords(string table) => Table(table).Count;

        public static void RefreshSettings()
        {
            shops?.Reload();
            parameterInfo = parameterInfo?.Reload<SysParameter>();
        }

        /// <summary>Deletes the files of the folder older than PurgeTransactionsOlderThanMonths (0 keeps all).</summary>
        public static void CleanUpFolder(string path)
        {
            int months = ParameterInfo.PurgeTransactionsOlderThanMonths;
            if (months <= 0 || string.IsNullOrEmpty(path) || !Directory.Exists(path)) return;
            DateTime olderThan = DateTime.Now.AddMonths(-months);
            foreach (string file in Directory.GetFiles(path, "*", SearchOption.AllDirectories))
                if (File.GetLastWriteTime(file) < olderThan) File.Delete(file);
        }

        /// <summary>Appends the error to the log file; never throws.</summary>
        public static void HandleErrorOfLastResort(string source, Exception ex)
        {
            try { File.AppendAllText(Path.Combine(Folder("Logs"), "ErrorOfLastResort.log"), string.Format("{0:yyyy.MM.dd HH:mm:ss} {1}{2}{3}{2}{2}", DateTime.Now, source, Environment.NewLine, ex)); }
            catch (Exception) { }
        }
    }

    public static class WebClientHelper
    {
        public static void DownaloadFile(string url, string fileName) { using (var c = new WebClient()) c.DownloadFile(url, fileName); }
        public static string DownaloadString(string url) { using (var c = new WebClient()) return c.DownloadString(url); }
    }
}

namespace Obtaza.McConnect.SageLink
{
    public static class SageService
    {
        /// <summary>True for the Sage manager login given to ComponentManager.UserLogIn.</summary>
        public static bool IsFullAccessLogin => string.Equals(ComponentManager.UserName?.Trim(), "manager", StringComparison.OrdinalIgnoreCase);
    }
}

namespace Obtaza.McConnect.BusinessObjects
{
    public class SysParameter : Record
    {
        int months;
        public int PurgeTransactionsOlderThanMonths { get => months; set => Set(ref months, value); }
    }

    public class SysShop : Record
    {
        static int lastId;
        string code, name;
        public int ShopID { get; private set; }
        public string ShopCode { get => code; set => Set(ref code, value); }
        public string ShopName { get => name; set => Set(ref name, value); }
        public override void Update() { if (ShopID == 0) ShopID = ++lastId; base.Update(); }
    }

    public class SysShops : RecordList<SysShop>
    {
        public static SysShop Fetch(int shopId) => ComponentManager.Shops.FirstOrDefault(s => s.ShopID == shopId && s.IsStored);
    }

    public class SysPurgedTranHistory : Record
    {
        internal static readonly List<SysPurgedTranHistory> Stored = new List<SysPurgedTranHistory>();
        public string ModuleName { get; set; }
        public string TransactionReference { get; set; }
        public string SecondReference { get; set; }
        public DateTime TransactionDate { get; set; }
        public double NetAmount { get; set; }
        public double TaxAmount { get; set; }
        public double ReceiptAmount { get; set; }
        public override void Update() { if (!IsStored) Stored.Add(this); base.Update(); }
    }

    public class SysPurgedTranHistorys : RecordList<SysPurgedTranHistory>
    {
        public void Load() { Clear(); SysPurgedTranHistory.Stored.ForEach(Add); }
        public new SysPurgedTranHistory AddNew() { var h = new SysPurgedTranHistory(); Add(h); return h; }
    }
}

namespace Obtaza.McConnect.Retail
{
    using Obtaza.McConnect.Retail.BusinessObjects;
    using Obtaza.McConnect.Retail.PersistentObjects;

    public static class ComponentManager
    {
        static PersistentRCParameter parameterInfo;
        static RCTransactionTypeLinks links;
        public static PersistentRCParameter ParameterInfo => parameterInfo ?? (parameterInfo = new PersistentRCParameter());
        public static RCTransactionTypeLinks RCTransactionTypeLinks => links ?? (links = new RCTransactionTypeLinks());
        public static void RefreshSettings() { parameterInfo = parameterInfo?.Reload<PersistentRCParameter>(); links?.Reload(); }
    }
}

namespace Obtaza.McConnect.Retail.PersistentObjects
{
    public class PersistentRCParameter : PathParameter { }
}

namespace Obtaza.McConnect.Retail.BusinessObjects
{
    public class RCTransactionTypeLink : Record { }
    public class RCTransactionTypeLinks : RecordList<RCTransactionTypeLink> { }

    public static class RCParameters
    {
        public static object Fetch() => ComponentManager.ParameterInfo.IsStored ? ComponentManager.ParameterInfo : null;
    }

    /// <summary>Sales transactions per shop and day, as stored.</summary>
    public static class TransactionManager
    {
        internal static readonly DataTable Transactions = NewTable();

        internal static DataTable NewTable()
        {
            var t = new DataTable("RCTransaction");
            t.Columns.Add("ShopID", typeof(int));
            t.Columns.Add("TransactionDate", typeof(DateTime));
            t.Columns.Add("Posted", typeof(bool));
            foreach (string c in new[] { "SalesNetValue", "SalesTaxValue", "ReceiptValue" }) t.Columns.Add(c, typeof(decimal));
            return t;
        }

        internal static IEnumerable<DataRow> Rows(int shopId, bool postedOnly) =>
            Transactions.Rows.Cast<DataRow>().Where(r => (shopId == 0 || (int)r["ShopID"] == shopId) && (!postedOnly || (bool)r["Posted"]));

        public static DataTable GetPostedTransactionSummary(int shopId, DateTime dateFrom, DateTime dateTo)
        {
            var t = NewTable();
            foreach (var r in Rows(shopId, true).Where(r => (DateTime)r["TransactionDate"] >= dateFrom.Date && (DateTime)r["TransactionDate"] < dateTo.Date.AddDays(1)))
                t.ImportRow(r);
            return t;
        }

        public static DataTable GetMinMaxPostedDates(int shopId)
        {
            var t = new DataTable();
            t.Columns.Add("MinDate", typeof(DateTime));
            t.Columns.Add("MaxDate", typeof(DateTime));
            var dates = Rows(shopId, true).Select(r => (DateTime)r["TransactionDate"]).ToList();
            t.Rows.Add(dates.Count == 0 ? (object)DBNull.Value : dates.Min(), dates.Count == 0 ? (object)DBNull.Value : dates.Max());
            return t;
        }

        /// <summary>Deletes the shop's (0: every shop's) transactions of the day; posted ones only unless includeUnposted.</summary>
        public static void Purge(int shopId, DateTime transactionDate, bool includeUnposted)
        {
            foreach (var r in Rows(shopId, !includeUnposted).Where(r => ((DateTime)r["TransactionDate"]).Date == transactionDate.Date).ToList())
                Transactions.Rows.Remove(r);
        }
    }
}

namespace Obtaza.McConnect.Franchise
{
    using Obtaza.McConnect.Franchise.BusinessObjects;
    using Obtaza.McConnect.Franchise.PersistentObjects;

    public static class ComponentManager
    {
        static PersistentFCParameter parameterInfo;
        static FCProductCategorys categories;
        static FCTaxCodes taxCodes;
        public static PersistentFCParameter ParameterInfo => parameterInfo ?? (parameterInfo = new PersistentFCParameter());
        public static FCProductCategorys FCProductCategorys => categories ?? (categories = new FCProductCategorys());
        public static FCTaxCodes FCTaxCodes => taxCodes ?? (taxCodes = new FCTaxCodes());
        public static void RefreshSettings() { parameterInfo = parameterInfo?.Reload<PersistentFCParameter>(); categories?.Reload(); taxCodes?.Reload(); }
    }
}

namespace Obtaza.McConnect.Franchise.PersistentObjects
{
    public class PersistentFCParameter : PathParameter { }
}

namespace Obtaza.McConnect.Franchise.BusinessObjects
{
    public class FCProductCategory : Record { }
    public class FCProductCategorys : RecordList<FCProductCategory> { }
    public class FCTaxCode : Record { }
    public class FCTaxCodes : RecordList<FCTaxCode> { }

    public static class FCParameters
    {
        public static object Fetch() => ComponentManager.ParameterInfo.IsStored ? ComponentManager.ParameterInfo : null;
    }

    public class FCSupplierInvoice : Record
    {
        public int SupplierInvoiceID { get; set; }
        public string DocumentNumber { get; set; }
        public DateTime DocumentDate { get; set; }
        public string FileName { get; set; }
        public double TotalNetValue { get; set; }
        public double TotalTaxValue { get; set; }
    }

    /// <summary>The supplier invoices posted to Sage (the stand-in keeps posted ones only).</summary>
    public class FCSupplierInvoices : RecordList<FCSupplierInvoice>
    {
        internal static readonly List<FCSupplierInvoice> Stored = new List<FCSupplierInvoice>();

        public void Load(DateTime dateFrom, DateTime dateTo, string documentNumber)
        {
            Clear();
            Stored.Where(i => i.DocumentDate.Date >= dateFrom.Date && i.DocumentDate.Date <= dateTo.Date
                && (string.IsNullOrEmpty(documentNumber) || (i.DocumentNumber ?? "").IndexOf(documentNumber, StringComparison.OrdinalIgnoreCase) >= 0)).ToList().ForEach(Add);
        }

        public void LoadPosted(DateTime dateFrom, DateTime dateTo, string documentNumber) => Load(dateFrom, dateTo, documentNumber);
        public void Purge(int supplierInvoiceId) => Stored.RemoveAll(i => i.SupplierInvoiceID == supplierInvoiceId);
    }

    /// <summary>Dummy rows keep the pending credit tables from being empty while the database is compacted.</summary>
    public static class FCPendInvoiceCredits
    {
        static readonly object Dummy = new object();
        public static void CreateDummyRecords()
        {
            McConnect.ComponentManager.Table("FCPendInvoiceCredit").Add(Dummy);
            McConnect.ComponentManager.Table("FCPendInvoiceCreditLine").Add(Dummy);
        }
        public static void DeleteDummyRecord()
        {
            foreach (var rows in McConnect.ComponentManager.Tables.Values) rows.RemoveAll(r => r == Dummy);
        }
    }
}

namespace Obtaza.McConnect.COAv2
{
    public static class Component
    {
        /// <summary>The stand-in holds no chart-of-accounts settings, so there is nothing to reload.</summary>
        public static void RefreshSettings() { }
    }
}

namespace Obtaza.McConnect.Resources
{
    public static class Icons
    {
        internal static Icon Blank => new Icon(typeof(Icons).Assembly.GetManifestResourceStream("Blank.ico"));
        public static Icon ObderixLogo => Blank;
        public static Icon Settings => Blank;
        public static Icon Sage => Blank;
        public static Icon File_AutoImport => Blank;
        public static Icon Folder => Blank;
        public static Icon Thumbs_Up => Blank;
        public static Icon Symbol_Delete => Blank;
        public static Icon Symbol_Exclamation => Blank;
        public static Icon Excel => Blank;
    }

    public static class FranchiseIcons
    {
        public static Icon Invoice => Icons.Blank;
    }

    public static class ErrorMessages
    {
        public static string Grid_NoItemSelected(string item) => string.Format("No {0} is selected, please select one from the list!", item);
    }

    public static class WizardMessages
    {
        public static string WelcomePage() => "This wizard sets up the restaurants, the retail and the franchise settings of this company.";
        public static string ShopSettingsDescription() => "Enter the code and name of each restaurant.";
        public static string RetailSageSettingsDescription() => "Link the retail transaction types to Sage.";
        public static string RetailAutoImportSettingsDescription() => "Set up the automated import of retail transactions.";
        public static string RetailPathsSettingsDescription() => "Choose the archive, log and export folders of the retail module.";
        public static string FranchiseSageSettingsDescription() => "Map the franchise product categories to Sage.";
        public static string FranchiseSageTaxSettingsDescription() => "Map the franchise tax codes to Sage tax codes.";
        public static string FranchisePathsSettingsDescription() => "Choose the archive, log and export folders of the franchise module.";
        public static string FinishPage() => "Click Finish to save the settings.";
    }
}

// Namespaces BriteZa names in its usings without using a type of theirs.
namespace Obtaza.McConnect.UI.Services { static class Namespace { } }
namespace Obtaza.McConnect.Retail.DTS { static class Namespace { } }
namespace Obtaza.McConnect.Franchise.DTS { static class Namespace { } }
namespace Obtaza.McConnect.Retail.UI.Services.DataTransfers { static class Namespace { } }
namespace Obtaza.McConnect.Franchise.UI.Services.DataTransfers { static class Namespace { } }
namespace Obtaza.McConnect.Franchise.UI.Forms { static class Namespace { } }
namespace Obtaza.SageL50v25.UI.Forms { static class Namespace { } }
namespace Obtaza.SageL50.DTS { static class Namespace { } }
