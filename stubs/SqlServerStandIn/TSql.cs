// Stand-in for SQL Server, written for this project's tests and local runs: not a real database server.
// This file splits T-SQL text into tokens and statements (IF/ELSE, BEGIN/END, DECLARE, SET, RETURN, EXEC,
// CREATE PROCEDURE and plain SQL statements); Engine.cs runs them on SQLite.
using System.Globalization;
using System.Text;

namespace SqlServerStandIn;

enum TK { Word, Var, Str, Num, Sym }

// Q: the name was written in brackets ([file]); a Str token holds the text without quotes.
sealed record Tok(TK K, string T, bool Q = false)
{
    public bool Is(string s) => K is TK.Word or TK.Sym && !Q && string.Equals(T, s, StringComparison.OrdinalIgnoreCase);
}

abstract class Stmt { }
sealed class Block : Stmt { public readonly List<Stmt> Body = new(); }
sealed class IfStmt : Stmt { public List<Tok> Cond; public Stmt Then, Else; }
sealed class DeclareStmt : Stmt { public readonly List<(string Name, string Type, List<Tok> Init)> Vars = new(); }
sealed class SetStmt : Stmt { public string Name; public List<Tok> Expr; }
sealed class ReturnStmt : Stmt { public List<Tok> Expr; }
sealed class ExecStmt : Stmt { public string Proc; public readonly List<(string Name, List<Tok> Expr)> Args = new(); }
sealed class SqlStmt : Stmt { public List<Tok> Toks; }
sealed class CreateProcStmt : Stmt { public Proc Proc; }

sealed record PDef(string Name, string Type, object Default);
sealed class Proc { public string Name; public readonly List<PDef> Params = new(); public List<Stmt> Body; }

