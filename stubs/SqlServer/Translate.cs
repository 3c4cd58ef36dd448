// Stands in for SQL Server: turns the T-SQL forms that the program sends into MariaDB's dialect.
// [name] -> `name`, dbo. dropped, N'..' -> '..', + joining strings -> CONCAT(..), ISNULL -> IFNULL, GETDATE() -> NOW(),
// CONVERT(type, x[, style]) -> CAST(x AS type) / DATE_FORMAT, TOP n -> LIMIT n, SCOPE_IDENTITY()/@@IDENTITY -> LAST_INSERT_ID(),
// SET NOCOUNT/FMTONLY/ANSI_* options dropped; whole-batch BACKUP/RESTORE/CREATE DATABASE/USE recognised by Special().
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

static class Translator
{
    const string Name = @"(?:\[(?<n>[^\]]+)\]|""(?<n>[^""]+)""|(?<n>[\w$#]+))";
    const RegexOptions Ci = RegexOptions.IgnoreCase | RegexOptions.Singleline;

    /// <summary>Batches that are one statement handled outside MariaDB's SQL: {kind, name[, path]}; null for ordinary SQL.</summary>
    public static string[] Special(string sql)
    {
        string s = sql.Trim().TrimEnd(';').Trim();
        Match m;
        if ((m = Regex.Match(s, $@"^BACKUP\s+DATABASE\s+{Name}\s+TO\s+DISK\s*=\s*N?'(?<p>(?:[^']|'')*)'", Ci)).Success)
            return new[] { "BACKUP", m.Groups["n"].Value, m.Groups["p"].Value.Replace("''", "'") };
        if ((m = Regex.Match(s, $@"^RESTORE\s+DATABASE\s+{Name}\s+FROM\s+DISK\s*=\s*N?'(?<p>(?:[^']|'')*)'", Ci)).Success)
            return new[] { "RESTORE", m.Groups["n"].Value, m.Groups["p"].Value.Replace("''", "'") };
        if ((m = Regex.Match(s, $@"^CREATE\s+DATABASE\s+{Name}", Ci)).Success)
            return new[] { "SQL", "CREATE DATABASE `" + m.Groups["n"].Value.Replace("`", "``") + "`" };
        // ALTER DATABASE is accepted and does nothing in this stub, whereas SQL Server applies the
        // change.
        if (Regex.IsMatch(s, @"^ALTER\s+DATABASE\s", Ci)) return new[] { "NOOP" };
        // USE of master, tempdb, model or msdb does nothing here, while SQL Server would switch
        // the session to that database.
        if ((m = Regex.Match(s, $@"^USE\s+{Name}$", Ci)).Success)
            return Regex.IsMatch(m.Groups["n"].Value, "^(master|tempdb|model|msdb)$", RegexOptions.IgnoreCase) ? new[] { "NOOP" } : new[] { "USE", m.Groups["n"].Value };
        return null;
    }

    /// <summary>
    /// These SET statements are removed without effect, so options such as SET TRANSACTION
    /// ISOLATION LEVEL, SET DATEFORMAT or SET LANGUAGE, which change later behaviour in SQL Server,
    /// change nothing here.
    /// </summary>
    static readonly Regex SetOption = new(@"(?<=^|;|\n)\s*SET\s+(NOCOUNT|FMTONLY|NO_BROWSETABLE|ANSI_\w+|QUOTED_IDENTIFIER|ARITHABORT|CONCAT_NULL_YIELDS_NULL|NUMERIC_ROUNDABORT|XACT_ABORT|DATEFORMAT|DATEFIRST|LANGUAGE|TEXTSIZE|IMPLICIT_TRANSACTIONS|DEADLOCK_PRIORITY|LOCK_TIMEOUT|TRANSACTION\s+ISOLATION\s+LEVEL)\b[^;\n]*;?", Ci);

    public static string Translate(string sql, IDictionary<string, object> parameters)
    {
        sql = SetOption.Replace(sql, "");
        var toks = Rewrite(Tokenize(sql), parameters);
        return Concat(toks, 0, toks.Count, parameters);
    }

    // ---------------------------------------------------------------- tokens
    static bool IsWordChar(char c) => char.IsLetterOrDigit(c) || c is '_' or '@' or '#' or '$';

