// Stand-in for Sage Line 50 "Sage Data Objects" (type library SageDataObject220): the record objects a WorkSpace creates
// (read from and written to <RecordType>.tsv in the company folder) and the posting objects, which record each posting
// in TransactionPost.tsv / SplitData.tsv, each invoice in InvoiceRecord.tsv / InvoiceItem.tsv and each allocation in
// Allocation.tsv.
using System;
using System.Collections.Generic;
using System.Linq;

namespace SageDataObject220
{
    public enum TransType { }
    public enum ControlAccounts { }
    public enum InvoiceType { }
    public enum OrderStatusType { }

    public abstract class SdoObject
    {
        internal WorkSpace W;
        internal virtual void Open() { }
        internal Table Load(string name) => new Table(W.File(name));
    }

    public abstract class Record : SdoObject
    {
        readonly string key;
        Table t;
        int pos = -1;
        bool adding;
        protected Record(string key) => this.key = key;
        public Fields Fields { get; } = new Fields();
        internal override void Open() => t = Load(GetType().Name);

        protected bool Go(int i)
        {
            if (i < 0 || i >= t.Rows.Count) return false;
            pos = i; adding = false;
            Fields.Load(t.Cols, t.Rows[i]);
            return true;
        }

        protected bool Seek(bool partial)
        {
            var k = Table.Text(Fields[key].Value);
            return Go(t.Rows.FindIndex(r => partial ? r.Get(key).StartsWith(k) : r.Get(key) == k));
        }

        protected bool SeekFirst(string field, object value) => Go(t.Rows.FindIndex(r => r.Get(field) == Table.Text(value)));
        protected bool Next() => Go(pos + 1);
        protected int Total => t.Rows.Count;

        protected bool New()
        {
            adding = true; pos = -1;
            Fields.Load(t.Cols, null);
            return true;
        }

        protected bool Save()
        {
            var row = Fields.Row();
            var k = row.Get(key);
            int at = t.Rows.FindIndex(r => r.Get(key) == k);
            if (k == "") return Sdo.Fail(key + " must be given");
            if (at >= 0 && at != pos) return Sdo.Fail(key + " " + k + " already exists");
            if (!adding && pos < 0) return Sdo.Fail("No record to update");
            if (adding) { t.Rows.Add(row); pos = t.Rows.Count - 1; adding = false; } else t.Rows[pos] = row;
            t.Save();
            return true;
        }
    }

    public class BankRecord : Record { public BankRecord() : base("ACCOUNT_REF") { } public bool Find() => Seek(false); }
    public class StockRecord : Record { public StockRecord() : base("STOCK_CODE") { } public bool Find() => Seek(false); }
    public class SOPRecord : Record { public SOPRecord() : base("ORDER_NUMBER") { } public bool Find() => Seek(false); }
    public class InvoiceRecord : Record { public InvoiceRecord() : base("INVOICE_NUMBER") { } public bool Find() => Seek(false); }
    public class ControlData : Record { public ControlData() : base(null) { } public bool Read(int n) => Go(n - 1); }
    public class CurrencyData : Record { public CurrencyData() : base(null) { } public bool Read(int n) => Go(n - 1); }

    public class SalesRecord : Record
    {
        public SalesRecord() : base("ACCOUNT_REF") { }
        public bool Find(bool partial = false) => Seek(partial);
        public bool MoveFirst() => Go(0);
        public bool MoveNext() => Next();
        public int Count => Total;
        public bool AddNew() => New();
        public bool Update() => Save();
    }

    public class PurchaseRecord : Record
    {
        public PurchaseRecord() : base("ACCOUNT_REF") { }
        public bool Find() => Seek(false);
        public bool AddNew() => New();
        public bool Update() => Save();
    }

    public class NominalRecord : Record
    {
        public NominalRecord() : base("ACCOUNT_REF") { }
        public bool Find() => Seek(false);
        public bool MoveFirst() => Go(0);
        public bool MoveNext() => Next();
        public bool Move(int recordNo) => Go(recordNo - 1);
        public bool AddNew() => New();
        public bool Update() => Save();
    }

    public class DepartmentData : Record
    {
        public DepartmentData() : base(null) { }
        public bool FindFirst(string field, object value) => SeekFirst(field, value);
        public bool Read(int n) => Go(n - 1);
    }

    public class SalesDeliveryRecord : Record
    {
        public SalesDeliveryRecord() : base(null) { }
        public bool MoveFirst() => Go(0);
        public bool MoveNext() => Next();
        public int Count => Total;
    }

