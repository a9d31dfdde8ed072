// Stands in for SQL Server's batch execution: control flow (IF, BEGIN...END, DECLARE, SET, USE,
// transactions), procedures and the database commands; other statements are translated and run on SQLite.
namespace SqlServerStandIn;

sealed partial class Session
{
    static readonly HashSet<string> Starters = new(StringComparer.OrdinalIgnoreCase) {
        "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "ELSE", "BEGIN", "END", "CREATE", "DROP", "ALTER",
        "USE", "EXEC", "EXECUTE", "BACKUP", "RESTORE", "BULK", "TRUNCATE", "PRINT", "RETURN", "COMMIT", "ROLLBACK", "WHILE" };

    /// Index of the token that ends the statement starting at start.
    static int StmtEnd(List<Tok> t, int start, int end)
    {
        int depth = 0, cases = 0;
        string first = t[start].Up;
        bool sawSet = false, sawBody = false;
        for (int j = start; j < end; j++)
        {
            var k = t[j];
            if (k.K == TK.LP) { depth++; continue; }
            if (k.K == TK.RP) { if (--depth < 0) return j; continue; }
            if (depth > 0) continue;
            if (k.K == TK.Semi) return j;
            if (k.K != TK.Ident) continue;
            string u = k.Up;
            if (u == "CASE") { cases++; continue; }
            if (u == "END" && cases > 0) { cases--; continue; }
            if (u == "ELSE" && cases > 0) continue;
            if (u == "VALUES") sawBody = true;
            if (j == start || !Starters.Contains(u)) continue;
            string prev = t[j - 1].Up;
            if (u == "INSERT" && prev == "BULK") continue;
            if (u == "SELECT" && prev == "AS" && first == "CREATE") continue;
            if (u == "SELECT" && (prev is "UNION" or "ALL" or "EXCEPT" or "INTERSECT")) continue;
            if (u == "SELECT" && first == "INSERT" && !sawBody) { sawBody = true; continue; }
            if (u == "SET" && first == "UPDATE" && !sawSet) { sawSet = true; continue; }
            if (first == "ALTER" && u is "SET" or "ROLLBACK") continue;
            if (u == "IF" && prev is "TABLE" or "DATABASE") continue;
            if ((u is "DELETE" or "UPDATE" or "INSERT") && prev is "ON" or "FOR") continue;
            if (u == "BEGIN" && first == "END") continue;
            return j;
        }
        return end;
    }

    void SkipStatement(List<Tok> t, ref int i, int end)
    {
        if (t[i].Is("BEGIN") && !(i + 1 < end && (t[i + 1].Is("TRAN") || t[i + 1].Is("TRANSACTION"))))
        {
            int nest = 0;
            for (; i < end; i++)
            {
                if (t[i].Is("BEGIN") || t[i].Is("CASE")) nest++;
                else if (t[i].Is("END") && --nest == 0) { i++; return; }
            }
            return;
        }
        if (t[i].Is("IF"))
        {
            i = StmtEnd(t, i + 1, end);
            SkipStatement(t, ref i, end);
            SkipSemis(t, ref i, end);
            if (i < end && t[i].Is("ELSE")) { i++; SkipStatement(t, ref i, end); }
            return;
        }
        i = StmtEnd(t, i, end);
    }

    static void SkipSemis(List<Tok> t, ref int i, int end) { while (i < end && t[i].K == TK.Semi) i++; }

