// Stand-in for Sage Line 50 "Sage Data Objects" (type library SageDataObject220): the engine, workspaces, company list,
// login and field access. A company is a folder of tab-separated text files, one per record type (first line: field
// names); a data folder lists its company folders in its COMPANY file, each company names itself in SETUP.DTA and keeps
// its users (USER_NAME, PASSWORD) in Users.tsv. Third-party registration is a licence check: it is always refused.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace SageDataObject220
{
    public class SDOEngine
    {
        public Workspaces Workspaces { get; } = new Workspaces();
        public SDOError LastError => Sdo.Last;
        public Companies GetCompanies(string path) => new Companies(path);
        public bool IsRegistered => false;
        public bool Register(string serialNo, string key, string appName, string companyName, int programType) =>
            Sdo.Fail("Registration refused: this Sage Data Objects stand-in registers no third-party program.");
    }

    public class SDOError { public string Text { get; internal set; } = ""; }

    public class Workspaces
    {
        readonly List<WorkSpace> list = new List<WorkSpace>();
        public WorkSpace Add(string name) { var w = new WorkSpace(); list.Add(w); return w; }
        public void Clear() { list.ForEach(w => w.Disconnect()); list.Clear(); }
    }

    public class WorkSpace
    {
        public bool UI { get; set; }
        public string Path { get; private set; }

        public void Connect(string companyPath, string userName, string password, string uniqueId)
        {
            var dir = System.IO.Path.GetFullPath(companyPath).TrimEnd(System.IO.Path.DirectorySeparatorChar) + System.IO.Path.DirectorySeparatorChar;
            if (!Directory.Exists(dir)) throw new IOException(Sdo.Last.Text = "Company data not found: " + companyPath);
            if (!new Table(dir + "Users.tsv").Rows.Exists(r => string.Equals(r.Get("USER_NAME"), userName, StringComparison.OrdinalIgnoreCase) && r.Get("PASSWORD") == password))
                throw new UnauthorizedAccessException(Sdo.Last.Text = "Invalid logon name or password");
            Path = dir;
        }

        public void Disconnect() => Path = null;

        public object CreateObject(string name)
        {
            if (Path == null) throw new InvalidOperationException(Sdo.Last.Text = "Not connected to a company");
            var t = typeof(SdoObject).Assembly.GetTypes().FirstOrDefault(x => x.IsSubclassOf(typeof(SdoObject)) && !x.IsAbstract && string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
            if (t == null) throw new ArgumentException(Sdo.Last.Text = "Unknown object: " + name);
            var o = (SdoObject)Activator.CreateInstance(t);
            o.W = this;
            o.Open();
            return o;
        }

        internal string File(string table) => Path + table + ".tsv";
    }

    public class Companies
    {
        readonly List<Company> list;
        int i = -1;
        internal Companies(string path) => list = File.ReadAllLines(System.IO.Path.Combine(path, "COMPANY")).Where(l => l.Trim() != "").Select(l => new Company(System.IO.Path.Combine(path, l.Trim()))).ToList();
        public Company MoveFirst() { i = -1; return MoveNext(); }
        public Company MoveNext() => ++i < list.Count ? list[i] : null;
    }

    public class Company
    {
        internal Company(string dir)
        {
            Path = System.IO.Path.GetFullPath(dir).TrimEnd(System.IO.Path.DirectorySeparatorChar) + System.IO.Path.DirectorySeparatorChar;
            Name = File.Exists(Path + "SETUP.DTA") ? File.ReadLines(Path + "SETUP.DTA").FirstOrDefault() ?? "" : "Cannot open SETUP.DTA";
        }
        public string Name { get; }
        public string Path { get; }
    }

    public class Fields
    {
        readonly List<Field> list = new List<Field>();

        // By name (a field not yet in the record is added empty) or by position from 1 in the file's column order.
        public Field this[object index]
        {
            get
            {
                if (index is string s)
                {
                    var f = list.Find(x => string.Equals(x.Name, s, StringComparison.OrdinalIgnoreCase));
                    if (f == null) list.Add(f = new Field(s));
                    return f;
                }
                int i = Convert.ToInt32(index);
                return i >= 1 && i <= list.Count ? list[i - 1] : new Field(null);
            }
        }

        internal void Load(List<string> cols, Dictionary<string, string> row)
        {
            list.Clear();
            foreach (var c in cols) list.Add(new Field(c) { Value = row?.Get(c) });
        }

        internal Dictionary<string, string> Row()
        {
            var r = Table.NewRow();
            foreach (var f in list) r[f.Name] = Table.Text(f.Value);
            return r;
        }
    }

    public class Field
    {
        internal readonly string Name;
        internal Field(string name) => Name = name;
        public object Value { get; set; }
    }

    static class Sdo
    {
        internal static readonly SDOError Last = new SDOError();
        internal static bool Fail(string message) { Last.Text = message; return false; }
        internal static string Get(this Dictionary<string, string> row, string col) => row.TryGetValue(col, out var v) ? v : "";
    }

    // One record file of a company: field names, then one line per record.
    class Table
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        readonly string file;
        internal readonly List<string> Cols = new List<string>();
        internal readonly List<Dictionary<string, string>> Rows = new List<Dictionary<string, string>>();

        internal Table(string file)
        {
            this.file = file;
            if (!File.Exists(file)) return;
            var lines = File.ReadAllLines(file);
            if (lines.Length == 0) return;
            Cols.AddRange(lines[0].Split('\t'));
            foreach (var v in lines.Skip(1).Where(l => l != "").Select(l => l.Split('\t')))
            {
                var r = NewRow();
                for (int i = 0; i < Cols.Count; i++) r[Cols[i]] = i < v.Length ? v[i] : "";
                Rows.Add(r);
            }
        }

        internal static Dictionary<string, string> NewRow() => new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        internal static string Text(object v) => v == null ? "" : v is DateTime d ? d.ToString("yyyy-MM-dd", Inv) :
            Convert.ToString(v is Enum ? Convert.ToInt32(v) : v, Inv).Replace('\t', ' ').Replace('\r', ' ').Replace('\n', ' ');

        internal static double Num(string s) => s == "" ? 0 : double.Parse(s, Inv);

        internal int Max(string col) => Rows.Select(r => int.TryParse(r.Get(col), out var n) ? n : 0).DefaultIfEmpty(0).Max();

        internal void Save()
        {
            foreach (var k in Rows.SelectMany(r => r.Keys).ToList())
                if (!Cols.Contains(k, StringComparer.OrdinalIgnoreCase)) Cols.Add(k);
            File.WriteAllLines(file, new[] { string.Join("\t", Cols) }.Concat(Rows.Select(r => string.Join("\t", Cols.Select(c => r.Get(c))))));
        }
    }
}
