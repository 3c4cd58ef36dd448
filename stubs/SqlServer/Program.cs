// Stands in for SQL Server: a small TDS server that answers Mono's System.Data.SqlClient on 127.0.0.1 and does
// the work on a local MariaDB through MySqlConnector (Translate.cs turns the program's T-SQL into MariaDB's).
// Settings (argument or environment variable): --port / SQLSTANDIN_PORT (1433), --mariadb-port / MARIADB_PORT (3307),
// MARIADB_HOST (127.0.0.1), MARIADB_USER (sa), MARIADB_PASSWORD (sa), SQLSTANDIN_LOG=1 prints each statement.
using System.Net;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using System.Text.RegularExpressions;
using MySqlConnector;

namespace SqlServerStandIn;

static class Program
{
    public static string DbHost = "127.0.0.1", DbUser = "sa", DbPassword = "sa";
    public static int DbPort = 3307;
    public static bool Log;

    static string Setting(string[] args, string arg, string env, string def)
    {
        int i = Array.IndexOf(args, arg);
        if (i >= 0 && i + 1 < args.Length) return args[i + 1];
        return Environment.GetEnvironmentVariable(env) is { Length: > 0 } v ? v : def;
    }

    static void Main(string[] args)
    {
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        if (args.Length == 2 && args[0] == "--translate") // prints MariaDB's form of a T-SQL text, to check a statement
        {
            Console.WriteLine(Translator.Special(args[1]) is { } sp ? string.Join(" | ", sp) : Translator.Translate(args[1], new Dictionary<string, object>()));
            return;
        }
        int port = int.Parse(Setting(args, "--port", "SQLSTANDIN_PORT", "1433"));
        DbPort = int.Parse(Setting(args, "--mariadb-port", "MARIADB_PORT", "3307"));
        DbHost = Setting(args, "--mariadb-host", "MARIADB_HOST", "127.0.0.1");
        DbUser = Setting(args, "--mariadb-user", "MARIADB_USER", "sa");
        DbPassword = Setting(args, "--mariadb-password", "MARIADB_PASSWORD", "sa");
        Log = Environment.GetEnvironmentVariable("SQLSTANDIN_LOG") == "1";
        // The listener binds only the loopback address, so in this stub no other machine can
        // connect, unlike SQL Server, which can accept TCP connections on the machine's network
        // addresses.
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, MariaDB at {DbHost}:{DbPort}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new Session(client).Run()) { IsBackground = true }.Start();
        }
    }

    public static string ConnectionString(string database) => new MySqlConnectionStringBuilder
    {
        Server = DbHost, Port = (uint)DbPort, UserID = DbUser, Password = DbPassword, Database = database ?? "",
        AllowUserVariables = true, GuidFormat = MySqlGuidFormat.None, ConvertZeroDateTime = true,
        CharacterSet = "utf8mb4", Pooling = false, DefaultCommandTimeout = 0, AllowLoadLocalInfile = false,
    }.ConnectionString;
}

/// <summary>A column or parameter type as TDS carries it.</summary>
enum Kind { Int, BigInt, Dec, NVar, NVarMax, DateTime, Float, Real, Bit, VarBin, VarBinMax }

record Col(string Name, Kind Kind, int Len = 0, byte Prec = 0, byte Scale = 0);

class Param
{
    public string Name = "";
    public bool Output;
    public Col Type;
    public object Value;
}

/// <summary>One client connection: TDS packets in, MariaDB work, TDS tokens out.</summary>
class Session
{
    // The connection's collation: Arabic_CI_AS (LCID 0x0401, case-insensitive). SqlClient encodes varchar parameters
    // in its code page, 1256, the only one Mono offers that holds Arabic script (see Reader.Persian for what it lacks).
    static readonly byte[] Collation = { 0x01, 0x04, 0xD0, 0x00, 0x00 };
    readonly TcpClient tcp;
    NetworkStream ns;
    int packetSize = 4096;
    byte packetId;
    uint tdsVersion = 0x74000004;
    MySqlConnection db;
    string database = "";
    string dbCollation = "utf8mb4_general_ci";
    MemoryStream o = new();
    volatile MySqlCommand running;

    public Session(TcpClient tcp) { this.tcp = tcp; }