    void Statement(List<Tok> t, ref int i, int end)
    {
        var k = t[i];
        if (k.K == TK.Semi) { i++; return; }
        string u = k.Up;
        string next = i + 1 < end ? t[i + 1].Up : "";
        switch (u)
        {
            case "BEGIN":
                if (next is "TRAN" or "TRANSACTION" or "DISTRIBUTED")
                {
                    i = StmtEnd(t, i + 1, end);
                    BeginTran(output);
                    return;
                }
                // TRY and CATCH are only stepped over. The CATCH block's statements run right
                // after the TRY block when nothing fails, and an error is not caught. SQL Server
                // runs CATCH only on an error.
                if (next is "TRY" or "CATCH") { i += 2; return; }
                i++;
                while (i < end && !t[i].Is("END")) { Statement(t, ref i, end); if (returned) return; }
                i++;
                return;
            case "END":
                i++;
                if (i < end && (t[i].Is("TRY") || t[i].Is("CATCH"))) i++;
                return;
            case "IF":
                {
                    int ce = StmtEnd(t, i + 1, end);
                    bool yes = Values.ToBool(Scalar("SELECT CASE WHEN " + Translate(t.GetRange(i + 1, ce - i - 1)) + " THEN 1 ELSE 0 END") ?? 0L);
                    i = ce;
                    if (yes) Statement(t, ref i, end); else SkipStatement(t, ref i, end);
                    SkipSemis(t, ref i, end);
                    if (i < end && t[i].Is("ELSE"))
                    {
                        i++;
                        if (!yes) Statement(t, ref i, end); else SkipStatement(t, ref i, end);
                    }
                    return;
                }
            case "DECLARE": Declare(t, ref i, end); return;
            case "SET":
                {
                    int se = StmtEnd(t, i + 1, end);
                    // Only SET @var = expr assigns. Options such as SET NOCOUNT ON and compound
                    // forms such as SET @v += 1 are skipped without effect, unlike SQL Server.
                    if (t[i + 1].K == TK.Var && t[i + 2].K == TK.Op && t[i + 2].Text == "=")
                        vars[t[i + 1].Text] = Scalar("SELECT " + Translate(t.GetRange(i + 3, se - i - 3)));
                    i = se;
                    return;
                }
            case "USE":
                {
                    string db = t[i + 1].Text;
                    i = StmtEnd(t, i + 1, end);
                    Use(db);
                    return;
                }
            case "COMMIT": case "ROLLBACK":
                {
                    i = i + 1 < end ? StmtEnd(t, i + 1, end) : end;
                    if (u == "COMMIT") CommitTran(output); else RollbackTran(output);
                    return;
                }
            // PRINT sends nothing to the client, whereas SQL Server returns its text as an
            // informational message.
            case "PRINT": i = StmtEnd(t, i + 1, end); return;
            case "WHILE": throw new SqlError(40000, "WHILE loops are not supported by the stand-in.");
            case "RETURN": returned = true; i = end; return;
            case "EXEC": case "EXECUTE":
                {
                    int ee = StmtEnd(t, i + 1, end);
                    ExecCall(t.GetRange(i + 1, ee - i - 1));
                    i = ee;
                    return;
                }
            case "BACKUP": case "RESTORE": case "BULK": case "CREATE": case "DROP": case "ALTER": case "TRUNCATE":
                {
                    int de = StmtEnd(t, i, end);
                    var st = t.GetRange(i, de - i);
                    i = de;
                    if (u == "BACKUP") Backup(st);
                    else if (u == "RESTORE") Restore(st);
                    else if (u == "BULK") BulkInsert(st);
                    else if (next == "DATABASE") DatabaseCommand(u, st);
                    else if (u == "CREATE" && next == "TABLE") CreateTable(st);
                    else if (u == "TRUNCATE") Run(new List<Tok> { new(TK.Ident, "DELETE"), new(TK.Ident, "FROM") }.Concat(st.Skip(2)).ToList());
                    else if (u == "CREATE" && next is "INDEX" or "UNIQUE" or "CLUSTERED" or "NONCLUSTERED") CreateIndex(st);
                    else if (u == "ALTER" && next == "TABLE") AlterTable(st);
                    else if (u == "ALTER") { }
                    else if (u == "CREATE" && next == "VIEW") CreateView(st);
                    else if (u == "CREATE" && next == "FUNCTION" && st[2].Text.Equals("UF_FwkSplitText", StringComparison.OrdinalIgnoreCase)) { i = end; }
                    else if (u == "CREATE" && next is not ("TABLE" or "INDEX")) throw new SqlError(40000, $"CREATE {next} is not supported by the stand-in.");
                    else Run(st);
                    return;
                }
        }
        if (i == 0 && k.K == TK.Ident && k.Text.StartsWith("sp_", StringComparison.OrdinalIgnoreCase))
        {
            ExecCall(t.GetRange(i, StmtEnd(t, i, end) - i));
            i = StmtEnd(t, i, end);
            return;
        }
        int e = StmtEnd(t, i, end);
        if (e == i) throw new SqlError(102, $"Incorrect syntax near '{k.Text}'.", 15);
        Run(t.GetRange(i, e - i));
        i = e;
    }

