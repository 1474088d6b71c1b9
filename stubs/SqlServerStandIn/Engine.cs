// Stand-in for SQL Server, written for this project's tests and local runs: not a real database server.
// This file runs parsed T-SQL on SQLite: a small interpreter for batches and stored procedures, the rewrite
// of the T-SQL forms SQLite lacks, and the conversions between SQL Server types and SQLite values.
using System.Collections.Concurrent;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

sealed class SqlError(string message, int number = 50000, byte cls = 16) : Exception(message)
{
    public readonly int Number = number;
    public readonly byte Class = cls;
}

sealed class Var { public string Type; public object Value; }
sealed class Scope { public readonly Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase); public int Ret; }

static class Engine
{
    const string DateFmt = "yyyy-MM-dd HH:mm:ss.fff";
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly StringComparison Ic = StringComparison.OrdinalIgnoreCase;
    static readonly object Gate = new();
    static readonly Dictionary<string, Proc> procs = new(StringComparer.OrdinalIgnoreCase);
    static readonly ConcurrentDictionary<string, Regex> likes = new();
    static SqliteConnection db;
    static readonly Dictionary<string, string> castAs = new(StringComparer.OrdinalIgnoreCase);   // "CAST(x AS bit) AS alias": alias → bit

    public static void Open(string path)
    {
        db = new SqliteConnection("Data Source=" + path);
        db.Open();
        // Text columns are declared COLLATE NOCASE; this makes it Unicode-aware, and blind to trailing spaces, as SQL Server's default collation is.
        db.CreateCollation("NOCASE", (a, b) => string.Compare(a.TrimEnd(), b.TrimEnd(), Inv, CompareOptions.IgnoreCase));
        db.CreateFunction("like", (object pat, object v) => pat is string ps && v is not (null or DBNull) ? Like(ps, Convert.ToString(v, Inv)) : null);
        db.CreateFunction("len", (object v) => v is null or DBNull ? null : (object)(long)Convert.ToString(v, Inv).TrimEnd().Length);
        db.CreateFunction("tsql_convert", (string type, object v) => Convert2(type, v, 0));
        db.CreateFunction("tsql_convert", (string type, object v, long style) => Convert2(type, v, style));
    }

    public static TokenWriter Batch(string sql)
    {
        var w = new TokenWriter();
        // Every batch and every RPC runs under one static lock, one at a time, whereas SQL Server
        // serves sessions concurrently.
        lock (Gate)
            try { Run(TSql.Parse(sql), new Scope(), w, false); w.Done(0xFD, 0, 0, 0); }
            catch (Exception e) { w.Error(e as SqlError ?? new SqlError(e.Message)); w.Done(0xFD, 2, 0, 0); }
        return w;
    }

    public static TokenWriter Rpc(string name, List<(string Name, object Value)> args)
    {
        var w = new TokenWriter();
        lock (Gate)
            try { w.ReturnStatus(Call(name, args, w)); w.Done(0xFE, 0, 0, 0); }
            catch (Exception e) { w.Error(e as SqlError ?? new SqlError(e.Message)); w.Done(0xFE, 2, 0, 0); }
        return w;
    }

    static string At(string n) => n.StartsWith('@') ? n : "@" + n;