    // A customer's price from its price list (PriceRecord.tsv: PRICING_REF, STOCK_CODE, STORED_PRICE), else the stock
    // item's sales price.
    public class Pricing : SdoObject
    {
        public double CustomerUnitPrice(string accountRef, string stockCode)
        {
            var cust = Load("SalesRecord").Rows.Find(r => r.Get("ACCOUNT_REF") == accountRef) ?? throw new ArgumentException("Customer not found: " + accountRef);
            var stock = Load("StockRecord").Rows.Find(r => r.Get("STOCK_CODE") == stockCode) ?? throw new ArgumentException("Stock item not found: " + stockCode);
            var price = Load("PriceRecord").Rows.Find(r => r.Get("PRICING_REF") == cust.Get("PRICE_LIST_REF") && r.Get("STOCK_CODE") == stockCode);
            return Table.Num(price?.Get("STORED_PRICE") ?? stock.Get("SALES_PRICE"));
        }
    }

    public class HeaderData
    {
        public Fields Fields { get; } = new Fields();
        public Field this[object index] => Fields[index];
    }

    public class SplitData { public Fields Fields { get; } = new Fields(); }
    public class InvoiceItem { public Fields Fields { get; } = new Fields(); }

    public class Items<T> where T : new()
    {
        internal readonly List<T> List = new List<T>();
        public T Add() { var item = new T(); List.Add(item); return item; }
    }

    public class TransactionPost : SdoObject
    {
        public HeaderData Header { get; } = new HeaderData();
        public Items<SplitData> Items { get; } = new Items<SplitData>();
        public int PostingNumber { get; private set; }

        public bool Update()
        {
            if (Header["TYPE"].Value == null) return Sdo.Fail("Transaction TYPE must be given");
            if (Items.List.Count == 0) return Sdo.Fail("A transaction needs at least one split");
            Table h = Load("TransactionPost"), s = Load("SplitData");
            var n = (h.Max("POSTING_NUMBER") + 1).ToString();
            var row = Header.Fields.Row();
            row["POSTING_NUMBER"] = n;
            h.Rows.Add(row);
            foreach (var split in Items.List) { var r = split.Fields.Row(); r["POSTING_NUMBER"] = n; s.Rows.Add(r); }
            h.Save(); s.Save();
            PostingNumber = int.Parse(n);
            return true;
        }

        // Allocates an amount between two postings; neither may be allocated beyond its total (net + tax of its splits).
        public bool AllocatePayment(int debit, int credit, double amount, DateTime date)
        {
            var splits = Load("SplitData").Rows;
            var done = Load("Allocation");
            Func<int, double> open = n => splits.Where(r => r.Get("POSTING_NUMBER") == n.ToString()).Sum(r => Table.Num(r.Get("NET_AMOUNT")) + Table.Num(r.Get("TAX_AMOUNT")))
                - done.Rows.Where(r => r.Get("DEBIT") == n.ToString() || r.Get("CREDIT") == n.ToString()).Sum(r => Table.Num(r.Get("AMOUNT")));
            if (!Load("TransactionPost").Rows.Exists(r => r.Get("POSTING_NUMBER") == debit.ToString()) || !Load("TransactionPost").Rows.Exists(r => r.Get("POSTING_NUMBER") == credit.ToString()))
                return Sdo.Fail("Transaction not found");
            if (amount <= 0 || amount > open(debit) + 0.005 || amount > open(credit) + 0.005) return Sdo.Fail("Amount exceeds the outstanding value");
            var a = Table.NewRow();
            a["DEBIT"] = debit.ToString(); a["CREDIT"] = credit.ToString(); a["AMOUNT"] = Table.Text(amount); a["DATE"] = Table.Text(date);
            done.Rows.Add(a);
            done.Save();
            return true;
        }
    }

    public class InvoicePost : SdoObject
    {
        public InvoiceType Type { get; set; }
        public HeaderData Header { get; } = new HeaderData();
        public Items<InvoiceItem> Items { get; } = new Items<InvoiceItem>();
        public int GetNextNumber() => Load("InvoiceRecord").Max("INVOICE_NUMBER") + 1;

        public bool Update()
        {
            Table h = Load("InvoiceRecord"), s = Load("InvoiceItem");
            var row = Header.Fields.Row();
            var n = row.Get("INVOICE_NUMBER");
            if (n == "" || h.Rows.Exists(r => r.Get("INVOICE_NUMBER") == n)) return Sdo.Fail("Invoice number " + n + " is not free");
            if (Items.List.Count == 0) return Sdo.Fail("An invoice needs at least one item");
            row["TYPE"] = Table.Text(Type);
            h.Rows.Add(row);
            foreach (var item in Items.List) { var r = item.Fields.Row(); r["INVOICE_NUMBER"] = n; s.Rows.Add(r); }
            h.Save(); s.Save();
            return true;
        }
    }
}