sealed class TSql
{
    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase)
        { "select", "insert", "update", "delete", "declare", "set", "if", "else", "begin", "end", "return", "exec", "execute", "create" };

    readonly List<Tok> t;
    int p;
    TSql(List<Tok> toks) { t = toks; }

    public static List<Stmt> Parse(string sql) => new TSql(Lex(sql)).All();

    public static bool IsCreateProc(string sql)
    {
        var k = Lex(sql);
        return k.Count > 1 && k[0].Is("create") && (k[1].Is("procedure") || k[1].Is("proc"));
    }

    // The @params string of sp_executesql: "@a int, @b nvarchar(50)".
    public static List<PDef> ParamDecls(string decl)
    {
        var q = new TSql(Lex(decl ?? ""));
        var l = new List<PDef>();
        while (q.p < q.t.Count && q.t[q.p].K == TK.Var)
        {
            var name = q.t[q.p++].T;
            if (q.Is("as")) q.p++;
            l.Add(new PDef(name, q.TypeName(), null));
            while (q.p < q.t.Count && !q.Is(",")) q.p++;
            q.p++;
        }
        return l;
    }

    public static List<Tok> Lex(string s)
    {
        var r = new List<Tok>();
        int i = 0;
        while (i < s.Length)
        {
            char c = s[i];
            int st = i;
            if (char.IsWhiteSpace(c)) i++;
            else if (c == '-' && At(s, i + 1) == '-') { while (i < s.Length && s[i] != '\n') i++; }
            else if (c == '/' && At(s, i + 1) == '*') { int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal); i = e < 0 ? s.Length : e + 2; }
            else if (c == '\'' || (c is 'N' or 'n' && At(s, i + 1) == '\''))
            {
                i += c == '\'' ? 1 : 2;
                var sb = new StringBuilder();
                while (true)
                {
                    if (i >= s.Length) throw new SqlError("Unclosed quotation mark after the character string '" + sb + "'.", 105);
                    if (s[i] != '\'') sb.Append(s[i++]);
                    else if (At(s, i + 1) == '\'') { sb.Append('\''); i += 2; }
                    else { i++; break; }
                }
                r.Add(new Tok(TK.Str, sb.ToString()));
            }
            else if (char.IsDigit(c) || (c == '.' && char.IsDigit(At(s, i + 1))))
            {
                while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '.')) i++;
                r.Add(new Tok(TK.Num, s[st..i]));
            }
            else if (char.IsLetter(c) || c is '_' or '@' or '#')
            {
                i++;
                while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] is '_' or '@' or '#' or '$')) i++;
                r.Add(new Tok(c == '@' ? TK.Var : TK.Word, s[st..i]));
            }
            else if (c == '[' && s.IndexOf(']', i) is var e and > 0) { r.Add(new Tok(TK.Word, s[(i + 1)..e], true)); i = e + 1; }
            else if (i + 1 < s.Length && s.Substring(i, 2) is "<>" or "<=" or ">=" or "!=") { r.Add(new Tok(TK.Sym, s.Substring(i, 2))); i += 2; }
            else { r.Add(new Tok(TK.Sym, c.ToString())); i++; }
        }
        return r;
    }

    static char At(string s, int i) => i < s.Length ? s[i] : '\0';

    bool Is(string w, int at = -1) => (at < 0 ? p : at) < t.Count && t[at < 0 ? p : at].Is(w);

    void Expect(string w)
    {
        if (!Is(w)) throw new SqlError($"Incorrect syntax near '{(p < t.Count ? t[p].T : "end of batch")}': '{w}' expected.", 102);
        p++;
    }

    List<Stmt> All()
    {
        var l = new List<Stmt>();
        while (p < t.Count)
            if (Is(";")) p++;
            else l.Add(Statement());
        return l;
    }

    Stmt Statement()
    {
        while (Is(";")) p++;
        if (p >= t.Count) throw new SqlError("Incorrect syntax near the end of the batch.", 102);
        string w = t[p].K == TK.Word && !t[p].Q ? t[p].T.ToLowerInvariant() : "";
        switch (w)
        {
            case "begin":
                {
                    p++;
                    var b = new Block();
                    while (!Is("end"))
                    {
                        if (p >= t.Count) throw new SqlError("Incorrect syntax: END expected.", 102);
                        if (Is(";")) p++; else b.Body.Add(Statement());
                    }
                    p++;
                    return b;
                }
            case "if":
                {
                    p++;
                    var s = new IfStmt { Cond = Scan("if") };
                    s.Then = Statement();
                    while (Is(";")) p++;
                    if (Is("else")) { p++; s.Else = Statement(); }
                    return s;
                }
            case "declare":
                {
                    p++;
                    var d = new DeclareStmt();
                    while (true)
                    {
                        var name = t[p++].T;
                        if (Is("as")) p++;
                        var type = TypeName();
                        List<Tok> init = null;
                        if (Is("=")) { p++; init = Scan("declare", true); }
                        d.Vars.Add((name, type, init));
                        if (!Is(",")) return d;
                        p++;
                    }
                }
            case "set":
                {
                    p++;
                    if (t[p].K != TK.Var)
                    {   // SET NOCOUNT ON, SET IDENTITY_INSERT t ON ...: nothing to do here
                        while (p < t.Count && !Is("on") && !Is("off")) p++;
                        p++;
                        // The skipped options have no effect, so after SET NOCOUNT ON the row
                        // counts are still reported in the DONE tokens, unlike SQL Server, which
                        // then leaves them out.
                        return new Block();
                    }
                    var s = new SetStmt { Name = t[p++].T };
                    Expect("=");
                    s.Expr = Scan("set");
                    return s;
                }
            case "return":
                p++;
                return new ReturnStmt { Expr = p < t.Count && (t[p].K is TK.Num or TK.Var || Is("(") || Is("-")) ? Scan("return") : null };
            case "else":
            case "end":
                throw new SqlError($"Incorrect syntax near the keyword '{t[p].T}'.", 156);
            case "exec":
            case "execute":
                p++;
                return Exec();
            case "create" when Is("procedure", p + 1) || Is("proc", p + 1):
                return CreateProc();
            default:
                // A batch may start with a procedure call without EXEC: "dvt_AddKHonline 1 , 5 , @IP"
                if (p == 0 && t[p].K == TK.Word && !Starts.Contains(t[p].T)) return Exec();
                return new SqlStmt { Toks = Scan(w) };
        }
    }

    // The tokens of one statement (or condition/expression) up to where the next statement starts.
    List<Tok> Scan(string lead, bool comma = false)
    {
        int st = p, depth = 0, cases = 0;
        bool seenSet = false, seenBody = false;
        for (; p < t.Count; p++)
        {
            var k = t[p];
            if (k.K == TK.Sym)
            {
                if (k.T == "(") depth++;
                else if (k.T == ")") depth--;
                else if (depth == 0 && (k.T == ";" || (comma && k.T == ","))) break;
                continue;
            }
            if (k.K != TK.Word || k.Q) continue;
            if (k.Is("case")) cases++;
            else if (k.Is("end") && cases > 0) { cases--; continue; }
            if (cases > 0) continue;   // WHEN ... ELSE ... of a CASE
            if (k.Is("values")) seenBody = true;
            if (depth != 0 || p == st || !Starts.Contains(k.T)) continue;
            if (k.Is("select") && lead == "insert" && !seenBody) { seenBody = true; continue; }
            if (k.Is("select") && (t[p - 1].Is("union") || t[p - 1].Is("all") || t[p - 1].Is("except") || t[p - 1].Is("intersect"))) continue;
            if (k.Is("set") && lead == "update" && !seenSet) { seenSet = true; continue; }
            break;
        }
        return t.GetRange(st, p - st);
    }

    string TypeName()
    {
        var s = t[p++].T.ToLowerInvariant();
        if (!Is("(")) return s;
        var sb = new StringBuilder(s);
        do sb.Append(t[p].T.ToLowerInvariant()); while (!t[p++].Is(")"));
        return sb.ToString();
    }

    Stmt Exec()
    {
        var e = new ExecStmt();
        // The @rc of EXEC @rc = proc is skipped and never receives the return status, unlike SQL
        // Server, which assigns it.
        if (t[p].K == TK.Var && Is("=", p + 1)) p += 2;   // EXEC @rc = proc
        e.Proc = t[p++].T;
        while (p < t.Count && !Is(";") && !(t[p].K == TK.Word && Starts.Contains(t[p].T)))
        {
            string name = null;
            if (t[p].K == TK.Var && Is("=", p + 1)) { name = t[p].T; p += 2; }
            var x = Scan("exec", true);
            if (x.Count > 1 && (x[^1].Is("output") || x[^1].Is("out"))) x.RemoveAt(x.Count - 1);
            e.Args.Add((name, x));
            if (!Is(",")) break;
            p++;
        }
        return e;
    }

    Stmt CreateProc()
    {
        p += 2;
        var pr = new Proc { Name = t[p++].T };
        bool paren = Is("(");
        if (paren) p++;
        while (p < t.Count && t[p].K == TK.Var)
        {
            var name = t[p++].T;
            if (Is("as")) p++;
            var type = TypeName();
            object def = null;
            if (Is("="))
            {
                p++;
                bool neg = Is("-");
                if (neg) p++;
                var k = t[p++];
                def = k.K == TK.Str ? k.T : k.K == TK.Num ? (neg ? -1 : 1) * double.Parse(k.T, CultureInfo.InvariantCulture) : null;
            }
            // OUTPUT is skipped, so the parameter acts as input only, whereas SQL Server hands its
            // final value back to the caller.
            if (Is("output") || Is("out")) p++;
            pr.Params.Add(new PDef(name, type, def));
            if (Is(",")) p++;
        }
        if (paren) Expect(")");
        Expect("as");
        pr.Body = All();
        return new CreateProcStmt { Proc = pr };
    }
}