    static int Call(string name, List<(string Name, object Value)> args, TokenWriter w)
    {
        var sc = new Scope();
        if (name.Equals("sp_executesql", Ic))
        {
            if (args.Count == 0 || args[0].Value is not string stmt) throw new SqlError("Procedure expects parameter '@statement'.", 214);
            var decl = TSql.ParamDecls(args.Count > 1 ? args[1].Value as string : null);
            foreach (var (n, v) in args.Skip(2))
            {
                var type = decl.Find(d => d.Name.Equals(At(n), Ic))?.Type;
                sc.Vars[At(n)] = new Var { Type = type, Value = Coerce(v, type) };
            }
            Run(TSql.Parse(stmt), sc, w, true);
            return 0;
        }
        if (!procs.TryGetValue(name, out var p)) throw new SqlError($"Could not find stored procedure '{name}'.", 2812);
        // Parameters without a default start as null, and a call may leave them out, unlike SQL
        // Server, which rejects a call that omits a parameter lacking a default (error 201).
        foreach (var d in p.Params) sc.Vars[d.Name] = new Var { Type = d.Type, Value = Coerce(d.Default, d.Type) };
        for (int i = 0; i < args.Count; i++)
        {
            var (n, v) = args[i];
            var d = n == null
                ? i < p.Params.Count ? p.Params[i] : throw new SqlError($"Procedure or function {p.Name} has too many arguments specified.", 8144)
                : p.Params.Find(x => x.Name.Equals(At(n), Ic)) ?? throw new SqlError($"{At(n)} is not a parameter for procedure {p.Name}.", 8145);
            sc.Vars[d.Name].Value = Coerce(v, d.Type);
        }
        Run(p.Body, sc, w, true);
        return sc.Ret;
    }

    // Runs statements; true once RETURN was met.
    static bool Run(List<Stmt> list, Scope sc, TokenWriter w, bool inProc)
    {
        foreach (var s in list)
            if (Run(s, sc, w, inProc)) return true;
        return false;
    }

    static bool Run(Stmt st, Scope sc, TokenWriter w, bool inProc)
    {
        switch (st)
        {
            case Block b:
                return Run(b.Body, sc, w, inProc);
            case IfStmt f:
                {
                    var used = new HashSet<string>();
                    var sql = "SELECT CASE WHEN " + Translate(f.Cond, 0, f.Cond.Count, used) + " THEN 1 ELSE 0 END";
                    using var cmd = Command(sql, used, sc);
                    var next = Convert.ToInt64(cmd.ExecuteScalar()) == 1 ? f.Then : f.Else;
                    return next != null && Run(next, sc, w, inProc);
                }
            case DeclareStmt d:
                // Declaring a name that already exists replaces that variable here, whereas SQL
                // Server refuses a second declaration of the same variable in one batch.
                foreach (var (n, t, e) in d.Vars) sc.Vars[n] = new Var { Type = t, Value = e == null ? null : Coerce(Row([e], sc)[0], t) };
                return false;
            case SetStmt s:
                {
                    var v = Lookup(sc, s.Name);
                    v.Value = Coerce(Row([s.Expr], sc)[0], v.Type);
                    return false;
                }
            case ReturnStmt r:
                sc.Ret = r.Expr == null ? 0 : (int)(long)Coerce(Row([r.Expr], sc)[0], "int");
                return true;
            case ExecStmt e:
                {
                    object[] vals = e.Args.Count == 0 ? [] : Row(e.Args.Select(a => a.Expr).ToList(), sc);
                    // Arguments go in by value only, and nothing is copied back to the caller's
                    // variables afterwards, so EXEC p @x OUTPUT leaves @x unchanged here, unlike
                    // SQL Server, which writes the procedure's final value into @x.
                    Call(e.Proc, e.Args.Select((a, i) => (a.Name, vals[i])).ToList(), w);
                    return false;
                }
            case CreateProcStmt c:
                // A procedure of the same name is replaced silently, and procedures are kept only
                // in this static dictionary, unlike SQL Server, which stores them in the database
                // and rejects CREATE PROCEDURE for an existing name.
                procs[c.Proc.Name] = c.Proc;
                return false;
            case SqlStmt q:
                Exec(q.Toks, sc, w, inProc);
                return false;
        }
        return false;
    }

    static Var Lookup(Scope sc, string n) =>
        sc.Vars.TryGetValue(n, out var v) ? v : throw new SqlError($"Must declare the scalar variable \"{n}\".", 137);

    static SqliteCommand Command(string sql, HashSet<string> used, Scope sc)
    {
        var c = db.CreateCommand();
        c.CommandText = sql;
        foreach (var n in used) c.Parameters.AddWithValue(n, Lookup(sc, n).Value ?? DBNull.Value);
        return c;
    }