    static List<string> Tokenize(string s)
    {
        var t = new List<string>();
        int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            int j = i + 1;
            if ((c is 'N' or 'n') && j < n && s[j] == '\'' && (i == 0 || !IsWordChar(s[i - 1]))) { i++; continue; } // N'..' -> '..'
            if (c == '\'')
            {
                while (j < n && !(s[j] == '\'' && (j + 1 >= n || s[j + 1] != '\''))) j += s[j] == '\'' ? 2 : 1;
                t.Add(s[i..Math.Min(j + 1, n)]); i = j + 1; continue;
            }
            if (c is '[' or '"')
            {
                char close = c == '[' ? ']' : '"';
                var sb = new StringBuilder();
                while (j < n && !(s[j] == close && (j + 1 >= n || s[j + 1] != close))) { sb.Append(s[j]); j += s[j] == close ? 2 : 1; }
                t.Add("`" + sb.ToString().Replace("`", "``") + "`"); i = j + 1; continue;
            }
            if (c == '-' && j < n && s[j] == '-') { while (j < n && s[j] != '\n') j++; t.Add(" "); i = j; continue; }
            if (c == '/' && j < n && s[j] == '*') { int e = s.IndexOf("*/", j + 1); j = e < 0 ? n : e + 2; t.Add(" "); i = j; continue; }
            if (char.IsWhiteSpace(c)) { while (j < n && char.IsWhiteSpace(s[j])) j++; }
            else if (char.IsDigit(c)) { while (j < n && (char.IsDigit(s[j]) || s[j] == '.')) j++; }
            else if (IsWordChar(c)) { while (j < n && IsWordChar(s[j])) j++; }
            t.Add(s[i..j]); i = j;
        }
        return t;
    }

    static bool Ws(string t) => t.Length > 0 && char.IsWhiteSpace(t[0]);
    static int Next(List<string> t, int i) { while (i < t.Count && Ws(t[i])) i++; return i; }
    static bool Is(List<string> t, int i, string s) => i < t.Count && t[i].Equals(s, StringComparison.OrdinalIgnoreCase);

    /// <summary>Index just past the ')' that closes the '(' at <paramref name="open"/>.</summary>
    static int Close(List<string> t, int open)
    {
        int depth = 0;
        for (int i = open; i < t.Count; i++)
        {
            if (t[i] == "(") depth++;
            else if (t[i] == ")" && --depth == 0) return i + 1;
        }
        return t.Count;
    }

    // ---------------------------------------------------------------- pass 1: names, functions, CONVERT, TOP
    static List<string> Rewrite(List<string> t, IDictionary<string, object> ps)
    {
        var limits = new Dictionary<int, string>(); // TOP n of the statement open at each paren depth
        int depth = 0;
        var r = new List<string>();
        for (int i = 0; i < t.Count; i++)
        {
            string w = t[i];
            if (w == "(") depth++;
            if ((w == ")" || w == ";") && limits.Remove(depth, out var lim)) r.Add(" LIMIT " + lim);
            if (w == ")") depth--;
            int nx = Next(t, i + 1);
            if ((Is(t, i, "dbo") || Is(t, i, "`dbo`")) && Is(t, nx, ".")) { i = nx; continue; }
            if (Is(t, i, "@@IDENTITY")) { r.Add("LAST_INSERT_ID()"); continue; }
            if (Is(t, nx, "("))
            {
                string fn = w.ToUpperInvariant();
                if (fn == "ISNULL") { r.Add("IFNULL"); continue; }
                // LEN in SQL Server ignores trailing spaces, while CHAR_LENGTH counts them.
                if (fn == "LEN") { r.Add("CHAR_LENGTH"); continue; }
                // IDENT_CURRENT's table argument is dropped, so it gives this connection's last
                // insert id rather than, as in SQL Server, the last identity of the named table
                // from any session.
                if (fn is "GETDATE" or "SCOPE_IDENTITY" or "IDENT_CURRENT")
                {
                    r.Add(fn == "GETDATE" ? "NOW()" : "LAST_INSERT_ID()"); i = Close(t, nx) - 1; continue;
                }
                if (fn == "CONVERT")
                {
                    int end = Close(t, nx);
                    var args = Args(t, nx + 1, end - 1);
                    if (args.Count >= 2)
                    {
                        string type = string.Join("", args[0]).Trim();
                        string expr = Translate(string.Join("", args[1]), ps);
                        string style = args.Count > 2 ? string.Join("", args[2]).Trim() : null;
                        r.Add(Convert(type, expr, style)); i = end - 1; continue;
                    }
                }
            }
            if (Is(t, i, "TOP") && r.Count > 0 && (r.FindLast(x => !Ws(x))?.ToUpperInvariant() is "SELECT" or "DISTINCT" or "ALL"))
            {
                int k = nx;
                bool paren = Is(t, k, "(");
                if (paren) k = Next(t, k + 1);
                if (k < t.Count && t[k].All(char.IsDigit))
                {
                    limits[depth] = t[k];
                    int after = paren ? Next(t, k + 1) : k, pk = Next(t, after + 1);
                    // TOP n PERCENT drops the limit, so every row is returned, while SQL Server
                    // returns that percentage of the rows.
                    if (Is(t, pk, "PERCENT")) { limits.Remove(depth); after = pk; }
                    i = after;
                    continue;
                }
            }
            r.Add(w);
        }
        foreach (var lim in limits.OrderByDescending(l => l.Key)) r.Add(" LIMIT " + lim.Value);
        return r;
    }

    /// <summary>Splits tokens [from, to) at top-level commas.</summary>
    static List<List<string>> Args(List<string> t, int from, int to)
    {
        var res = new List<List<string>> { new() };
        int depth = 0;
        for (int i = from; i < to; i++)
        {
            if (t[i] == "(") depth++;
            if (t[i] == ")") depth--;
            if (t[i] == "," && depth == 0) { res.Add(new()); continue; }
            res[^1].Add(t[i]);
        }
        return res;
    }

    static string Convert(string type, string expr, string style)
    {
        var m = Regex.Match(type, @"^`?(\w+)`?\s*(\((.*)\))?$", Ci);
        string name = m.Groups[1].Value.ToLowerInvariant(), args = m.Groups[3].Value.Trim();
        // Only the listed styles are honoured, and only for character targets; SQL Server also
        // formats by other styles such as 102 or 105, which are ignored here.
        if (style != null && name.Contains("char"))
        {
            string fmt = style switch
            {
                "101" => "%m/%d/%Y", "103" => "%d/%m/%Y", "104" => "%d.%m.%Y", "108" => "%H:%i:%s", "111" => "%Y/%m/%d",
                "112" => "%Y%m%d", "120" or "20" => "%Y-%m-%d %H:%i:%s", "121" or "21" => "%Y-%m-%d %H:%i:%s.%f", _ => null,
            };
            if (fmt != null) return $"DATE_FORMAT({expr}, '{fmt}')";
        }
        // bit becomes UNSIGNED, so converting 5 gives 5, where SQL Server gives 1 for any nonzero
        // value.
        string to = name switch
        {
            "int" or "bigint" or "smallint" or "tinyint" => "SIGNED",
            "bit" => "UNSIGNED",
            "numeric" or "decimal" => args == "" ? "DECIMAL(18,0)" : $"DECIMAL({args})",
            "money" or "smallmoney" => "DECIMAL(19,4)",
            "float" or "real" => "DOUBLE",
            "date" => "DATE",
            "time" => "TIME",
            "datetime" or "smalldatetime" or "datetime2" or "datetimeoffset" => "DATETIME",
            "varbinary" or "binary" or "image" => "BINARY",
            _ => args == "" || args.Equals("max", StringComparison.OrdinalIgnoreCase) ? "CHAR" : $"CHAR({args})",
        };
        return $"CAST({expr} AS {to})";
    }

    // ---------------------------------------------------------------- pass 2: + joining strings -> CONCAT
    static bool StringUnit(string u, IDictionary<string, object> ps) =>
        u.StartsWith('\'') || u.StartsWith("CONCAT(", StringComparison.OrdinalIgnoreCase)
        || (u.StartsWith("CAST(", StringComparison.OrdinalIgnoreCase) && u.Contains(" AS CHAR")) || u.StartsWith("DATE_FORMAT(")
        || (u.StartsWith('@') && !u.StartsWith("@@") && ps.TryGetValue(u.TrimStart('@').Trim('`'), out var v) && v is string);

    static readonly HashSet<string> Keywords = new(StringComparer.OrdinalIgnoreCase)
    {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "IN", "ON", "AS", "EXISTS", "VALUES", "SET", "INTO", "BY", "HAVING", "WHEN",
        "THEN", "ELSE", "CASE", "JOIN", "UNION", "ALL", "DISTINCT", "LIKE", "IS", "RETURN", "IF", "WHILE", "BETWEEN", "END",
    };

    /// <summary>One operand at <paramref name="i"/>: a literal, a (dotted) name or call, a parenthesised group, a number.</summary>
    static string Unit(List<string> t, ref int i, IDictionary<string, object> ps)
    {
        string u = t[i];
        if (u == "(") { int e = Close(t, i); u = "(" + Concat(t, i + 1, e - 1, ps) + ")"; i = e; return u; }
        if (!(IsWordChar(u[0]) || u[0] == '`')) { i++; return u; }
        i++;
        while (i + 1 < t.Count && t[i] == "." && (IsWordChar(t[i + 1][0]) || t[i + 1][0] == '`' || t[i + 1] == "*")) { u += "." + t[i + 1]; i += 2; }
        int nx = Next(t, i);
        if (Is(t, nx, "(") && IsWordChar(u[0]) && !Keywords.Contains(u))
        {
            int e = Close(t, nx);
            u += "(" + Concat(t, nx + 1, e - 1, ps) + ")"; i = e;
        }
        return u;
    }

    static string Concat(List<string> t, int from, int to, IDictionary<string, object> ps)
    {
        var sub = t.GetRange(from, Math.Max(0, to - from));
        var sb = new StringBuilder();
        int i = 0;
        while (i < sub.Count)
        {
            if (Ws(sub[i]) || sub[i] == ")" ) { sb.Append(sub[i++]); continue; }
            var units = new List<string> { Unit(sub, ref i, ps) };
            var gaps = new List<string>();
            while (true)
            {
                int p = Next(sub, i);
                if (!Is(sub, p, "+")) break;
                int q = Next(sub, p + 1);
                if (q >= sub.Count || Is(sub, q, ")")) break;
                gaps.Add(string.Join("", sub.GetRange(i, q - i)));
                i = q;
                units.Add(Unit(sub, ref i, ps));
            }
            if (units.Count > 1 && units.Any(u => StringUnit(u, ps)))
                sb.Append("CONCAT(").Append(string.Join(", ", units)).Append(')');
            else
            {
                sb.Append(units[0]);
                for (int k = 1; k < units.Count; k++) sb.Append(gaps[k - 1]).Append(units[k]);
            }
        }
        return sb.ToString();
    }
}