    public void Run()
    {
        try
        {
            using (tcp)
            {
                ns = tcp.GetStream();
                // Packets are read on their own thread so that an attention (cancel, timeout) can stop the running query.
                var queue = new System.Collections.Concurrent.BlockingCollection<(byte, byte[])>();
                new Thread(() =>
                {
                    try
                    {
                        for (var m = ReadMessage(); m.Item2 != null; m = ReadMessage())
                        {
                            if (m.Item1 == 0x06) try { running?.Cancel(); } catch (Exception) { }
                            queue.Add(m);
                        }
                    }
                    catch (Exception) { }
                    finally { queue.CompleteAdding(); }
                }) { IsBackground = true }.Start();
                foreach (var (type, msg) in queue.GetConsumingEnumerable())
                {
                    o = new MemoryStream();
                    try
                    {
                        switch (type)
                        {
                            case 0x12: PreLogin(); break;
                            case 0x10: if (!Login(msg)) { Flush(); return; } break;
                            case 0x01: Batch(msg); break;
                            case 0x03: Rpc(msg); break;
                            case 0x0E: Transaction(msg); break;
                            case 0x06: Done(0xFD, 0x20, 0, 0); break; // attention: acknowledged (the running query was cancelled)
                            // Packet types other than prelogin, login, SQL batch, RPC, transaction
                            // manager and attention, such as bulk load, get an error token in this
                            // stub, unlike SQL Server, which serves them.
                            default: throw new NotSupportedException($"TDS packet type {type} is not served by this stand-in.");
                        }
                    }
                    catch (Exception e) when (e is not IOException and not SocketException)
                    {
                        Console.Error.WriteLine(e);
                        o = new MemoryStream();
                        Error(50000, 16, e.Message);
                        Done(0xFD, 2, 0, 0);
                    }
                    Flush();
                }
            }
        }
        catch (Exception e) when (e is IOException or SocketException or ObjectDisposedException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally { db?.Dispose(); }
    }

    // ---------------------------------------------------------------- packets
    (byte, byte[]) ReadMessage()
    {
        var body = new MemoryStream();
        var head = new byte[8];
        byte type = 0;
        while (true)
        {
            if (!ReadExactly(head)) return (0, null);
            type = head[0];
            int len = (head[2] << 8) | head[3];
            var data = new byte[len - 8];
            if (!ReadExactly(data)) return (0, null);
            body.Write(data);
            if ((head[1] & 1) != 0) return (type, body.ToArray());
        }
    }

    bool ReadExactly(byte[] b)
    {
        int n = 0;
        while (n < b.Length) { int r = ns.Read(b, n, b.Length - n); if (r <= 0) return false; n += r; }
        return true;
    }

    void Flush()
    {
        var data = o.ToArray();
        int max = packetSize - 8, off = 0;
        do
        {
            int n = Math.Min(max, data.Length - off);
            var p = new byte[n + 8];
            p[0] = 4; p[1] = (byte)(off + n >= data.Length ? 1 : 0);
            p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[4] = 0; p[5] = 0x33; p[6] = ++packetId; p[7] = 0;
            Buffer.BlockCopy(data, off, p, 8, n);
            ns.Write(p);
            off += n;
        } while (off < data.Length);
        o = new MemoryStream();
    }

    // ---------------------------------------------------------------- writing helpers
    void U8(int v) => o.WriteByte((byte)v);
    void U16(int v) { U8(v); U8(v >> 8); }
    void U32(uint v) { U16((int)(v & 0xFFFF)); U16((int)(v >> 16)); }
    void I32(int v) => U32((uint)v);
    void U64(ulong v) { U32((uint)v); U32((uint)(v >> 32)); }
    void Raw(byte[] b) => o.Write(b);
    void BVarChar(string s) { U8(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
    void UsVarChar(string s) { U16(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }

    /// <summary>Writes a token with a 2-byte length, its body written by <paramref name="body"/>.</summary>
    void LenToken(byte token, Action body)
    {
        U8(token);
        long at = o.Position; U16(0);
        body();
        long end = o.Position, len = end - at - 2;
        o.Position = at; U16((int)len); o.Position = end;
    }

    void Done(byte token, int status, int curCmd, long count) { U8(token); U16(status); U16(curCmd); U64((ulong)count); }

    void Error(int number, int cls, string msg, byte token = 0xAA) => LenToken(token, () =>
    {
        I32(number); U8(1); U8(cls); UsVarChar(msg); BVarChar("SQLSTANDIN"); BVarChar(""); I32(1);
    });

    void EnvChange(int type, string now, string before) => LenToken(0xE3, () => { U8(type); BVarChar(now); BVarChar(before); });

    // ---------------------------------------------------------------- PRELOGIN, LOGIN7
    void PreLogin()
    {
        // VERSION 12.0.2000, ENCRYPTION NOT_SUP, INSTOPT "", MARS off.
        byte[][] opts = { new byte[] { 12, 0, 0x07, 0xD0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[] { 0 } };
        // A client that requires encryption cannot go on past this answer, unlike SQL Server,
        // which can negotiate TLS.
        byte[] ids = { 0, 1, 2, 4 };
        int off = ids.Length * 5 + 1;
        for (int i = 0; i < ids.Length; i++)
        {
            U8(ids[i]); U8(off >> 8); U8(off); U8(0); U8(opts[i].Length); off += opts[i].Length;
        }
        U8(0xFF);
        foreach (var b in opts) Raw(b);
    }

    /// <summary>
    /// The user name and password of the login are never read: each session opens MariaDB with the
    /// fixed settings of Program.ConnectionString. SQL Server, by contrast, authenticates each
    /// login and fails a bad password with 18456.
    /// </summary>
    bool Login(byte[] m)
    {
        tdsVersion = BitConverter.ToUInt32(m, 4);
        int requested = BitConverter.ToInt32(m, 8);
        string Str(int at) => Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2);
        string catalog = Str(68);
        // A catalog of master, tempdb, model or msdb, or none at all, connects with no default
        // database in this stub, where SQL Server would open that system database.
        string dbName = Regex.IsMatch(catalog, "^(|master|tempdb|model|msdb)$", RegexOptions.IgnoreCase) ? "" : catalog;
        try
        {
            db = new MySqlConnection(Program.ConnectionString(dbName));
            db.Open();
            Exec("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES,ANSI_QUOTES'), NAMES utf8mb4");
            AfterUse(dbName);
        }
        catch (MySqlException e)
        {
            Error(e.Number == 1049 ? 4060 : 18456, 14, $"Cannot open database \"{catalog}\" requested by the login. The login failed. ({e.Message})");
            Done(0xFD, 2, 0, 0);
            return false;
        }
        EnvChange(1, catalog == "" ? "master" : catalog, "master");
        Error(5701, 0, $"Changed database context to '{(catalog == "" ? "master" : catalog)}'.", 0xAB);
        LenToken(0xE3, () => { U8(7); U8(5); Raw(Collation); U8(0); });
        LenToken(0xAD, () =>
        {
            U8(1); U8((int)(tdsVersion >> 24)); U8((int)(tdsVersion >> 16)); U8((int)(tdsVersion >> 8)); U8((int)tdsVersion);
            BVarChar("Microsoft SQL Server"); U8(12); U8(0); U8(0x07); U8(0xD0);
        });
        if (requested >= 512 && requested <= 32767) packetSize = requested;
        EnvChange(4, packetSize.ToString(), "4096");
        Done(0xFD, 0, 0, 0);
        return true;
    }

    void AfterUse(string dbName)
    {
        database = dbName;
        using var c = new MySqlCommand("SELECT @@collation_database", db);
        dbCollation = c.ExecuteScalar() as string ?? "utf8mb4_general_ci";
    }

    void Exec(string sql)
    {
        if (Program.Log) Console.WriteLine($"[{database}] {sql}");
        using var c = new MySqlCommand(sql, db);
        c.ExecuteNonQuery();
    }

    // ---------------------------------------------------------------- requests
    static int SkipAllHeaders(byte[] m) => m.Length >= 4 ? BitConverter.ToInt32(m, 0) : 0;

    void Batch(byte[] m)
    {
        int at = SkipAllHeaders(m);
        string sql = Encoding.Unicode.GetString(m, at, m.Length - at);
        long count = 0;
        bool ok = RunText(sql, new List<Param>(), false, ref count);
        Done(0xFD, ok ? (count >= 0 ? 0x10 : 0) : 2, 0, Math.Max(count, 0));
    }

    void Transaction(byte[] m)
    {
        int at = SkipAllHeaders(m), req = BitConverter.ToUInt16(m, at);
        var descriptor = new byte[8];
        try
        {
            // Only begin, commit and rollback act here. Any other transaction manager request,
            // such as a savepoint, runs a statement that does nothing and reports success, unlike
            // SQL Server, which serves it. The descriptor sent back is the same for every
            // transaction.
            Exec(req == 5 ? "START TRANSACTION" : req == 7 ? "COMMIT" : req == 8 ? "ROLLBACK" : "DO 0");
            if (req == 5) { descriptor[0] = 1; LenToken(0xE3, () => { U8(8); U8(8); Raw(descriptor); U8(0); }); }
            if (req == 7 || req == 8) LenToken(0xE3, () => { U8(req == 7 ? 9 : 10); U8(0); U8(8); descriptor[0] = 1; Raw(descriptor); });
            Done(0xFD, 0, 0, 0);
        }
        catch (MySqlException e) { Error(e.Number, 16, e.Message); Done(0xFD, 2, 0, 0); }
    }

    void Rpc(byte[] m)
    {
        var r = new Reader(m, SkipAllHeaders(m));
        int nameLen = r.U16();
        // Of the procedures named by number, only sp_executesql is served. Any other number, such
        // as sp_prepare or sp_execute, becomes a CALL of a procedure named #unsupported, which
        // MariaDB rejects with an error. SQL Server serves these.
        string proc = nameLen == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "#unsupported") : r.Str(nameLen);
        r.U16(); // option flags
        var ps = new List<Param>();
        while (r.Pos < m.Length && m[r.Pos] != 0x80 && m[r.Pos] != 0xFF)
        {
            var p = new Param { Name = r.Str(r.U8()) };
            p.Output = (r.U8() & 1) != 0;
            r.Value(out p.Type, out p.Value);
            ps.Add(p);
        }
        long count = 0;
        bool ok;
        List<Param> outs = ps.Where(p => p.Output).ToList();
        if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            string sql = ps.Count > 0 ? Convert.ToString(ps[0].Value) : "";
            var values = ps.Skip(ps.Count > 1 && !ps[1].Output && (ps[1].Name == "" || ps[1].Name == "@params") ? 2 : 1).ToList();
            ok = RunText(sql, values, true, ref count);
        }
        else ok = CallProcedure(proc, ps, ref count);
        if (ok)
        {
            if (count >= 0) Done(0xFF, 0x11, 0, count);
            // The return status is always 0 in this stub, whereas SQL Server sends the value of
            // the procedure's RETURN.
            U8(0x79); I32(0);
            try { ReturnValues(outs); }
            catch (MySqlException e) { Error(e.Number, 16, e.Message); ok = false; }
        }
        Done(0xFE, ok ? 0 : 2, 0, 0);
    }

    static string VarName(Param p) => "@`" + p.Name.TrimStart('@').Replace("`", "``") + "`";

    /// <summary>SET @Name = value for each parameter, as typed MariaDB literals.</summary>
    void SetVariables(IEnumerable<Param> ps)
    {
        var sets = ps.Where(p => p.Name.TrimStart('@') != "").Select(p => VarName(p) + " = " + Literal(p.Value)).ToList();
        if (sets.Count > 0) Exec("SET " + string.Join(", ", sets));
    }

    string Literal(object v) => v switch
    {
        null or DBNull => "NULL",
        string s => "_utf8mb4 X'" + Convert.ToHexString(Encoding.UTF8.GetBytes(s)) + "' COLLATE " + dbCollation,
        byte[] b => "X'" + Convert.ToHexString(b) + "'",
        bool b => b ? "1" : "0",
        DateTime d => "TIMESTAMP'" + d.ToString("yyyy-MM-dd HH:mm:ss.ffffff") + "'",
        TimeSpan t => "TIME'" + t.ToString(@"hh\:mm\:ss\.ffffff") + "'",
        decimal d => d.ToString(System.Globalization.CultureInfo.InvariantCulture),
        double d => Real(d),
        float f => Real(double.Parse(f.ToString("R", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture)),
        Guid g => "'" + g + "'",
        _ => Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture),
    };

    static string Real(double d) // with an exponent, so that MariaDB takes it as a double, not a decimal
    {
        string s = d.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
        return s.Contains('E') ? s : s + "E0";
    }

    bool CallProcedure(string name, List<Param> ps, ref long count)
    {
        name = name.Split('.').Last().Trim('[', ']', '`', '"');
        try
        {
            var formal = new List<(string name, string mode)>();
            using (var c = new MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = DATABASE() " +
                "AND SPECIFIC_NAME = @__proc AND ROUTINE_TYPE = 'PROCEDURE' AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", db))
            {
                c.Parameters.AddWithValue("@__proc", name);
                using var rd = c.ExecuteReader();
                while (rd.Read()) formal.Add((rd.GetString(0), rd.GetString(1)));
            }
            SetVariables(ps);
            var args = new List<string>();
            foreach (var (fname, mode) in formal)
            {
                string bare = fname.StartsWith("p_", StringComparison.OrdinalIgnoreCase) ? fname[2..] : fname;
                var p = ps.FirstOrDefault(q => q.Name.TrimStart('@').Equals(bare, StringComparison.OrdinalIgnoreCase))
                        ?? ps.FirstOrDefault(q => q.Name.TrimStart('@').Equals(fname, StringComparison.OrdinalIgnoreCase));
                // A formal IN parameter the client did not send gets NULL, and an OUT or INOUT one
                // gets a throwaway variable. SQL Server would instead use the parameter's declared
                // default or fail with a missing-parameter error.
                if (p != null) args.Add(VarName(p));
                else if (mode == "IN") args.Add("NULL");
                else { string v = "@`__unused_" + fname + "`"; Exec($"SET {v} = NULL"); args.Add(v); }
            }
            return Results($"CALL `{name}`({string.Join(", ", args)})", true, ref count);
        }
        catch (MySqlException e) { Error(e.Number, 16, e.Message); return false; }
    }

    void ReturnValues(List<Param> outs)
    {
        if (outs.Count == 0) return;
        var values = new object[outs.Count];
        using (var c = new MySqlCommand("SELECT " + string.Join(", ", outs.Select(VarName)), db))
        using (var rd = c.ExecuteReader())
            if (rd.Read()) rd.GetValues(values);
        for (int i = 0; i < outs.Count; i++)
        {
            var p = outs[i];
            U8(0xAC); U16(i); BVarChar(p.Name.StartsWith('@') ? p.Name : "@" + p.Name); U8(1); U32(0); U16(0x09);
            TypeInfo(p.Type); WriteValue(p.Type, values[i]);
        }
    }

    /// <summary>Runs batch text (translated) after setting the parameters as session variables.</summary>
    bool RunText(string sql, List<Param> ps, bool inProc, ref long count)
    {
        try
        {
            var special = Translator.Special(sql);
            if (special != null)
            {
                if (special[0] == "NOOP") { count = -1; return true; }
                if (special[0] == "USE") { Exec("USE `" + special[1] + "`"); AfterUse(special[1]); EnvChange(1, special[1], ""); count = -1; return true; }
                if (special[0] == "BACKUP") { DumpTool.Backup(special[1], special[2]); count = -1; return true; }
                if (special[0] == "RESTORE") { DumpTool.Restore(special[1], special[2], db); count = -1; return true; }
                sql = special[1];
            }
            else sql = Translator.Translate(sql, ps.ToDictionary(p => p.Name.TrimStart('@'), p => p.Value, StringComparer.OrdinalIgnoreCase));
            SetVariables(ps);
            if (sql.Trim().Trim(';') == "") { count = -1; return true; }
            return Results(sql, inProc, ref count);
        }
        catch (MySqlException e) { Error(e.Number, 16, e.Message); return false; }
        catch (Exception e) when (e is IOException or InvalidOperationException or System.ComponentModel.Win32Exception or FormatException)
        {
            Error(50000, 16, e.Message); return false;
        }
    }

    /// <summary>Executes MariaDB SQL and writes its result sets; false (with an ERROR token written) on failure.</summary>
    bool Results(string sql, bool inProc, ref long count)
    {
        if (Program.Log) Console.WriteLine($"[{database}] {sql}");
        try
        {
            using var c = new MySqlCommand(sql, db);
            running = c;
            using var rd = c.ExecuteReader();
            do
            {
                if (rd.FieldCount == 0) continue;
                var cols = rd.GetColumnSchema().Select(ColFor).ToArray();
                U8(0x81); U16(cols.Length);
                foreach (var col in cols) { U32(0); U16(0x09); TypeInfo(col); BVarChar(col.Name); }
                long rows = 0;
                var values = new object[cols.Length];
                while (rd.Read())
                {
                    rd.GetValues(values);
                    U8(0xD1);
                    for (int i = 0; i < cols.Length; i++) WriteValue(cols[i], values[i]);
                    rows++;
                }
                Done(inProc ? (byte)0xFF : (byte)0xFD, 0x11, 0xC1, rows);
            } while (rd.NextResult());
            count = rd.RecordsAffected;
            return true;
        }
        catch (MySqlException e) { Error(e.Number, 16, e.Message); return false; }
        finally { running = null; }
    }

    // ---------------------------------------------------------------- types
    static Col ColFor(System.Data.Common.DbColumn c)
    {
        var t = c.DataType ?? typeof(string);
        int size = c.ColumnSize ?? 0;
        // Every column is narrowed to one of these kinds. A date becomes datetime, and a type not
        // listed, such as a TIME value read as TimeSpan, is sent as Unicode text. SQL Server
        // instead sends each column in its own type, such as tinyint, smallint, date or time.
        Kind k = t == typeof(bool) || (c.DataTypeName == "BIT" && size == 1) ? Kind.Bit
            : t == typeof(sbyte) || t == typeof(byte) || t == typeof(short) || t == typeof(ushort) || t == typeof(int) ? Kind.Int
            : t == typeof(uint) || t == typeof(long) || t == typeof(ulong) ? Kind.BigInt
            : t == typeof(decimal) ? Kind.Dec
            : t == typeof(double) ? Kind.Float
            : t == typeof(float) ? Kind.Real
            : t == typeof(DateTime) || t == typeof(DateTimeOffset) || t == typeof(DateOnly) ? Kind.DateTime
            : t == typeof(byte[]) ? (size > 0 && size <= 8000 ? Kind.VarBin : Kind.VarBinMax)
            : size > 0 && size <= 4000 ? Kind.NVar : Kind.NVarMax;
        if (k == Kind.Dec)
        {
            // Scale kept to 10 at most: MariaDB gives variables and quotients 30 / scale+4 digits, which System.Decimal
            // (28 digits, 96 bits) could not take back on the client.
            int p = Math.Clamp(c.NumericPrecision ?? 38, 1, 38), s = Math.Clamp(c.NumericScale ?? 0, 0, Math.Min(p, 10));
            return new Col(c.ColumnName, k, 17, (byte)p, (byte)s);
        }
        return new Col(c.ColumnName, k, k == Kind.NVar ? size * 2 : size);
    }

    void TypeInfo(Col c)
    {
        switch (c.Kind)
        {
            case Kind.Int: U8(0x26); U8(4); break;
            case Kind.BigInt: U8(0x26); U8(8); break;
            case Kind.Dec: U8(0x6A); U8(17); U8(c.Prec); U8(c.Scale); break;
            case Kind.NVar: U8(0xE7); U16(Math.Clamp(c.Len, 2, 8000)); Raw(Collation); break;
            case Kind.NVarMax: U8(0xE7); U16(0xFFFF); Raw(Collation); break;
            case Kind.DateTime: U8(0x6F); U8(8); break;
            case Kind.Float: U8(0x6D); U8(8); break;
            case Kind.Real: U8(0x6D); U8(4); break;
            case Kind.Bit: U8(0x68); U8(1); break;
            case Kind.VarBin: U8(0xA5); U16(Math.Clamp(c.Len, 1, 8000)); break;
            case Kind.VarBinMax: U8(0xA5); U16(0xFFFF); break;
        }
    }

    void WriteValue(Col c, object v)
    {
        bool isNull = v == null || v is DBNull;
        var inv = System.Globalization.CultureInfo.InvariantCulture;
        switch (c.Kind)
        {
            case Kind.NVar:
            case Kind.NVarMax:
            case Kind.VarBin:
            case Kind.VarBinMax:
                byte[] b = isNull ? null : c.Kind is Kind.VarBin or Kind.VarBinMax
                    ? (v as byte[] ?? Encoding.UTF8.GetBytes(Convert.ToString(v, inv)))
                    : Encoding.Unicode.GetBytes(v is byte[] raw ? Encoding.UTF8.GetString(raw) : v is DateTime d ? d.ToString("yyyy-MM-dd HH:mm:ss", inv) : Convert.ToString(v, inv));
                if (c.Kind is Kind.NVar or Kind.VarBin && (b == null || b.Length < 0xFFFF)) { U16(b == null ? 0xFFFF : b.Length); if (b != null) Raw(b); }
                else if (b == null) U64(ulong.MaxValue);
                else { U64((ulong)b.Length); if (b.Length > 0) { I32(b.Length); Raw(b); } I32(0); }
                return;
        }
        // MySqlConnector turns a zero date into DateTime.MinValue (ConvertZeroDateTime), whose
        // year 1 is below 1753. Such a value therefore reaches the client as NULL here, where SQL
        // Server's datetime column could never hold it.
        if (isNull || (v is DateTime early && early.Year < 1753)) { U8(0); return; } // datetime starts at 1753
        switch (c.Kind)
        {
            case Kind.Int: U8(4); I32(Convert.ToInt32(v, inv)); break;
            case Kind.BigInt: U8(8); U64((ulong)Convert.ToInt64(v, inv)); break;
            case Kind.Float: U8(8); Raw(BitConverter.GetBytes(Convert.ToDouble(v, inv))); break;
            case Kind.Real: U8(4); Raw(BitConverter.GetBytes(Convert.ToSingle(v, inv))); break;
            case Kind.Bit: U8(1); U8(Convert.ToBoolean(v, inv) ? 1 : 0); break;
            case Kind.DateTime:
                var dt = v is DateTimeOffset dto ? dto.DateTime : v is DateOnly dO ? dO.ToDateTime(TimeOnly.MinValue) : Convert.ToDateTime(v, inv);
                long t300 = (long)Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond);
                int days = (int)(dt.Date - new DateTime(1900, 1, 1)).TotalDays;
                if (t300 >= 25920000) { days++; t300 = 0; }
                U8(8); I32(days); U32((uint)t300);
                break;
            case Kind.Dec:
                var dec = Convert.ToDecimal(v, inv);
                var bits = decimal.GetBits(dec);
                int s = (bits[3] >> 16) & 0xFF;
                var mant = ((BigInteger)(uint)bits[2] << 64) | ((BigInteger)(uint)bits[1] << 32) | (uint)bits[0];
                if (s < c.Scale) mant *= BigInteger.Pow(10, c.Scale - s);
                else if (s > c.Scale) mant = (mant + 5 * BigInteger.Pow(10, s - c.Scale - 1)) / BigInteger.Pow(10, s - c.Scale);
                var mb = mant.ToByteArray(isUnsigned: true);
                U8(17); U8(bits[3] < 0 && !mant.IsZero ? 0 : 1);
                for (int i = 0; i < 16; i++) U8(i < mb.Length ? mb[i] : 0);
                break;
        }
    }
}