    void Declare(List<Tok> t, ref int i, int end)
    {
        i++;
        while (i < end)
        {
            string name = t[i].Text;
            i++;
            if (i < end && t[i].Is("AS")) i++;
            if (i < end && t[i].Is("TABLE"))
            {
                int close = Match(t, i + 1);
                var def = t.GetRange(i + 1, close - i);
                tableVars.Add(name.ToLowerInvariant());
                Exec($"DROP TABLE IF EXISTS temp.\"{name.ToLowerInvariant()}\"");
                Exec($"CREATE TEMP TABLE \"{name.ToLowerInvariant()}\" " + ColumnDefs(def, null, out _));
                i = close + 1;
            }
            else
            {
                int depth = 0;
                while (i < end && !(depth == 0 && (t[i].K == TK.Comma || t[i].K == TK.Semi || (t[i].K == TK.Op && t[i].Text == "=")) ) && !(depth == 0 && t[i].K == TK.Ident && Starters.Contains(t[i].Up)))
                {
                    if (t[i].K == TK.LP) depth++;
                    if (t[i].K == TK.RP) depth--;
                    i++;
                }
                vars[name] = null;
                if (i < end && t[i].K == TK.Op && t[i].Text == "=")
                {
                    int ve = i + 1, d = 0;
                    while (ve < end && !(d == 0 && (t[ve].K == TK.Comma || t[ve].K == TK.Semi || (t[ve].K == TK.Ident && Starters.Contains(t[ve].Up) && !t[ve].Is("SELECT")))))
                    { if (t[ve].K == TK.LP) d++; if (t[ve].K == TK.RP) d--; ve++; }
                    vars[name] = Scalar("SELECT " + Translate(t.GetRange(i + 1, ve - i - 1)));
                    i = ve;
                }
            }
            if (i < end && t[i].K == TK.Comma) { i++; continue; }
            break;
        }
    }

    static int Match(List<Tok> t, int open)
    {
        int depth = 0;
        for (int j = open; j < t.Count; j++)
        {
            if (t[j].K == TK.LP) depth++;
            else if (t[j].K == TK.RP && --depth == 0) return j;
        }
        throw new SqlError(102, "Incorrect syntax: unbalanced parentheses.", 15);
    }

    void Use(string db)
    {
        string old = Database;
        Database = EnsureDb(db);
        output.EnvChange(1, Database, old);
        output.Info(5701, $"Changed database context to '{Database}'.");
    }

    void ExecCall(List<Tok> t)
    {
        if (t.Count == 0) return;
        int at = 0;
        if (t[0].K == TK.Var && t.Count > 1 && t[1].Text == "=") at = 2;
        if (t[at].K == TK.LP) { ExecuteNested(Values.ToText(Scalar("SELECT " + Translate(t.GetRange(at + 1, Match(t, at) - at - 1))))); return; }
        var name = new List<string>();
        name.Add(t[at++].Text);
        while (at + 1 < t.Count && t[at].K == TK.Dot) { if (t[at + 1].IsName) name.Add(t[at + 1].Text); at += t[at + 1].IsName ? 2 : 1; }
        string proc = name.Last();
        var args = new List<object>();
        var named = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        while (at < t.Count)
        {
            int stop = at, d = 0;
            while (stop < t.Count && !(d == 0 && t[stop].K == TK.Comma)) { if (t[stop].K == TK.LP) d++; if (t[stop].K == TK.RP) d--; stop++; }
            var part = t.GetRange(at, stop - at);
            string pname = null;
            if (part.Count > 2 && part[0].K == TK.Var && part[1].Text == "=") { pname = part[0].Text; part = part.GetRange(2, part.Count - 2); }
            if (part.Count > 0 && part[^1].Is("OUTPUT")) part.RemoveAt(part.Count - 1);
            object v = part.Count == 1 && part[0].K == TK.Ident ? part[0].Text : Scalar("SELECT " + Translate(part));
            if (pname != null) named[pname] = v;
            args.Add(v);
            at = stop + 1;
        }
        if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            var saved = vars;
            vars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var p in named) if (!p.Key.Equals("@stmt", StringComparison.OrdinalIgnoreCase) && !p.Key.Equals("@params", StringComparison.OrdinalIgnoreCase)) vars[p.Key] = p.Value;
            ExecuteNested(Values.ToText(args[0]));
            vars = saved;
            return;
        }
        Procedure(proc, args, named);
    }

    void ExecuteNested(string sql)
    {
        var toks = Lexer.Tokenize(sql);
        int i = 0;
        bool was = returned;
        while (i < toks.Count && !returned) Statement(toks, ref i, toks.Count);
        returned = was;
    }
}