    // Values of expressions, by one SELECT.
    static object[] Row(List<List<Tok>> exprs, Scope sc)
    {
        var used = new HashSet<string>();
        using var cmd = Command("SELECT " + string.Join(", ", exprs.Select(x => Translate(x, 0, x.Count, used))), used, sc);
        using var r = cmd.ExecuteReader();
        r.Read();
        return Enumerable.Range(0, r.FieldCount).Select(i => r.IsDBNull(i) ? null : r.GetValue(i)).ToArray();
    }

    static void Exec(List<Tok> t, Scope sc, TokenWriter w, bool inProc)
    {
        int token = inProc ? 0xFF : 0xFD;
        bool select = t[0].Is("select");
        if (select && t.Count > 2 && t[1].K == TK.Var && t[2].Is("=")) { Assign(t, sc); return; }
        var used = new HashSet<string>();
        castAs.Clear();
        var sql = t[0].Is("create") && t.Count > 3 && t[1].Is("table") ? CreateTable(t) : Translate(t, 0, t.Count, used);
        using var cmd = Command(sql, used, sc);
        if (select)
        {
            using var r = cmd.ExecuteReader();
            int n = r.FieldCount;
            var names = new string[n];
            var decl = new string[n];
            for (int i = 0; i < n; i++)
            {
                names[i] = r.GetName(i);
                try { decl[i] = r.GetDataTypeName(i); } catch (InvalidOperationException) { decl[i] = ""; }
            }
            var rows = new List<object[]>();
            while (r.Read())
            {
                var row = new object[n];
                for (int i = 0; i < n; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
                rows.Add(row);
            }
            var types = decl.Select((d, i) => ColType(castAs.GetValueOrDefault(names[i], d), rows, i)).ToArray();
            foreach (var row in rows)
                for (int i = 0; i < n; i++) row[i] = Out(row[i], types[i]);
            w.Result(names, types, rows);
            w.Done(token, 0x11, 0xC1, rows.Count);
            return;
        }
        int count = cmd.ExecuteNonQuery();
        int code = t[0].Is("insert") ? 0xC3 : t[0].Is("update") ? 0xC5 : t[0].Is("delete") ? 0xC4 : 0;
        w.Done(token, code == 0 ? 1 : 0x11, code, code == 0 ? 0 : count);
    }

    // SELECT @a = x, @b = y FROM ...: the last row's values go to the variables.
    static void Assign(List<Tok> t, Scope sc)
    {
        var vars = new List<string>();
        var sel = new List<Tok> { t[0] };
        int i = 1, depth = 0;
        while (i < t.Count)
        {
            vars.Add(t[i].T);
            if (vars.Count > 1) sel.Add(new Tok(TK.Sym, ","));
            for (i += 2; i < t.Count; i++)
            {
                if (t[i].Is("(")) depth++;
                else if (t[i].Is(")")) depth--;
                else if (depth == 0 && (t[i].Is(",") || t[i].Is("from"))) break;
                sel.Add(t[i]);
            }
            if (i < t.Count && t[i].Is(",")) i++; else break;
        }
        sel.AddRange(t.Skip(i));
        var used = new HashSet<string>();
        using var cmd = Command(Translate(sel, 0, sel.Count, used), used, sc);
        using var r = cmd.ExecuteReader();
        while (r.Read())
            for (int k = 0; k < vars.Count; k++)
            {
                var v = Lookup(sc, vars[k]);
                v.Value = Coerce(r.IsDBNull(k) ? null : r.GetValue(k), v.Type);
            }
    }

    // CREATE TABLE: identity → INTEGER PRIMARY KEY AUTOINCREMENT, text columns COLLATE NOCASE, declared type names kept.
    static string CreateTable(List<Tok> t)
    {
        var defs = new List<string>();
        int i = 4, depth = 0, st = 4;
        for (; i < t.Count - 1; i++)
        {
            if (t[i].Is("(")) depth++;
            else if (t[i].Is(")")) depth--;
            if (depth != 0 || !t[i].Is(",") && i < t.Count - 2) continue;
            int end = t[i].Is(",") ? i : i + 1;
            var d = t.GetRange(st, end - st);
            st = i + 1;
            if (d[0].Is("constraint") || d[0].Is("primary") || d[0].Is("unique")) { defs.Add(Translate(d, 0, d.Count, new())); continue; }
            int j = 2;
            var type = d[1].T.ToLowerInvariant();
            if (d.Count > 2 && d[2].Is("(")) { type += "(" + d[3].T.ToLowerInvariant() + ")"; j = 5; }
            if (type.EndsWith("(max)")) type = "ntext";
            var name = Name(d[0]);
            if (d.Any(x => x.Is("identity"))) defs.Add(name + " INTEGER PRIMARY KEY AUTOINCREMENT");
            else defs.Add(name + " " + type + (IsText(type) ? " COLLATE NOCASE " : " ") + Translate(d, j, d.Count, new()));
        }
        return "CREATE TABLE " + Name(t[2]) + " (" + string.Join(", ", defs) + ")";
    }

    static string Name(Tok k) => k.Q ? "\"" + k.T + "\"" : k.T;

    static List<string> InsertColumns(string table)
    {
        using var c = db.CreateCommand();
        c.CommandText = "PRAGMA table_info(\"" + table.Replace("\"", "") + "\")";
        using var r = c.ExecuteReader();
        var l = new List<string>();
        while (r.Read())
            if (!(r.GetInt64(5) > 0 && r.GetString(2).Equals("INTEGER", Ic))) l.Add("\"" + r.GetString(1) + "\"");
        if (l.Count == 0) throw new SqlError($"Invalid object name '{table}'.", 208);
        return l;
    }

    // Tokens of T-SQL → SQLite text. Variables become lower-case SQLite parameters, listed in used.
    static string Translate(List<Tok> t, int a, int b, HashSet<string> used)
    {
        var sb = new StringBuilder();
        var limits = new Dictionary<int, string>();
        int depth = 0;
        void Put(string s)
        {
            if (sb.Length > 0)
            {
                char p = sb[^1], c = s[0];
                if (!(p is '.' or '(' || c is '.' or ')' or ',' || c == '(' && (char.IsLetterOrDigit(p) || p == '_'))) sb.Append(' ');
            }
            sb.Append(s);
        }
        for (int i = a; i < b; i++)
        {
            var k = t[i];
            bool call = i + 1 < b && t[i + 1].Is("(");
            if (k.K == TK.Str) Put("'" + k.T.Replace("'", "''") + "'");
            else if (k.K == TK.Var) { var n = k.T.ToLowerInvariant(); used.Add(n); Put(n); }
            else if (k.Is("top") && i > a && (t[i - 1].Is("select") || t[i - 1].Is("distinct")))
            {
                if (call) { limits[depth] = t[i + 2].T; i += 3; }
                else limits[depth] = t[++i].T;
            }
            else if (k.Is("getdate") && call) { Put("(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))"); i += 2; }
            else if (k.Is("isnull") && call) Put("ifnull");
            else if (k.Is("convert") && call)
            {   // CONVERT(type[(n)], x[, style]) → tsql_convert('type(n)', x[, style])
                int j = i + 3;
                var type = t[i + 2].T;
                if (t[j].Is("(")) { type += "(" + t[j + 1].T + ")"; j += 3; }
                Alias(t, Close(t, i + 1, b), b, type);
                Put("tsql_convert('" + type + "'");
                depth++;
                i = j - 1;
            }
            else if (k.Is("cast") && call)
            {   // CAST(x AS type) → tsql_convert('type', x)
                int m = Close(t, i + 1, b), asAt = t.FindLastIndex(m, m - i, x => x.Is("as"));
                var type = string.Concat(t.Skip(asAt + 1).Take(m - asAt - 1).Select(x => x.T));
                Alias(t, m, b, type);
                Put("tsql_convert('" + type + "', " + Translate(t, i + 2, asAt, used) + ")");
                i = m;
            }
            else if (k.Is("delete") && !(i + 1 < b && t[i + 1].Is("from"))) Put("DELETE FROM");
            else if (k.Is("insert"))
            {   // INSERT [INTO] t [(cols)]: without a column list SQL Server leaves out the identity column
                int j = i + 1 < b && t[i + 1].Is("into") ? i + 2 : i + 1;
                Put("INSERT INTO " + Name(t[j]));
                if (j + 1 < b && !t[j + 1].Is("(")) Put("(" + string.Join(",", InsertColumns(t[j].T)) + ")");
                i = j;
            }
            else if (k.Is("(")) { depth++; Put("("); }
            else if (k.Is(")"))
            {
                if (limits.Remove(depth, out var n)) Put("LIMIT " + n);
                depth--;
                Put(")");
            }
            else Put(k.K == TK.Word ? Name(k) : k.T);
        }
        if (limits.Remove(0, out var l0)) Put("LIMIT " + l0);
        return sb.ToString();
    }

    static int Close(List<Tok> t, int open, int b)
    {
        for (int m = open, d = 0; m < b; m++)
            if (t[m].Is("(")) d++;
            else if (t[m].Is(")") && --d == 0) return m;
        throw new SqlError("Incorrect syntax: ')' expected.", 102);
    }

    static void Alias(List<Tok> t, int close, int b, string type)
    {
        if (close + 2 < b && t[close + 1].Is("as")) castAs[t[close + 2].T] = type;
    }

    static object Like(string pattern, string v)
    {
        var rx = likes.GetOrAdd(pattern, p =>
        {
            var sb = new StringBuilder("^");
            for (int i = 0; i < p.Length; i++)
            {
                char c = p[i];
                int e = c == '[' && i + 2 < p.Length ? p.IndexOf(']', i + 2) : -1;
                if (c == '%') sb.Append(".*");
                else if (c == '_') sb.Append('.');
                else if (e > 0)
                {   // [abc], [a-z], [^a], and the escapes [[] [%] [_]
                    var cls = p[(i + 1)..e];
                    bool neg = cls.StartsWith('^') && cls.Length > 1;
                    sb.Append(neg ? "[^" : "[");
                    foreach (char x in neg ? cls[1..] : cls) sb.Append(x is '\\' or ']' or '[' or '^' ? "\\" + x : x.ToString());
                    sb.Append(']');
                    i = e;
                }
                else sb.Append(Regex.Escape(c.ToString()));
            }
            return new Regex(sb.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.CultureInvariant | RegexOptions.Singleline);
        });
        return rx.IsMatch(v) ? 1L : 0L;
    }

    static object Convert2(string type, object v, long style)
    {
        if (v is DBNull) v = null;
        // Only style 103 is applied, and only when converting to a text type; any other style
        // number is ignored here, while SQL Server applies each style it defines.
        if (style == 103 && IsText(type) && v != null)
            try { v = (v as DateTime? ?? DateTime.Parse(Convert.ToString(v, Inv), Inv)).ToString("dd/MM/yyyy", Inv); }
            catch (FormatException) { }
        return Coerce(v, type) ?? DBNull.Value;
    }

    static string Base(string type)
    {
        if (type == null) return "";
        int i = type.IndexOf('(');
        return (i < 0 ? type : type[..i]).Trim().ToLowerInvariant();
    }

    static bool IsText(string type) => Base(type) is "nvarchar" or "varchar" or "nchar" or "char" or "ntext" or "text" or "sysname";

    // A value converted to a declared T-SQL type, as held in SQLite: long, double, string (datetimes as text) or null.
    static object Coerce(object v, string type)
    {
        if (v is null or DBNull) return null;
        var bt = Base(type);
        try
        {
            switch (bt)
            {
                case "int" or "bigint" or "smallint" or "tinyint":
                    return v switch
                    {
                        string s => s.Trim() == "" ? 0L : long.Parse(s.Trim(), NumberStyles.Integer, Inv),
                        bool x => x ? 1L : 0L,
                        double x => (long)x,
                        decimal x => (long)x,
                        _ => Convert.ToInt64(v, Inv),
                    };
                case "bit":
                    return v switch
                    {
                        string s => s.Trim().ToLowerInvariant() switch { "true" or "1" => 1L, "false" or "0" or "" => 0L, _ => throw new FormatException() },
                        bool x => x ? 1L : 0L,
                        _ => Convert.ToDouble(v, Inv) != 0 ? 1L : 0L,
                    };
                // money, smallmoney, decimal and numeric are all held and computed as double here,
                // not as SQL Server's exact fixed-point values, so rounding can differ from SQL
                // Server.
                case "money" or "smallmoney" or "decimal" or "numeric" or "float" or "real":
                    return v switch
                    {
                        string s => s.Trim() == "" ? 0.0 : double.Parse(s, NumberStyles.Any, Inv),
                        bool x => x ? 1.0 : 0.0,
                        _ => Convert.ToDouble(v, Inv),
                    };
                // A date value gets a time part here, as a datetime would, unlike SQL Server's
                // date type, which holds no time of day.
                case "datetime" or "smalldatetime" or "date":
                    return (v as DateTime? ?? DateTime.Parse(Convert.ToString(v, Inv), Inv)).ToString(DateFmt, Inv);
            }
            if (!IsText(type))
                return v switch { DateTime x => x.ToString(DateFmt, Inv), bool x => x ? 1L : 0L, decimal or float => Convert.ToDouble(v), int or short or byte => Convert.ToInt64(v), _ => v };
            var str = v switch { DateTime x => x.ToString(DateFmt, Inv), bool x => x ? "1" : "0", _ => Convert.ToString(v, Inv) };
            int n = int.TryParse(type[(type.IndexOf('(') + 1)..].TrimEnd(')'), out var len) ? len : 0;
            return n > 0 && str.Length > n ? str[..n] : str;
        }
        catch (Exception e) when (e is FormatException or OverflowException or InvalidCastException)
        {
            throw new SqlError($"Conversion failed when converting the value '{v}' to data type {bt}.", 245);
        }
    }

    // SQL Server type of a result column: from the declared column type, else from the values.
    static string ColType(string decl, List<object[]> rows, int i)
    {
        switch (decl)
        {
            case "INTEGER" or "REAL" or "TEXT" or "BLOB" or "" or null:
                string t = null;
                const string order = "int bigint float nvarchar";
                foreach (var r in rows)
                {
                    var k = r[i] switch { long l => l is < int.MinValue or > int.MaxValue ? "bigint" : "int", double => "float", null => null, _ => "nvarchar" };
                    if (k != null && (t == null || order.IndexOf(k, Ic) > order.IndexOf(t, Ic))) t = k;
                }
                return t ?? (decl == "INTEGER" ? "int" : "nvarchar");
        }
        // decimal and numeric columns are reported as money, and date as datetime, whereas SQL
        // Server reports each column with its own type, precision and scale.
        return Base(decl) switch
        {
            "int" or "smallint" or "tinyint" => "int",
            "bigint" => "bigint",
            "bit" => "bit",
            "money" or "smallmoney" or "decimal" or "numeric" => "money",
            "float" or "real" => "float",
            "datetime" or "smalldatetime" or "date" => "datetime",
            _ => "nvarchar",
        };
    }

    static object Out(object v, string type) => v == null ? null : type switch
    {
        "int" => (int)(long)Coerce(v, "int"),
        "bigint" => (long)Coerce(v, "bigint"),
        "bit" => (long)Coerce(v, "bit") != 0,
        "money" => (decimal)(double)Coerce(v, "money"),
        "float" => (double)Coerce(v, "float"),
        "datetime" => DateTime.ParseExact((string)Coerce(v, "datetime"), DateFmt, Inv),
        _ => (string)Coerce(v, "nvarchar"),
    };
}