/// <summary>Reads RPC parameters (TYPE_INFO and value) as Mono's SqlClient sends them.</summary>
class Reader
{
    readonly byte[] m;
    public int Pos;
    public Reader(byte[] m, int pos) { this.m = m; Pos = pos; }
    public int U8() => m[Pos++];
    public int U16() { int v = BitConverter.ToUInt16(m, Pos); Pos += 2; return v; }
    public int I32() { int v = BitConverter.ToInt32(m, Pos); Pos += 4; return v; }
    public byte[] Bytes(int n) { var b = m.AsSpan(Pos, n).ToArray(); Pos += n; return b; }
    public string Str(int chars) => Encoding.Unicode.GetString(Bytes(chars * 2));

    static Encoding CodePage(byte[] collation)
    {
        // Only Arabic, Farsi and Urdu (1256), Russian (1251), Greek (1253) and Turkish (1254) get
        // their own code page. Any other language ID decodes as 1252, unlike SQL Server, which
        // uses each collation's own code page, such as 932 for Japanese.
        int lcid = collation == null ? 0x0401 : (collation[0] | (collation[1] << 8) | ((collation[2] & 0x0F) << 16)) & 0xFFFF;
        int lang = lcid & 0x3FF;
        int cp = lang is 0x01 or 0x29 or 0x20 ? 1256 : lang == 0x19 ? 1251 : lang == 0x08 ? 1253 : lang == 0x1F ? 1254 : 1252;
        if (collation != null && (collation[3] & 0x04) != 0) cp = 65001; // UTF-8 collation flag
        return Encoding.GetEncoding(cp);
    }

