// STAND-IN for Microsoft SQL Server, for runs and tests of DORRINOR on machines without SQL Server.
// A small TDS 7.4 server on 127.0.0.1 speaking enough of the protocol for System.Data.SqlClient: PRELOGIN without
// encryption, LOGIN7 with a SQL login, SQL batches, RPC sp_executesql, begin/commit/rollback requests. The SQL goes to
// SQLite (one SQLite connection per client connection); only the T-SQL forms SQLite lacks are rewritten (see Rewrite).
// Usage: dotnet SqlServer.dll <port> <database-file> <user> <password> <schema.sql>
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
using Microsoft.Data.Sqlite;
using SQLitePCL;

static class Program
{
    internal static string DbFile, User, Password;

    static void Main(string[] a)
    {
        if (a.Length != 5) { Console.Error.WriteLine("usage: dotnet SqlServer.dll <port> <database-file> <user> <password> <schema.sql>"); Environment.Exit(2); }
        DbFile = Path.GetFullPath(a[1]); User = a[2]; Password = a[3];
        if (!File.Exists(DbFile))
        {
            var s = new Session(null);
            string err = s.Run(new W(), "PRAGMA journal_mode=WAL;\n" + File.ReadAllText(a[4]), Session.NoParams(), false);
            s.Close();
            if (err != null) { File.Delete(DbFile); Console.Error.WriteLine("schema: " + err); Environment.Exit(1); }
        }
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(a[0]));
        listener.Start();
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + a[0]);
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new Session(client).Serve()) { IsBackground = true }.Start();
        }
    }
}

