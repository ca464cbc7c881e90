// Plain stand-in for a Microsoft SQL Server: a TDS 7.4 endpoint on 127.0.0.1:<port> for System.Data.SqlClient
// (pre-login without encryption, login, SQL batches, RPC calls of stored procedures and sp_executesql with
// parameters, result sets, return status, output values, errors, begin/commit/rollback). The data lives in a
// SQLite file (Debian's Mono.Data.Sqlite). The procedures come from a T-SQL schema file; its other statements
// run once, when the database file is new. T-SQL is carried over to SQLite for the subset the schema and the
// callers' text SQL use: brackets, @variables, SCOPE_IDENTITY()/@@IDENTITY, GETDATE(), ISNULL, TOP n,
// CONVERT(varchar(n), x, 120), IDENTITY columns, EXEC, RETURN, DECLARE/SET @v; one connection, one session.
// Usage: SqlServerStandIn.exe <port> <sqlite file> <schema .sql>
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    class Proc { public string Body; public List<string[]> Pars = new List<string[]>(); }
    class Arg { public string N; public object V; public bool Out, Def; public int K; }
    class SqlError : Exception { public int Num; public SqlError(int n, string m) : base(m) { Num = n; } }

    class Session
    {
        internal static readonly Dictionary<string, Proc> Procs = new Dictionary<string, Proc>(StringComparer.OrdinalIgnoreCase);
        internal static string File;
        static long seq;
        const RegexOptions I = RegexOptions.IgnoreCase | RegexOptions.Singleline;
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static readonly Encoding U = Encoding.Unicode, A = Encoding.GetEncoding(1252);
        static readonly DateTime Z = new DateTime(1900, 1, 1);
        // TYPE_INFO of int, bigint, bit, datetime, float, nvarchar(max), varbinary(max)
        static readonly byte[][] TI = { new byte[] { 0x26, 4 }, new byte[] { 0x26, 8 }, new byte[] { 0x68, 1 }, new byte[] { 0x6F, 8 },
            new byte[] { 0x6D, 8 }, new byte[] { 0xE7, 0xFF, 0xFF, 9, 4, 0xD0, 0, 0x34 }, new byte[] { 0xA5, 0xFF, 0xFF } };

        readonly Stream net;
        internal readonly SqliteConnection Db;
        readonly MemoryStream o = new MemoryStream();
        readonly BinaryWriter w;
        long tran;
        int lastDone = -1, lastTok;

        static void Main(string[] a)
        {
            if (a.Length < 3) { Console.Error.WriteLine("usage: SqlServerStandIn.exe <port> <sqlite file> <schema .sql>"); Environment.Exit(2); }
            File = a[1];
            bool fresh = !System.IO.File.Exists(File) || new FileInfo(File).Length == 0;
            var s = new Session(null);
            s.Exec("PRAGMA journal_mode=WAL");
            foreach (var b in Regex.Split(NoComments(System.IO.File.ReadAllText(a[2])), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
            {
                var m = Regex.Match(b, @"^\s*CREATE\s+PROC(?:EDURE)?\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?(.*?)\bAS\b(.*)$", I);
                if (m.Success)
                {
                    var p = new Proc { Body = Regex.Replace(m.Groups[3].Value, @"^\s*BEGIN\b(.*)\bEND\s*;?\s*$", "$1", I) };
                    foreach (Match q in Regex.Matches(m.Groups[2].Value, @"@(\w+)\s+\w+(?:\s*\([^)]*\))?(?:\s*=\s*('(?:[^']|'')*'|[^\s,)]+))?(\s+OUT(?:PUT)?\b)?", I))
                        p.Pars.Add(new[] { q.Groups[1].Value, q.Groups[2].Success ? q.Groups[2].Value : null });
                    Procs[m.Groups[1].Value] = p;
                }
                else if (fresh && b.Trim() != "") s.Run(b, new Dictionary<string, object>(), false);
            }
            s.Db.Dispose();
            var l = new TcpListener(IPAddress.Loopback, int.Parse(a[0]));
            l.Start();
            Console.WriteLine("SqlServerStandIn listening on 127.0.0.1:" + a[0]);
            while (true)
            {
                var c = l.AcceptTcpClient();
                new Thread(() => new Session(c.GetStream()).Serve()) { IsBackground = true }.Start();
            }
        }

        Session(Stream s)
        {
            net = s;
            w = new BinaryWriter(o);
            Db = new SqliteConnection("Data Source=" + File);
            Db.Open();
            Exec("PRAGMA busy_timeout=10000");
        }

        void Serve()
        {
            try
            {
                for (; ; )
                {
                    int type = 0, st = 0;
                    var m = new MemoryStream();
                    var h = new byte[8];
                    do
                    {
                        if (!Fill(h)) return;
                        type = h[0]; st |= h[1];
                        var b = new byte[(h[2] << 8 | h[3]) - 8];
                        if (!Fill(b)) return;
                        m.Write(b, 0, b.Length);
                    } while ((h[1] & 1) == 0);
                    var p = m.ToArray();
                    if ((st & 0x18) != 0 && tran != 0) { Exec("ROLLBACK"); tran = 0; }
                    try
                    {
                        switch (type)
                        {
                            case 0x12: w.Write(new byte[] { 0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF, 11, 0, 0, 0, 0, 0, 2, 0, 0 }); break;
                            case 0x10: Login(p); break;
                            case 0x01: Run(U.GetString(p, Head(p), p.Length - Head(p)), new Dictionary<string, object>(), false); break;
                            case 0x03: Rpc(p); break;
                            case 0x0E: Tm(p); break;
                            case 0x06: Done(0xFD, 0x20, 0, -1); break;
                            default: return;
                        }
                    }
                    catch (Exception e) { Err(e); Done(0xFD, 2, 0, -1); }
                    if ((type == 1 || type == 0x0E) && lastTok != 0xFD) Done(0xFD, 0, 0, -1);
                    Flush();
                }
            }
            catch (Exception) { }
            finally { Db.Dispose(); net.Dispose(); }
        }

        bool Fill(byte[] b)
        {
            for (int i = 0, n; i < b.Length; i += n) if ((n = net.Read(b, i, b.Length - i)) <= 0) return false;
            return true;
        }

        void Flush()
        {
            var b = o.ToArray();
            if (lastDone >= 0) b[lastDone] &= 0xFE;
            o.SetLength(0); lastDone = -1; lastTok = 0;
            for (int i = 0, id = 1; i < b.Length; id++)
            {
                int n = Math.Min(4088, b.Length - i);
                net.Write(new byte[] { 4, (byte)(i + n >= b.Length ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0, (byte)id, 0 }, 0, 8);
                net.Write(b, i, n);
                i += n;
            }
        }

        static int Head(byte[] p) { return BitConverter.ToInt32(p, 0); }
        void B(int v) { w.Write((byte)v); }
        void S(int v) { w.Write((ushort)v); }
        void BVar(string s) { B(s.Length); w.Write(U.GetBytes(s)); }

        void Done(int tok, int st, int cmd, long n)
        {
            B(tok); lastTok = tok; lastDone = (int)o.Position;
            S(st | 1 | (n >= 0 ? 0x10 : 0)); S(cmd); w.Write(Math.Max(n, 0));
        }

        void Env(int type, byte[] nw, byte[] old)
        {
            B(0xE3); S(3 + nw.Length + old.Length); B(type); B(nw.Length); w.Write(nw); B(old.Length); w.Write(old);
        }

        void Err(Exception e)
        {
            int num = e is SqlError ? ((SqlError)e).Num : 50000;
            var t = Regex.Replace(e.Message, @"^SQLite error\s+", "");
            var m = U.GetBytes(t);
            Console.Error.WriteLine("error " + num + ": " + t);
            B(0xAA); S(4 + 1 + 1 + 2 + m.Length + 1 + 6 + 1 + 4); w.Write(num); B(1); B(16);
            S(t.Length); w.Write(m); BVar("SQL"); B(0); w.Write(1);
        }

        void Login(byte[] p)
        {
            string db = U.GetString(p, BitConverter.ToUInt16(p, 68), BitConverter.ToUInt16(p, 70) * 2);
            var d = U.GetBytes(db);
            B(0xE3); S(3 + d.Length + 12); B(1); B(db.Length); w.Write(d); BVar("master");
            Env(7, TI[5].Skip(3).ToArray(), new byte[0]);
            var pn = U.GetBytes("SqlServerStandIn");
            B(0xAD); S(1 + 4 + 1 + pn.Length + 4); B(1); w.Write(new byte[] { 0x74, 0, 0, 4 }); B(pn.Length / 2); w.Write(pn);
            w.Write(new byte[] { 11, 0, 0, 0 });
            Done(0xFD, 0, 0, -1);
        }

        void Tm(byte[] p)
        {
            int rt = BitConverter.ToUInt16(p, Head(p));
            var none = new byte[0];
            if (rt == 5)
            {
                if (tran == 0) { Exec("BEGIN"); tran = Interlocked.Increment(ref seq); }
                Env(8, BitConverter.GetBytes(tran), none);
            }
            else if (rt == 7 || rt == 8)
            {
                var old = BitConverter.GetBytes(tran);
                if (tran != 0) Exec(rt == 7 ? "COMMIT" : "ROLLBACK");
                tran = 0;
                Env(rt + 2, none, old);
            }
            else throw new SqlError(50000, "Transaction request " + rt + " is not supported.");
        }

        void Rpc(byte[] p)
        {
            var r = new BinaryReader(new MemoryStream(p));
            r.BaseStream.Position = Head(p);
            while (r.BaseStream.Position < p.Length)
            {
                int nl = r.ReadUInt16();
                string name = nl == 0xFFFF ? (r.ReadUInt16() == 10 ? "sp_executesql" : "?") : U.GetString(r.ReadBytes(nl * 2));
                r.ReadUInt16();
                var args = new List<Arg>();
                while (r.BaseStream.Position < p.Length)
                {
                    int c = r.ReadByte();
                    if (c == 0x80 || c == 0xFF) break;
                    var a = new Arg { N = U.GetString(r.ReadBytes(c * 2)) };
                    int st = r.ReadByte();
                    a.Out = (st & 1) != 0; a.Def = (st & 2) != 0;
                    a.V = Read(r, out a.K);
                    args.Add(a);
                }
                Call(name, args);
            }
        }

        // One parameter value: TYPE_INFO, then the value; gives the kind (index into TI) for an output value
        static object Read(BinaryReader r, out int k)
        {
            int t = r.ReadByte(), len;
            k = t == 0x68 ? 2 : t == 0x6F ? 3 : t == 0x6D || t == 0x6A || t == 0x6C || t == 0x6E ? 4 : t == 0xA5 || t == 0xAD || t == 0x22 ? 6 : 5;
            byte[] b;
            switch (t)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x6E: case 0x6A: case 0x6C: case 0x24:
                    int max = r.ReadByte(), scale = 0;
                    if (t == 0x26) k = max == 8 ? 1 : 0;
                    if (t == 0x6A || t == 0x6C) { r.ReadByte(); scale = r.ReadByte(); }
                    if ((len = r.ReadByte()) == 0) return null;
                    b = r.ReadBytes(len);
                    switch (t)
                    {
                        case 0x26: return len == 1 ? b[0] : len == 2 ? BitConverter.ToInt16(b, 0) : len == 4 ? BitConverter.ToInt32(b, 0) : BitConverter.ToInt64(b, 0);
                        case 0x68: return (long)b[0];
                        case 0x6D: return len == 4 ? BitConverter.ToSingle(b, 0) : BitConverter.ToDouble(b, 0);
                        case 0x6F:
                            var d = len == 4 ? Z.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                                : Z.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3));
                            return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv);
                        case 0x6E: return (len == 4 ? BitConverter.ToInt32(b, 0) : (long)BitConverter.ToInt32(b, 0) << 32 | BitConverter.ToUInt32(b, 4)) / 10000.0;
                        case 0x24: return new Guid(b).ToString();
                        default:
                            var n = new int[4];
                            Buffer.BlockCopy(b, 1, n, 0, Math.Min(16, len - 1));
                            return (double)new decimal(n[0], n[1], n[2], b[0] == 0, (byte)scale);
                    }
                case 0xA7: case 0xAF: case 0xE7: case 0xEF: case 0xA5: case 0xAD:
                    len = r.ReadUInt16();
                    if (k == 5) r.ReadBytes(5);
                    if (len == 0xFFFF)
                    {
                        if (r.ReadUInt64() == ulong.MaxValue) return null;
                        var m = new MemoryStream();
                        for (int c; (c = r.ReadInt32()) > 0;) m.Write(r.ReadBytes(c), 0, c);
                        b = m.ToArray();
                    }
                    else if ((len = r.ReadUInt16()) == 0xFFFF) return null;
                    else b = r.ReadBytes(len);
                    break;
                case 0x22: case 0x23: case 0x63:
                    r.ReadInt32();
                    if (k == 5) r.ReadBytes(5);
                    if ((len = r.ReadInt32()) < 0) return null;
                    b = r.ReadBytes(len);
                    break;
                default: throw new SqlError(50000, "Parameter type 0x" + t.ToString("X2") + " is not supported.");
            }
            return k == 6 ? (object)b : (t == 0xE7 || t == 0xEF || t == 0x63 ? U : A).GetString(b);
        }

        static string Key(string n) { return n.TrimStart('@').ToLowerInvariant(); }

        // A stored procedure (or sp_executesql) with its arguments: its results, RETURNSTATUS, output values, DONEPROC
        void Call(string name, List<Arg> args)
        {
            try
            {
                var v = new Dictionary<string, object>();
                int rs = 0;
                if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    foreach (var a in args.Skip(2)) v[Key(a.N)] = a.V;
                    Run((string)args[0].V, v, true);
                }
                else
                {
                    Proc pr;
                    if (!Procs.TryGetValue(name.Trim('[', ']'), out pr)) throw new SqlError(2812, "Could not find stored procedure '" + name + "'.");
                    foreach (var a in args.Where(a => a.N != "" && !pr.Pars.Any(q => Key(q[0]) == Key(a.N))))
                        throw new SqlError(8145, a.N + " is not a parameter for procedure " + name + ".");
                    for (int i = 0; i < pr.Pars.Count; i++)
                    {
                        var q = pr.Pars[i];
                        var a = args.FirstOrDefault(x => Key(x.N) == Key(q[0])) ?? (i < args.Count && args[i].N == "" ? args[i] : null);
                        if (a != null && !a.Def) v[Key(q[0])] = a.V;
                        else if (q[1] != null) v[Key(q[0])] = Scalar(q[1], v);
                        else throw new SqlError(201, "Procedure or function '" + name + "' expects parameter '@" + q[0] + "', which was not supplied.");
                    }
                    rs = Run(pr.Body, v, true) ?? 0;
                }
                B(0x79); w.Write(rs);
                for (int i = 0; i < args.Count; i++)
                {
                    var a = args[i];
                    if (!a.Out) continue;
                    object x;
                    v.TryGetValue(Key(a.N), out x);
                    B(0xAC); S(i); BVar(a.N); B(1); w.Write(0); S(0); w.Write(TI[a.K]); Val(a.K, x);
                }
                Done(0xFE, 0, 0, -1);
            }
            catch (Exception e) { Err(e); Done(0xFE, 2, 0, -1); }
        }

        // Runs T-SQL statements (a batch or a procedure body); gives the RETURN value, if any
        int? Run(string sql, Dictionary<string, object> v, bool inProc)
        {
            foreach (var s0 in Regex.Split(NoComments(sql), ";(?=(?:[^']*'[^']*')*[^']*$)"))
            {
                var s = s0.Trim();
                Match m;
                if (s == "") continue;
                if ((m = Regex.Match(s, @"^RETURN\b(.*)$", I)).Success)
                    return m.Groups[1].Value.Trim() == "" ? 0 : Convert.ToInt32(Scalar(m.Groups[1].Value, v));
                if ((m = Regex.Match(s, @"^EXEC(?:UTE)?\s+\[?(\w+)\]?\s*(.*)$", I)).Success)
                {
                    var args = new List<Arg>();
                    foreach (var x in Regex.Split(m.Groups[2].Value, ",(?=(?:[^']*'[^']*')*[^']*$)").Where(x => x.Trim() != ""))
                    {
                        var g = Regex.Match(x.Trim(), @"^(?:(@\w+)\s*=\s*)?(.*?)(\s+OUT(?:PUT)?)?$", I).Groups;
                        args.Add(new Arg { N = g[1].Value, V = Scalar(g[2].Value, v), K = 5 });
                    }
                    Call(m.Groups[1].Value, args);
                    continue;
                }
                if ((m = Regex.Match(s, @"^(?:DECLARE|SET)\s+@(\w+)(?:\s+\w+(?:\s*\([^)]*\))?)?\s*(?:=\s*(.*))?$", I)).Success)
                {
                    v[m.Groups[1].Value.ToLowerInvariant()] = m.Groups[2].Success ? Scalar(m.Groups[2].Value, v) : null;
                    continue;
                }
                if (Regex.IsMatch(s, @"^SET\s", I)) continue;
                using (var c = Cmd(s, v))
                using (var r = c.ExecuteReader())
                    if (r.FieldCount > 0) Result(r, inProc);
                    else Done(inProc ? 0xFF : 0xFD, 0, 0, r.RecordsAffected);
            }
            return null;
        }

        static string NoComments(string s)
        {
            return Regex.Replace(s, @"('(?:[^']|'')*')|--[^\n]*|/\*.*?\*/", m => m.Groups[1].Success ? m.Value : " ", RegexOptions.Singleline);
        }

        // T-SQL to SQLite, outside string literals
        static string Tr(string s)
        {
            bool table = Regex.IsMatch(s, @"^\s*CREATE\s+TABLE", I);
            string top = null, s0 = s;
            s = Regex.Replace(s, @"('(?:[^']|'')*')|[^']+", m =>
            {
                if (m.Groups[1].Success) return m.Value;
                var x = m.Value;
                if (table)
                {
                    x = Regex.Replace(x, @"\b(?:big)?int\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+NOT\s+NULL)?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", I);
                    x = Regex.Replace(x, @"\b(n?(?:var)?char)\b\s*(\(\s*(?:\d+|max)\s*\))?", "$1$2 COLLATE NOCASE", I);
                }
                if (m.Index + m.Length < s0.Length) x = Regex.Replace(x, @"(?<![\w@])N$", "");
                x = Regex.Replace(x, @"\(\s*max\s*\)", "", I);
                x = Regex.Replace(x, @"@@IDENTITY\b|\bSCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", I);
                x = Regex.Replace(x, @"\bGETDATE\s*\(\s*\)", "strftime('%Y-%m-%d %H:%M:%f','now','localtime')", I);
                x = Regex.Replace(x, @"\bISNULL\s*\(", "IFNULL(", I);
                x = Regex.Replace(x, @"\bCONVERT\s*\(\s*n?(?:var)?char\s*\(\s*(\d+)\s*\)\s*,\s*([^,()]+?)\s*,\s*12[01]\s*\)", "substr($2,1,$1)", I);
                x = Regex.Replace(x, @"\bTOP\s*\(?\s*(\d+)\s*\)?", t => { top = t.Groups[1].Value; return ""; }, I);
                return Regex.Replace(x, @"@(\w+)", t => "@" + t.Groups[1].Value.ToLowerInvariant());
            });
            return top == null ? s : s + " LIMIT " + top;
        }

        SqliteCommand Cmd(string s, Dictionary<string, object> v)
        {
            var c = Db.CreateCommand();
            c.CommandText = Tr(s);
            foreach (var p in v) c.Parameters.Add(new SqliteParameter("@" + p.Key, p.Value ?? DBNull.Value));
            return c;
        }

        object Scalar(string e, Dictionary<string, object> v)
        {
            using (var c = Cmd("SELECT " + e, v)) { var x = c.ExecuteScalar(); return x is DBNull ? null : x; }
        }

        void Exec(string s) { using (var c = Cmd(s, new Dictionary<string, object>())) c.ExecuteNonQuery(); }

        // A result set: COLMETADATA from the declared column types (or the values), ROWs, DONE(INPROC) with the count
        void Result(SqliteDataReader r, bool inProc)
        {
            int n = r.FieldCount;
            var rows = new List<object[]>();
            while (r.Read())
            {
                var x = new object[n];
                for (int i = 0; i < n; i++) x[i] = r.IsDBNull(i) ? null : r.GetValue(i);
                rows.Add(x);
            }
            var k = new int[n];
            B(0x81); S(n);
            for (int i = 0; i < n; i++)
            {
                string d = r.GetDataTypeName(i) ?? "";
                var t = d != "" ? r.GetFieldType(i) : (rows.Select(x => x[i]).FirstOrDefault(x => x != null) ?? "").GetType();
                k[i] = t == typeof(bool) ? 2 : t == typeof(DateTime) ? 3 : t == typeof(long) ? (d.IndexOf("big", StringComparison.OrdinalIgnoreCase) >= 0 ? 1 : 0)
                    : t == typeof(int) || t == typeof(short) || t == typeof(byte) ? 0 : t == typeof(double) || t == typeof(float) || t == typeof(decimal) ? 4
                    : t == typeof(byte[]) ? 6 : 5;
                w.Write(0); S(1); w.Write(TI[k[i]]); BVar(r.GetName(i));
            }
            foreach (var x in rows)
            {
                B(0xD1);
                for (int i = 0; i < n; i++) Val(k[i], x[i]);
            }
            Done(inProc ? 0xFF : 0xFD, 0, 0xC1, rows.Count);
        }

        void Val(int k, object v)
        {
            if (k >= 5)
            {
                if (v == null) { w.Write(-1L); return; }
                var b = v as byte[] ?? U.GetBytes(v is DateTime ? ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv) : Convert.ToString(v, Inv));
                w.Write((long)b.Length);
                if (b.Length > 0) { w.Write(b.Length); w.Write(b); }
                w.Write(0);
                return;
            }
            if (v == null) { B(0); return; }
            B(TI[k][1]);
            if (k == 0) w.Write(Convert.ToInt32(v));
            else if (k == 1) w.Write(Convert.ToInt64(v));
            else if (k == 2) B(Convert.ToBoolean(v) ? 1 : 0);
            else if (k == 4) w.Write(Convert.ToDouble(v));
            else
            {
                var d = Convert.ToDateTime(v, Inv);
                w.Write((d.Date - Z).Days); w.Write((uint)Math.Round((d - d.Date).TotalMilliseconds * 0.3));
            }
        }
    }
}