    /// <summary>
    /// Decodes a varchar value. Mono's code page 1256 has no Persian yeh (U+06CC) and sends '?' for it; a run of '?'
    /// touching an Arabic-script letter is taken back as yeh (Persian writes its question mark as U+061F, which 1256 has).
    /// </summary>
    static string Persian(Encoding e, byte[] d)
    {
        string s = e.GetString(d);
        if (e.CodePage != 1256 || !s.Contains('?')) return s;
        static bool Arabic(char c) => c >= '\u0620' && c <= '\u06FF';
        var sb = new StringBuilder(s);
        for (int i = 0; i < s.Length; i++)
        {
            if (s[i] != '?') continue;
            int j = i;
            while (j < s.Length && s[j] == '?') j++;
            if ((i > 0 && Arabic(s[i - 1])) || (j < s.Length && Arabic(s[j])))
                for (int k = i; k < j; k++) sb[k] = '\u06CC';
            i = j - 1;
        }
        return sb.ToString();
    }

    byte[] Plp()
    {
        ulong total = BitConverter.ToUInt64(m, Pos); Pos += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (int n; (n = I32()) != 0;) ms.Write(Bytes(n));
        return ms.ToArray();
    }

    /// <summary>Reads one TYPE_INFO and value; <paramref name="type"/> is how to send it back as an output.</summary>
    public void Value(out Col type, out object value)
    {
        int t = U8(), max = 0, prec = 0, scale = 0;
        byte[] coll = null;
        int fixedLen = t switch { 0x1F => 0, 0x30 or 0x32 => 1, 0x34 => 2, 0x38 or 0x3B or 0x3A or 0x7A => 4, 0x7F or 0x3E or 0x3D or 0x3C => 8, _ => -1 };
        switch (t)
        {
            case 0x26 or 0x68 or 0x6D or 0x6E or 0x6F or 0x24 or 0x2F or 0x27 or 0x2D or 0x25: max = U8(); break;
            case 0x6A or 0x6C or 0x37 or 0x3F: max = U8(); prec = U8(); scale = U8(); break;
            case 0x29 or 0x2A or 0x2B: scale = U8(); break;
            case 0xA5 or 0xAD: max = U16(); break;
            case 0xA7 or 0xAF or 0xE7 or 0xEF: max = U16(); coll = Bytes(5); break;
            case 0x22: max = I32(); break;
            case 0x23 or 0x63: max = I32(); coll = Bytes(5); break;
            case 0xF1: if (U8() == 1) { Str(U8()); Str(U8()); Str(U16()); } max = 0xFFFF; break;
            case 0x28: break;
            // Parameter types not handled above, such as sql_variant or table-valued parameters,
            // end the request with an error in this stub, unlike SQL Server, which accepts them.
            default: if (fixedLen < 0) throw new FormatException($"TDS type 0x{t:X2} is not served by this stand-in."); break;
        }
        byte[] d;
        if (fixedLen >= 0) d = Bytes(fixedLen);
        else if (t is 0xA5 or 0xAD or 0xA7 or 0xAF or 0xE7 or 0xEF or 0xF1) { if (max == 0xFFFF) d = Plp(); else { int n = U16(); d = n == 0xFFFF ? null : Bytes(n); } }
        else if (t is 0x22 or 0x23 or 0x63) { int n = I32(); d = n == -1 ? null : Bytes(n); }
        else { int n = U8(); d = n == 0 && t is not (0x2F or 0x27 or 0x2D or 0x25) ? null : Bytes(n); }

        bool text = t is 0xA7 or 0xAF or 0xE7 or 0xEF or 0x23 or 0x63 or 0x2F or 0x27 or 0xF1;
        bool binary = t is 0xA5 or 0xAD or 0x22 or 0x2D or 0x25;
        type = text ? new Col("", max == 0xFFFF || t is 0x23 or 0x63 ? Kind.NVarMax : Kind.NVar, 8000)
            : binary ? new Col("", max == 0xFFFF || t == 0x22 ? Kind.VarBinMax : Kind.VarBin, 8000)
            : t is 0x6A or 0x6C or 0x37 or 0x3F ? new Col("", Kind.Dec, 17, (byte)Math.Max(prec, 1), (byte)scale)
            : t is 0x6E or 0x3C or 0x7A ? new Col("", Kind.Dec, 17, 19, 4)
            : t is 0x7F || (t == 0x26 && max == 8) ? new Col("", Kind.BigInt)
            : t is 0x30 or 0x34 or 0x38 or 0x26 ? new Col("", Kind.Int)
            : t is 0x32 or 0x68 ? new Col("", Kind.Bit)
            : t is 0x3B || (t == 0x6D && max == 4) ? new Col("", Kind.Real)
            : t is 0x3E or 0x6D ? new Col("", Kind.Float)
            : t == 0x24 ? new Col("", Kind.NVar, 72)
            : new Col("", Kind.DateTime);
        if (d == null) { value = null; return; }
        int len = d.Length;
        value = t switch
        {
            _ when text => t is 0xE7 or 0xEF or 0x63 or 0xF1 ? Encoding.Unicode.GetString(d) : Persian(CodePage(coll), d),
            _ when binary => d,
            0x24 => new Guid(d),
            0x32 or 0x68 => d[0] != 0,
            0x30 or 0x34 or 0x38 or 0x7F or 0x26 => len == 1 ? d[0] : len == 2 ? BitConverter.ToInt16(d) : len == 4 ? BitConverter.ToInt32(d) : BitConverter.ToInt64(d),
            0x3B or 0x3E or 0x6D => len == 4 ? BitConverter.ToSingle(d) : BitConverter.ToDouble(d),
            0x3C or 0x7A or 0x6E => (len == 4 ? BitConverter.ToInt32(d) : ((long)BitConverter.ToInt32(d) << 32) | BitConverter.ToUInt32(d, 4)) / 10000m,
            0x6A or 0x6C or 0x37 or 0x3F => (d[0] == 0 ? -1 : 1) * (decimal)new BigInteger(d.AsSpan(1), isUnsigned: true) / (decimal)BigInteger.Pow(10, scale),
            0x3D or 0x3A or 0x6F => len == 4
                ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(d)).AddMinutes(BitConverter.ToUInt16(d, 2))
                : new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d)).AddTicks((long)Math.Round(BitConverter.ToUInt32(d, 4) * (TimeSpan.TicksPerSecond / 300.0))),
            0x28 => DateTime.MinValue.AddDays(d[0] | (d[1] << 8) | (d[2] << 16)),
            0x29 => DateTime.MinValue.Add(Time(d, len, scale)),
            0x2A => DateTime.MinValue.AddDays(d[len - 3] | (d[len - 2] << 8) | (d[len - 1] << 16)).Add(Time(d, len - 3, scale)),
            0x2B => DateTime.MinValue.AddDays(d[len - 5] | (d[len - 4] << 8) | (d[len - 3] << 16)).Add(Time(d, len - 5, scale))
                        .AddMinutes(BitConverter.ToInt16(d, len - 2)),
            _ => null,
        };
    }

    static TimeSpan Time(byte[] d, int len, int scale)
    {
        long v = 0;
        for (int i = len - 1; i >= 0; i--) v = (v << 8) | d[i];
        for (int i = scale; i < 7; i++) v *= 10;
        return TimeSpan.FromTicks(v);
    }
}