// TDS token stream writer (little-endian).
class W
{
    public MemoryStream S = new MemoryStream();
    public long LastDone = -1;
    public void B(int v) => S.WriteByte((byte)v);
    public void U16(int v) { B(v); B(v >> 8); }
    public void U32(long v) { U16((int)v); U16((int)(v >> 16)); }
    public void U64(long v) { U32(v); U32(v >> 32); }
    public void Bytes(byte[] b) => S.Write(b, 0, b.Length);
    public void BStr(string s) { B(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void Tok(int t, Action body) { B(t); long p = S.Position; U16(0); body(); long e = S.Position; S.Position = p; U16((int)(e - p - 2)); S.Position = e; }
    public void Done(int t, int status, int cmd, long count) { B(t); LastDone = S.Position; U16(status); U16(cmd); U64(count); }
    public void Env(int type, string nv, string ov) => Tok(0xE3, () => { B(type); BStr(nv); BStr(ov); });
    public void Error(int number, int cls, string msg) => Tok(0xAA, () =>
    {
        U32(number); B(1); B(cls); U16(msg.Length); Bytes(Encoding.Unicode.GetBytes(msg)); BStr("SqlServer stand-in"); BStr(""); U32(1);
    });
}

// Request reader.
class R
{
    readonly byte[] d; public int P;
    public R(byte[] d) { this.d = d; }
    public bool More => P < d.Length;
    public int Peek => d[P];
    public int B() => d[P++];
    public int U16() { P += 2; return d[P - 2] | d[P - 1] << 8; }
    public uint U32() { P += 4; return BitConverter.ToUInt32(d, P - 4); }
    public ulong U64() { P += 8; return BitConverter.ToUInt64(d, P - 8); }
    public byte[] Take(int n) { var b = new byte[n]; Array.Copy(d, P, b, 0, n); P += n; return b; }
    public string Str(int chars) => Encoding.Unicode.GetString(Take(chars * 2));
    public void SkipAllHeaders() => P = (int)BitConverter.ToUInt32(d, 0);
    public byte[] Plp() // PLP value: total length, chunks, zero terminator; null when the total is all ones
    {
        if (U64() == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (int n; (n = (int)U32()) != 0;) ms.Write(Take(n));
        return ms.ToArray();
    }
}

class Session
{
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    static readonly DateTime Base = new DateTime(1900, 1, 1);
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static long tranCounter;
    readonly TcpClient tcp; NetworkStream net; readonly SqliteConnection db; int packetSize = 4096; long tran;
    enum K { Int, Big, Bit, Date, Flt, Str, Max }

    public Session(TcpClient tcp)
    {
        this.tcp = tcp;
        db = new SqliteConnection("Data Source=" + Program.DbFile + ";Pooling=False");
        db.Open();
        // GETDATE() returns the local time as text, rounded to datetime precision. SQL Server
        // returns a datetime value, whereas here comparisons and arithmetic on it follow SQLite's
        // rules for text.
        db.CreateFunction("GETDATE", () => Fmt(DateTime.Now));
        raw.sqlite3_busy_timeout(db.Handle, 30000);
    }

    public static Dictionary<string, object> NoParams() => new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
    public void Close() => db.Dispose();

    public void Serve()
    {
        bool loggedIn = false;
        try
        {
            using (tcp) using (db)
            {
                net = tcp.GetStream();
                while (true)
                {
                    var msg = ReadMessage(out int type); var w = new W();
                    // The PRELOGIN reply always offers ENCRYPT_NOT_SUP, whatever the client asked
                    // for, so no TLS is negotiated. SQL Server can encrypt the login or the whole
                    // connection.
                    if (type == 0x12) w.Bytes(new byte[] { 0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, 0xFF,
                                                           11, 0, 0x0C, 0x38, 0, 0, /* ENCRYPT_NOT_SUP */ 2, 0, 0, 0, 0, 0, 0 });
                    else if (type == 0x10) { loggedIn = Login(msg, w); if (!loggedIn) { Send(w); return; } }
                    else if (!loggedIn) return;
                    else
                        try
                        {
                            // Each request runs to its end before the next message is read. An
                            // attention therefore only gets its acknowledging DONE and has nothing
                            // left to cancel, whereas SQL Server stops the batch that is running.
                            if (type == 0x01) Batch(msg, w);
                            else if (type == 0x03) Rpc(msg, w);
                            else if (type == 0x0E) Tm(msg, w);
                            else if (type == 0x06) w.Done(0xFD, 0x20, 0, 0); // attention acknowledged
                            else return;
                        }
                        catch (Exception e) { w = new W(); w.Error(50000, 16, e.Message); w.Done(0xFD, 2, 0, 0); }
                    Send(w);
                }
            }
        }
        catch (IOException) { } // the client closed the connection
    }

    byte[] ReadMessage(out int type)
    {
        var ms = new MemoryStream(); var h = new byte[8];
        while (true)
        {
            net.ReadExactly(h);
            type = h[0];
            var b = new byte[(h[2] << 8 | h[3]) - 8];
            net.ReadExactly(b); ms.Write(b);
            if ((h[1] & 1) != 0) return ms.ToArray();
        }
    }

    void Send(W w)
    {
        var data = w.S.ToArray(); int max = packetSize - 8, id = 1;
        for (int off = 0; ; off += max)
        {
            int n = Math.Min(max, data.Length - off); bool last = off + n >= data.Length;
            net.Write(new byte[] { 4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 0x34, (byte)id++, 0 });
            net.Write(data, off, n);
            if (last) break;
        }
    }

    bool Login(byte[] d, W w)
    {
        int O(int i) => BitConverter.ToUInt16(d, i);
        string F(int i) => Encoding.Unicode.GetString(d, O(i), O(i + 2) * 2);
        var pw = new byte[O(46) * 2];
        for (int k = 0; k < pw.Length; k++) { int b = d[O(44) + k] ^ 0xA5; pw[k] = (byte)(b << 4 | b >> 4); }
        string user = F(40), database = F(68);
        // Only the one user and password given on the command line can log in.
        if (!string.Equals(user, Program.User, StringComparison.OrdinalIgnoreCase) || Encoding.Unicode.GetString(pw) != Program.Password)
        {
            w.Error(18456, 14, "Login failed for user '" + user + "'."); w.Done(0xFD, 2, 0, 0);
            return false;
        }
        int size = BitConverter.ToInt32(d, 8);
        packetSize = size >= 512 && size <= 32767 ? size : 4096;
        // The database named in LOGIN7 is echoed back without any check, and every client works in
        // the one SQLite file. SQL Server refuses a login to a database it does not have.
        w.Env(1, database.Length > 0 ? database : "master", "master");
        w.Tok(0xE3, () => { w.B(7); w.B(5); w.Bytes(Collation); w.B(0); });
        w.Env(2, "us_english", "");
        w.Tok(0xAD, () => { w.B(1); w.Bytes(new byte[] { 0x74, 0, 0, 4 }); w.BStr("Microsoft SQL Server"); w.Bytes(new byte[] { 11, 0, 0x0C, 0x38 }); });
        w.Env(4, packetSize.ToString(Inv), "4096");
        w.Done(0xFD, 0, 0, 0);
        return true;
    }

    void Batch(byte[] msg, W w)
    {
        var r = new R(msg); r.SkipAllHeaders();
        // Every failing statement is reported as error 50000, class 16, with SQLite's message. SQL
        // Server gives each error its own number, such as 2627 for a duplicate key.
        string err = Run(w, r.Str((msg.Length - r.P) / 2), NoParams(), false);
        if (err != null) { w.Error(50000, 16, err); w.Done(0xFD, 2, 0, 0); }
        else if (w.LastDone < 0) w.Done(0xFD, 0, 0, 0);
        else w.S.GetBuffer()[w.LastDone] &= 0xFE; // the last statement's DONE ends the batch
    }

    void Rpc(byte[] msg, W w)
    {
        var r = new R(msg); r.SkipAllHeaders();
        while (r.More)
        {
            int n = r.U16();
            string proc = n == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "#proc") : r.Str(n);
            r.U16(); // option flags
            var args = new List<KeyValuePair<string, object>>();
            while (r.More && r.Peek < 0x80) { string name = r.Str(r.B()); r.B(); args.Add(new KeyValuePair<string, object>(name, Param(r))); }
            if (r.More) r.B(); // batch separator
            string err;
            // Only sp_executesql runs, whether named or given as procedure id 10; any other
            // procedure gives an error, where SQL Server would execute it. The second argument,
            // the parameter declarations, is skipped, so values bind by name with no declared
            // types, and no OUTPUT values come back.
            if (Regex.IsMatch(proc, @"^((\[?sys\]?|\[?dbo\]?)\.)?\[?sp_executesql\]?$", RegexOptions.IgnoreCase) && args.Count > 0)
            {
                var ps = NoParams();
                foreach (var p in args.Skip(2)) ps[p.Key] = p.Value;
                err = Run(w, (string)args[0].Value, ps, true);
            }
            else err = "Could not find stored procedure '" + proc + "'.";
            if (err != null) w.Error(50000, 16, err);
            else { w.B(0x79); w.U32(0); } // RETURNSTATUS 0
            w.Done(0xFE, (err != null ? 2 : 0) | (r.More ? 1 : 0), 0, 0);
        }
    }

    // Transaction manager request: begin (5), commit (7), rollback (8).
    void Tm(byte[] msg, W w)
    {
        var r = new R(msg); r.SkipAllHeaders();
        int req = r.U16(); string err = null;
        bool open = raw.sqlite3_get_autocommit(db.Handle) == 0;
        // The isolation level carried in the begin request is ignored: BEGIN IMMEDIATE is always
        // used. Transaction manager requests other than begin, commit and rollback, such as save
        // points, are refused.
        if (req == 5)
        {
            err = Run(new W(), "BEGIN IMMEDIATE", NoParams(), false);
            if (err == null) { tran = Interlocked.Increment(ref tranCounter); w.Tok(0xE3, () => { w.B(8); w.B(8); w.U64(tran); w.B(0); }); }
        }
        else if (req == 7 || req == 8)
        {
            if (open) err = Run(new W(), req == 7 ? "COMMIT" : "ROLLBACK", NoParams(), false);
            if (err == null) w.Tok(0xE3, () => { w.B(req == 7 ? 9 : 10); w.B(0); w.B(8); w.U64(tran); });
        }
        else err = "Transaction manager request " + req + " is not supported by the stand-in.";
        if (err != null) w.Error(50000, 16, err);
        w.Done(0xFD, err != null ? 2 : 0, 0, 0);
    }

    // One RPC parameter value (TYPE_INFO then value); null for NULL.
    static object Param(R r)
    {
        int t = r.B(), len;
        switch (t)
        {
            case 0x26: // INTN
                r.B(); len = r.B();
                return len == 0 ? null : len == 1 ? r.B() : len == 2 ? (long)(short)r.U16() : len == 4 ? (long)(int)r.U32() : (object)(long)r.U64();
            case 0x68: r.B(); return r.B() == 0 ? null : (object)(r.B() != 0); // BITN
            case 0x6D: // FLTN
                r.B(); len = r.B();
                return len == 0 ? null : len == 4 ? BitConverter.ToSingle(r.Take(4)) : (object)BitConverter.ToDouble(r.Take(8));
            case 0x6F: // DATETIMN
                r.B(); len = r.B();
                if (len == 0) return null;
                if (len == 4) { int day = r.U16(); return Base.AddDays(day).AddMinutes(r.U16()); }
                int days = (int)r.U32(); return FromSql(days, r.U32());
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD: // (N)VARCHAR, (N)CHAR, VARBINARY, BINARY
            {
                int max = r.U16(); if (t != 0xA5 && t != 0xAD) r.Take(5);
                byte[] b = max == 0xFFFF ? r.Plp() : (len = r.U16()) == 0xFFFF ? null : r.Take(len);
                return b == null ? null : t == 0xE7 || t == 0xEF ? Encoding.Unicode.GetString(b) : t == 0xA7 || t == 0xAF ? Encoding.Latin1.GetString(b) : (object)b;
            }
            case 0x63: case 0x23: // NTEXT, TEXT
            {
                r.U32(); r.Take(5); uint n = r.U32();
                if (n == uint.MaxValue) return null;
                var b = r.Take((int)n); return t == 0x63 ? Encoding.Unicode.GetString(b) : Encoding.Latin1.GetString(b);
            }
            default: throw new NotSupportedException("Parameter type 0x" + t.ToString("X2") + " is not supported by the stand-in.");
        }
    }

    // T-SQL forms SQLite lacks. GETDATE() itself is a function registered on each connection.
    static string Rewrite(string sql)
    {
        const RegexOptions I = RegexOptions.IgnoreCase;
        // Only these forms are translated: inline IDENTITY primary keys, whose seed and increment
        // are dropped, SCOPE_IDENTITY and @@IDENTITY, DEFAULT GETDATE() and (MAX) sizes. Any other
        // T-SQL goes to SQLite as written.
        sql = Regex.Replace(sql, @"\b(BIG)?INT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)([^,)]*?)\s*PRIMARY\s+KEY", "INTEGER PRIMARY KEY AUTOINCREMENT$2", I);
        sql = Regex.Replace(sql, @"\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "last_insert_rowid()", I);
        sql = Regex.Replace(sql, @"\bDEFAULT\s+GETDATE\s*\(\s*\)", "DEFAULT (GETDATE())", I);
        return Regex.Replace(sql, @"\(\s*MAX\s*\)", "(-1)", I); // NVARCHAR(MAX) -> NVARCHAR(-1)
    }

    // Runs the statements of sql one by one, writing each one's result set and DONE (DONEINPROC inside an RPC).
    // Returns the error message of the first failing statement, or null.
    public string Run(W w, string sql, Dictionary<string, object> ps, bool inProc)
    {
        var h = db.Handle; string tail = Rewrite(sql);
        while (tail.Trim().Length > 0)
        {
            long mark = w.S.Position;
            if (raw.sqlite3_prepare_v2(h, tail, out sqlite3_stmt st, out tail) != raw.SQLITE_OK) return raw.sqlite3_errmsg(h).utf8_to_string();
            using (st)
            {
                if (st.IsInvalid) continue; // only comments were left
                try
                {
                    for (int i = 1; i <= raw.sqlite3_bind_parameter_count(st); i++)
                    {
                        string name = raw.sqlite3_bind_parameter_name(st, i).utf8_to_string();
                        if (name == null || !ps.TryGetValue(name, out object v)) return "Must declare the scalar variable \"" + name + "\".";
                        Bind(st, i, v);
                    }
                    int cols = raw.sqlite3_column_count(st), rc; var rows = new List<object[]>();
                    while ((rc = raw.sqlite3_step(st)) == raw.SQLITE_ROW)
                    {
                        var row = new object[cols];
                        for (int i = 0; i < cols; i++) row[i] = Value(st, i);
                        rows.Add(row);
                    }
                    if (rc != raw.SQLITE_DONE) return raw.sqlite3_errmsg(h).utf8_to_string();
                    int done = inProc ? 0xFF : 0xFD;
                    if (cols > 0) { Result(w, st, cols, rows); w.Done(done, 0x11, 0xC1, rows.Count); continue; }
                    string verb = Regex.Match(raw.sqlite3_sql(st).utf8_to_string(), @"^(\s|--[^\n]*|/\*.*?\*/)*(\w+)", RegexOptions.Singleline).Groups[2].Value.ToUpperInvariant();
                    int cmd = verb == "INSERT" ? 0xC3 : verb == "UPDATE" ? 0xC5 : verb == "DELETE" ? 0xC4 : 0;
                    if (cmd != 0) w.Done(done, 0x11, cmd, raw.sqlite3_changes(h)); else w.Done(done, 0x01, 0, 0);
                }
                catch (Exception e) { w.S.SetLength(mark); w.LastDone = -1; return e.Message; }
            }
        }
        return null;
    }

    static void Bind(sqlite3_stmt st, int i, object v)
    {
        switch (v)
        {
            case null: raw.sqlite3_bind_null(st, i); break;
            case long l: raw.sqlite3_bind_int64(st, i, l); break;
            case int n: raw.sqlite3_bind_int64(st, i, n); break;
            case bool b: raw.sqlite3_bind_int64(st, i, b ? 1 : 0); break;
            case double d: raw.sqlite3_bind_double(st, i, d); break;
            case float f: raw.sqlite3_bind_double(st, i, f); break;
            case DateTime t: raw.sqlite3_bind_text(st, i, Fmt(t)); break;
            case byte[] b: raw.sqlite3_bind_blob(st, i, b); break;
            default: raw.sqlite3_bind_text(st, i, (string)v); break;
        }
    }

    static object Value(sqlite3_stmt st, int i)
    {
        switch (raw.sqlite3_column_type(st, i))
        {
            case raw.SQLITE_INTEGER: return raw.sqlite3_column_int64(st, i);
            case raw.SQLITE_FLOAT: return raw.sqlite3_column_double(st, i);
            case raw.SQLITE_TEXT: return raw.sqlite3_column_text(st, i).utf8_to_string();
            case raw.SQLITE_BLOB: return raw.sqlite3_column_blob(st, i).ToArray();
            default: return null;
        }
    }

    // COLMETADATA and ROW tokens; column types follow the declared types (INT, BIT, DATETIME, NVARCHAR(n|MAX)),
    // or, for expressions, the values (integer -> int, real -> float, else nvarchar(max)).
    static void Result(W w, sqlite3_stmt st, int cols, List<object[]> rows)
    {
        var kinds = new K[cols]; var sizes = new int[cols];
        w.B(0x81); w.U16(cols);
        for (int c = 0; c < cols; c++)
        {
            string decl = (raw.sqlite3_column_decltype(st, c).utf8_to_string() ?? "").ToUpperInvariant();
            object first = rows.Select(r => r[c]).FirstOrDefault(x => x != null);
            // Types come from SQLite's declared type text or from the first non-null value. As a
            // result, clients only ever see int, bigint, bit, float, datetime and nvarchar, and
            // blobs arrive as hex text, where SQL Server would report each column's real type.
            K k = decl.Contains("BIGINT") ? K.Big : decl.Contains("INT") ? K.Int : decl.Contains("BIT") ? K.Bit
                : decl.Contains("DATE") || decl.Contains("TIME") ? K.Date : decl.Contains("REAL") || decl.Contains("FLOA") || decl.Contains("DOUB") ? K.Flt
                : decl.Length > 0 ? K.Str : first is long ? K.Int : first is double ? K.Flt : K.Max;
            if (k == K.Int && rows.Any(r => r[c] is long l && (l < int.MinValue || l > int.MaxValue))) k = K.Big;
            var m = Regex.Match(decl, @"\((\d+)\)");
            sizes[c] = m.Success ? int.Parse(m.Groups[1].Value) : 0;
            if (k == K.Str && (sizes[c] < 1 || sizes[c] > 4000 || rows.Any(r => r[c] != null && Str(r[c]).Length > sizes[c]))) k = K.Max;
            kinds[c] = k;
            w.U32(0); w.U16(1); // user type, flags: nullable
            switch (k)
            {
                case K.Int: w.B(0x26); w.B(4); break;
                case K.Big: w.B(0x26); w.B(8); break;
                case K.Bit: w.B(0x68); w.B(1); break;
                case K.Flt: w.B(0x6D); w.B(8); break;
                case K.Date: w.B(0x6F); w.B(8); break;
                default: w.B(0xE7); w.U16(k == K.Str ? sizes[c] * 2 : 0xFFFF); w.Bytes(Collation); break;
            }
            w.BStr(raw.sqlite3_column_name(st, c).utf8_to_string());
        }
        foreach (var row in rows)
        {
            w.B(0xD1);
            for (int c = 0; c < cols; c++)
            {
                object v = row[c];
                if (v == null) { if (kinds[c] == K.Max) w.U64(-1); else if (kinds[c] == K.Str) w.U16(0xFFFF); else w.B(0); continue; }
                switch (kinds[c])
                {
                    case K.Int: w.B(4); w.U32(Convert.ToInt64(v, Inv)); break;
                    case K.Big: w.B(8); w.U64(Convert.ToInt64(v, Inv)); break;
                    case K.Bit: w.B(1); w.B(Convert.ToInt64(v, Inv) != 0 ? 1 : 0); break;
                    case K.Flt: w.B(8); w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v, Inv))); break;
                    case K.Date: var (days, ticks) = ToSql(DateTime.Parse(Str(v), Inv)); w.B(8); w.U32(days); w.U32(ticks); break;
                    default:
                        var b = Encoding.Unicode.GetBytes(Str(v));
                        if (kinds[c] == K.Str) { w.U16(b.Length); w.Bytes(b); break; }
                        w.U64(b.Length); if (b.Length > 0) { w.U32(b.Length); w.Bytes(b); } w.U32(0); break;
                }
            }
        }
    }

    static string Str(object v) => v is byte[] b ? Convert.ToHexString(b) : Convert.ToString(v, Inv);

    // SQL Server datetime: days since 1900-01-01 and 1/300 seconds of the day.
    static (int, long) ToSql(DateTime t)
    {
        int days = (t.Date - Base).Days; long ticks = (long)(t.TimeOfDay.Ticks / 10000.0 * 0.3 + 0.5);
        return ticks >= 25920000 ? (days + 1, 0) : (days, ticks);
    }
    static DateTime FromSql(int days, long ticks) => Base.AddDays(days).AddTicks((long)(ticks / 0.3 + 0.5) * 10000);
    // Datetimes are stored as sortable text, at SQL Server's datetime precision.
    static string Fmt(DateTime t) { var (d, s) = ToSql(t); return FromSql(d, s).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv); }
}