/// <summary>BACKUP / RESTORE DATABASE done for real with MariaDB's dump and client tools.</summary>
static class DumpTool
{
    /// <summary>A Windows path as the program names it, on this machine (drive letter dropped, as Mono's IOMAP does).</summary>
    public static string MapPath(string p)
    {
        p = p.Replace('\\', '/');
        // The drive letter is replaced by SQLSTANDIN_DRIVE_ROOT, or dropped when that is unset.
        // For example, D:\Backup\a.bak becomes /Backup/a.bak. SQL Server, unlike this stub, uses
        // the Windows path as given.
        if (Regex.IsMatch(p, "^[A-Za-z]:")) p = (Environment.GetEnvironmentVariable("SQLSTANDIN_DRIVE_ROOT") ?? "") + p[2..];
        return p;
    }

    static void Run(string tool, IEnumerable<string> args, Stream stdin, Stream stdout)
    {
        var psi = new System.Diagnostics.ProcessStartInfo(tool)
        {
            RedirectStandardInput = stdin != null, RedirectStandardOutput = stdout != null, RedirectStandardError = true, UseShellExecute = false,
        };
        foreach (var a in new[] { "--host=" + Program.DbHost, "--port=" + Program.DbPort, "--user=" + Program.DbUser, "--default-character-set=utf8mb4" }.Concat(args))
            psi.ArgumentList.Add(a);
        psi.Environment["MYSQL_PWD"] = Program.DbPassword;
        using var p = System.Diagnostics.Process.Start(psi);
        var err = p.StandardError.ReadToEndAsync();
        var copyOut = stdout != null ? p.StandardOutput.BaseStream.CopyToAsync(stdout) : Task.CompletedTask;
        if (stdin != null) { stdin.CopyTo(p.StandardInput.BaseStream); p.StandardInput.Close(); }
        copyOut.Wait();
        p.WaitForExit();
        if (p.ExitCode != 0) throw new IOException($"{tool}: {err.Result.Trim()}");
    }

    /// <summary>
    /// The backup is mariadb-dump's SQL text, written to a .part file and renamed into place only
    /// when the tool succeeds. It is not SQL Server's backup format, so only the RESTORE of this
    /// stub can load it, not SQL Server.
    /// </summary>
    public static void Backup(string database, string path)
    {
        path = MapPath(path);
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
        string tmp = path + ".part";
        using (var f = File.Create(tmp))
            Run("mariadb-dump", new[] { "--routines", "--triggers", "--single-transaction", "--add-drop-table", "--skip-comments", database }, null, f);
        File.Move(tmp, path, true);
    }

    public static void Restore(string database, string path, MySqlConnection db)
    {
        path = MapPath(path);
        if (!File.Exists(path)) throw new IOException($"Cannot open backup device '{path}'. Operating system error 2(The system cannot find the file specified.).");
        void Exec(string sql) { using var c = new MySqlCommand(sql, db); c.ExecuteNonQuery(); }
        string q = "`" + database.Replace("`", "``") + "`";
        Exec($"CREATE DATABASE IF NOT EXISTS {q} CHARACTER SET utf8mb4");
        // Empty the database in place (connections using it stay valid), then load the dump.
        var drops = new List<string>();
        using (var c = new MySqlCommand("SELECT TABLE_NAME, TABLE_TYPE FROM information_schema.TABLES WHERE TABLE_SCHEMA = @__d " +
            "UNION ALL SELECT ROUTINE_NAME, ROUTINE_TYPE FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = @__d", db))
        {
            c.Parameters.AddWithValue("@__d", database);
            using var rd = c.ExecuteReader();
            while (rd.Read())
                drops.Add($"DROP {(rd.GetString(1) == "VIEW" ? "VIEW" : rd.GetString(1) is "PROCEDURE" or "FUNCTION" ? rd.GetString(1) : "TABLE")} IF EXISTS {q}.`{rd.GetString(0).Replace("`", "``")}`");
        }
        Exec("SET FOREIGN_KEY_CHECKS = 0");
        try { foreach (var d in drops) Exec(d); }
        finally { Exec("SET FOREIGN_KEY_CHECKS = 1"); }
        using var f = File.OpenRead(path);
        Run("mariadb", new[] { database }, f, null);
    }
}
