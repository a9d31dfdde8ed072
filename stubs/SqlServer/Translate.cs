// Stands in for SQL Server's T-SQL dialect: rewrites one statement into SQLite SQL (names, TOP, functions,
// string +, COLLATE, SELECT INTO, SELECT @v =, OUTPUT) and runs it.
using System.Text;

namespace SqlServerStandIn;

sealed partial class Session
{
    static readonly HashSet<string> TableContext = new(StringComparer.OrdinalIgnoreCase) { "FROM", "JOIN", "INTO", "UPDATE", "TABLE" };
    static readonly HashSet<string> FromEnd = new(StringComparer.OrdinalIgnoreCase) { "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "ON", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER", "SET", "VALUES", "SELECT", "OPTION", "OUTPUT" };
    static readonly HashSet<string> StringFuncs = new(StringComparer.OrdinalIgnoreCase) { "RTRIM", "LTRIM", "SUBSTRING", "SUBSTR", "REPLACE", "UPPER", "LOWER", "CHAR", "NCHAR", "SPACE", "LEFT", "RIGHT", "CONVERT", "CAST", "STR", "QUOTENAME", "REPLICATE", "TRIM" };
    static readonly Dictionary<string, string> Renames = new(StringComparer.OrdinalIgnoreCase) {
        ["ISNULL"] = "ifnull", ["SUBSTRING"] = "substr", ["LEFT"] = "tsql_left", ["RIGHT"] = "tsql_right", ["LEN"] = "tsql_len",
        ["GETDATE"] = "getdate", ["SYSDATETIME"] = "getdate", ["CHARINDEX"] = "charindex", ["DATEADD"] = "dateadd", ["DATEPART"] = "datepart",
        ["DATEDIFF"] = "datediff", ["CEILING"] = "tsql_ceiling", ["FLOOR"] = "tsql_floor", ["DATALENGTH"] = "datalength", ["NCHAR"] = "char" };

    /// Rewrites a T-SQL expression or statement (its tokens) into SQLite SQL.
    internal string Translate(List<Tok> src)
    {
        var t = new List<Tok>(src);
        while (t.Count > 0 && t[^1].K == TK.Semi) t.RemoveAt(t.Count - 1);
        Names(t);
        InsertSelect(t);
        Functions(t);
        Top(t);
        Plus(t);
        var sb = new StringBuilder();
        for (int i = 0; i < t.Count; i++)
        {
            if (i > 0 && t[i].K != TK.Dot && t[i - 1].K != TK.Dot && !(t[i].K == TK.LP && t[i - 1].K == TK.Ident)) sb.Append(' ');
            sb.Append(t[i].Emit());
        }
        return sb.ToString();
    }

    Tok Qualified(string name)
    {
        if (tableVars.Contains(name)) return new Tok(TK.Quoted, name.ToLowerInvariant());
        if (unqualified) return new Tok(TK.Quoted, name);
        return new Tok(TK.Ident, "\"" + Database + "\".\"" + name.Replace("\"", "\"\"") + "\"");
    }

    void Names(List<Tok> t)
    {
        bool fromList = false;
        int fromDepth = 0, depth = 0;
        for (int i = 0; i < t.Count; i++)
        {
            var k = t[i];
            if (k.K == TK.LP) depth++;
            if (k.K == TK.RP) { depth--; if (depth < fromDepth) fromList = false; }
            // db.dbo.table, db..table, dbo.table
            if (k.IsName && i + 2 < t.Count && t[i + 1].K == TK.Dot)
            {
                if (t[i + 2].K == TK.Dot && i + 3 < t.Count && t[i + 3].IsName)
                {
                    string db = EnsureDb(k.Text);
                    string name3 = t[i + 3].Text;
                    t.RemoveRange(i, 4);
                    t.Insert(i, new Tok(TK.Ident, "\"" + db + "\".\"" + name3 + "\""));
                    continue;
                }
                if (t[i + 2].IsName && i + 4 < t.Count && t[i + 3].K == TK.Dot && t[i + 4].IsName && t[i + 2].Text.Equals("dbo", StringComparison.OrdinalIgnoreCase))
                {
                    string db = EnsureDb(k.Text);
                    string name = t[i + 4].Text;
                    t.RemoveRange(i, 5);
                    t.Insert(i, new Tok(TK.Ident, "\"" + db + "\".\"" + name + "\""));
                    continue;
                }
                if (k.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) && t[i + 2].IsName) { t.RemoveRange(i, 2); k = t[i]; }
                else if (k.Text.Equals("sys", StringComparison.OrdinalIgnoreCase) || k.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase))
                {
                    string view = Catalog(k.Text + "." + t[i + 2].Text);
                    t.RemoveRange(i, 3);
                    t.Insert(i, new Tok(TK.Quoted, view));
                    continue;
                }
            }
            if (k.K == TK.Var && tableVars.Contains(k.Text)) { t[i] = new Tok(TK.Quoted, k.Text.ToLowerInvariant()); continue; }
            if (k.K == TK.Ident && (k.Up is "SYSOBJECTS" or "SYSCOLUMNS") && i > 0 && t[i - 1].Is("FROM")) { t[i] = new Tok(TK.Quoted, Catalog(k.Up)); continue; }
            if (k.K == TK.Ident && k.Up == "COLLATE" && i + 1 < t.Count)
            {
                // SQL Server compares by the named collation itself. Here a name ending in _BIN or
                // _BIN2, or containing _CS_, becomes SQLite's BINARY, and every other name becomes
                // NOCASE. Accent sensitivity, width and language rules of the collation are lost.
                t[i + 1] = new Tok(TK.Ident, t[i + 1].Text.EndsWith("_BIN", StringComparison.OrdinalIgnoreCase) || t[i + 1].Text.EndsWith("_BIN2", StringComparison.OrdinalIgnoreCase) || t[i + 1].Text.Contains("_CS_", StringComparison.OrdinalIgnoreCase) ? "BINARY" : "NOCASE");
                i++;
                continue;
            }
            // Table hints such as WITH (NOLOCK), WITH (UPDLOCK) or WITH (SERIALIZABLE) are removed
            // with their brackets and have no effect here. SQL Server applies them as locking and
            // isolation choices for that table.
            if (k.K == TK.Ident && k.Up == "WITH" && i + 1 < t.Count && t[i + 1].K == TK.LP && i + 2 < t.Count && t[i + 2].Up is "NOLOCK" or "UPDLOCK" or "ROWLOCK" or "HOLDLOCK" or "READPAST" or "TABLOCK" or "TABLOCKX" or "XLOCK" or "PAGLOCK" or "READUNCOMMITTED" or "READCOMMITTED" or "SERIALIZABLE" or "REPEATABLEREAD")
            {
                t.RemoveRange(i, Match(t, i + 1) - i + 1);
                i--;
                continue;
            }
            // A bare (NOLOCK) after a table name is dropped as well, so it changes nothing here.
            // depth is lowered to undo the rise counted for its opening bracket.
            if (k.K == TK.LP && i + 2 < t.Count && t[i + 1].Up == "NOLOCK" && t[i + 2].K == TK.RP) { t.RemoveRange(i, 3); i--; depth--; continue; }
            bool tableHere = false;
            if (i > 0 && t[i - 1].K == TK.Ident && TableContext.Contains(t[i - 1].Up)) tableHere = true;
            if (i > 1 && t[i - 2].Is("CREATE") && t[i - 1].Is("VIEW")) tableHere = true;
            if (i > 0 && t[i - 1].Is("DELETE") && !k.Is("FROM")) { t.Insert(i, new Tok(TK.Ident, "FROM")); continue; }
            if (i > 0 && t[i - 1].Is("INSERT") && !k.Is("INTO")) { t.Insert(i, new Tok(TK.Ident, "INTO")); continue; }
            if (fromList && depth == fromDepth && i > 0 && t[i - 1].K == TK.Comma) tableHere = true;
            if (k.K == TK.Ident && FromEnd.Contains(k.Up) && depth == fromDepth) fromList = false;
            if (k.Is("FROM")) { fromList = true; fromDepth = depth; }
            if (!tableHere) continue;
            if (k.K == TK.Temp) continue;
            if (k.K == TK.Ident && k.Text.StartsWith("\"")) continue;
            bool functionHere = i > 0 && (t[i - 1].Is("FROM") || t[i - 1].Is("JOIN") || t[i - 1].K == TK.Comma);
            if (!k.IsName || (i + 1 < t.Count && (t[i + 1].K == TK.Dot || (t[i + 1].K == TK.LP && functionHere)))) continue;
            if (k.K == TK.Ident && (k.Up is "SELECT" or "FROM" or "WHERE" or "SET" or "TABLE" or "INTO" or "IF" or "EXISTS")) continue;
            if (k.K == TK.Ident && k.Text.StartsWith("\"")) continue;
            if (k.Text.StartsWith("sys_", StringComparison.OrdinalIgnoreCase)) continue;
            t[i] = Qualified(k.Text);
        }
    }

    /// INSERT INTO t (cols) (SELECT ...): SQLite takes the SELECT without its brackets.
    static void InsertSelect(List<Tok> t)
    {
        for (int i = 0; i + 3 < t.Count; i++)
        {
            if (!t[i].Is("INSERT") || !t[i + 1].Is("INTO")) continue;
            int j = i + 3;
            if (j < t.Count && t[j].K == TK.LP) j = Match(t, j) + 1;
            if (j + 1 >= t.Count || t[j].K != TK.LP || !t[j + 1].Is("SELECT")) continue;
            t.RemoveAt(Match(t, j));
            t.RemoveAt(j);
        }
    }

    void Functions(List<Tok> t)
    {
        for (int i = 0; i < t.Count; i++)
        {
            var k = t[i];
            if (k.K == TK.SysVar)
            {
                t[i] = k.Text switch
                {
                    "@@ROWCOUNT" => new Tok(TK.Num, rowCount.ToString()),
                    "@@IDENTITY" => identity == 0 ? new Tok(TK.Ident, "NULL") : new Tok(TK.Num, identity.ToString()),
                    "@@TRANCOUNT" => new Tok(TK.Num, tranCount.ToString()),
                    "@@VERSION" => new Tok(TK.Str, SqlFunctions.Version),
                    "@@SERVERNAME" => new Tok(TK.Str, settings.MachineName + "\\" + settings.Instance.ToUpperInvariant()),
                    "@@SPID" => new Tok(TK.Num, "51"),
                    "@@ERROR" => new Tok(TK.Num, "0"),
                    _ => throw new SqlError(102, $"Incorrect syntax near '{k.Text}'.", 15)
                };
                continue;
            }
            if (k.K == TK.Str && (k.Text.Equals("True", StringComparison.OrdinalIgnoreCase) || k.Text.Equals("False", StringComparison.OrdinalIgnoreCase))
                && i > 0 && t[i - 1].K == TK.Op && (t[i - 1].Text is "=" or "<>" or "!="))
            { t[i] = new Tok(TK.Num, k.Text.Equals("True", StringComparison.OrdinalIgnoreCase) ? "1" : "0"); continue; }
            if (k.K == TK.Ident && k.Up == "CURRENT_TIMESTAMP") { t[i] = new Tok(TK.Ident, "getdate()"); continue; }
            if (k.K != TK.Ident || i + 1 >= t.Count || t[i + 1].K != TK.LP) continue;
            if (i > 0 && t[i - 1].K == TK.Dot) continue;
            string u = k.Up;
            switch (u)
            {
                case "DATEADD": case "DATEPART": case "DATEDIFF": case "DATENAME":
                    if (i + 2 < t.Count && t[i + 2].K == TK.Ident) t[i + 2] = new Tok(TK.Str, t[i + 2].Text.ToLowerInvariant());
                    break;
                case "YEAR": case "MONTH": case "DAY":
                    t.Insert(i + 2, new Tok(TK.Str, u.ToLowerInvariant())); t.Insert(i + 3, new Tok(TK.Comma, ","));
                    t[i] = new Tok(TK.Ident, "datepart");
                    continue;
                case "CONVERT":
                    {
                        int close = Match(t, i + 1), j = i + 2;
                        var type = new StringBuilder();
                        while (j < close && t[j].K != TK.Comma) type.Append(t[j++].Text);
                        t.RemoveRange(i + 2, j - i - 2);
                        t.Insert(i + 2, new Tok(TK.Str, type.ToString()));
                        t[i] = new Tok(TK.Ident, "tsql_convert");
                        continue;
                    }
                case "CAST":
                    {
                        int close = Match(t, i + 1), d = 0, asAt = -1;
                        for (int j = i + 1; j < close; j++)
                        {
                            if (t[j].K == TK.LP) d++; else if (t[j].K == TK.RP) d--;
                            else if (d == 1 && t[j].Is("AS")) asAt = j;
                        }
                        if (asAt < 0) break;
                        var type = string.Concat(t.GetRange(asAt + 1, close - asAt - 1).Select(x => x.Text));
                        t.RemoveRange(asAt, close - asAt);
                        t.Insert(asAt, new Tok(TK.Comma, ","));
                        t.Insert(asAt + 1, new Tok(TK.Str, type));
                        t[i] = new Tok(TK.Ident, "tsql_cast");
                        continue;
                    }
                case "OBJECT_ID":
                    {
                        int close = Match(t, i + 1);
                        var arg = Scalar("SELECT " + Translate(t.GetRange(i + 2, close - i - 2)));
                        var id = arg == null ? null : ObjectId(Values.ToText(arg));
                        t.RemoveRange(i, close - i + 1);
                        t.Insert(i, id == null ? new Tok(TK.Ident, "NULL") : new Tok(TK.Num, id.ToString()));
                        continue;
                    }
                case "OBJECT_NAME":
                    {
                        int close = Match(t, i + 1);
                        var arg = Scalar("SELECT " + Translate(t.GetRange(i + 2, close - i - 2)));
                        string found = arg == null ? null : Tables(Database).FirstOrDefault(x => SqlFunctions.IdOf(x) == Values.ToLong(arg));
                        t.RemoveRange(i, close - i + 1);
                        t.Insert(i, found == null ? new Tok(TK.Ident, "NULL") : new Tok(TK.Str, found));
                        continue;
                    }
                case "SERVERPROPERTY":
                    {
                        int close = Match(t, i + 1);
                        string prop = t[i + 2].Text;
                        t.RemoveRange(i, close - i + 1);
                        t.Insert(i, new Tok(TK.Str, SqlFunctions.ServerProperty(prop, settings)));
                        continue;
                    }
                // Both functions ignore their argument and always give 'dbo'. SQL Server returns
                // the schema of the given object or schema id, and with no argument SCHEMA_NAME
                // returns the caller's default schema.
                case "OBJECT_SCHEMA_NAME": case "SCHEMA_NAME":
                    { int close = Match(t, i + 1); t.RemoveRange(i, close - i + 1); t.Insert(i, new Tok(TK.Str, "dbo")); continue; }
                // Any argument is dropped and the current database name is returned. SQL Server's
                // DB_NAME(id) names the database with that id.
                case "DB_NAME":
                    { int close = Match(t, i + 1); t.RemoveRange(i, close - i + 1); t.Insert(i, new Tok(TK.Str, Database)); continue; }
                // IDENT_CURRENT('t') ignores the table named and gives this session's last
                // inserted rowid, or NULL when there is none. SQL Server returns the last identity
                // generated for that table by any session. SCOPE_IDENTITY here also sees the same
                // value as @@IDENTITY, with no scope separation.
                case "SCOPE_IDENTITY": case "IDENT_CURRENT":
                    { int close = Match(t, i + 1); t.RemoveRange(i, close - i + 1); t.Insert(i, identity == 0 ? new Tok(TK.Ident, "NULL") : new Tok(TK.Num, identity.ToString())); continue; }
                case "UF_FWKSPLITTEXT":
                    {
                        int close = Match(t, i + 1);
                        var repl = Lexer.Tokenize("(SELECT value AS Item FROM json_each(tsql_split(");
                        repl.AddRange(t.GetRange(i + 2, close - i - 2));
                        repl.AddRange(Lexer.Tokenize(")))"));
                        t.RemoveRange(i, close - i + 1);
                        t.InsertRange(i, repl);
                        i += repl.Count - 1;
                        continue;
                    }
            }
            if (Renames.TryGetValue(u, out var rn)) t[i] = new Tok(TK.Ident, rn);
        }
    }

    /// TOP n / TOP (n) becomes LIMIT n at the end of the same SELECT.
    static void Top(List<Tok> t)
    {
        for (int i = 0; i < t.Count; i++)
        {
            if (!t[i].Is("TOP")) continue;
            int j = i + 1;
            if (j >= t.Count) throw new SqlError(102, "Incorrect syntax near 'TOP'.", 15);
            List<Tok> n;
            if (t[j].K == TK.LP) { int c = Match(t, j); n = t.GetRange(j + 1, c - j - 1); t.RemoveRange(i, c - i + 1); }
            else { n = new List<Tok> { t[j] }; t.RemoveRange(i, 2); }
            // PERCENT is dropped, so TOP 10 PERCENT returns at most 10 rows. SQL Server returns 10
            // percent of the result.
            if (i < t.Count && t[i].Is("PERCENT")) t.RemoveAt(i);
            int depth = 0, k = i;
            for (; k < t.Count; k++)
            {
                if (t[k].K == TK.LP) depth++;
                else if (t[k].K == TK.RP) { if (--depth < 0) break; }
                else if (depth == 0 && (t[k].Is("UNION") || t[k].K == TK.Semi)) break;
            }
            var add = new List<Tok> { new(TK.Ident, "LIMIT"), new(TK.LP, "(") };
            add.AddRange(n);
            add.Add(new Tok(TK.RP, ")"));
            t.InsertRange(k, add);
        }
    }

    /// '+' joins strings where an operand beside it is a string literal or a string function.
    static void Plus(List<Tok> t)
    {
        bool IsCharType(string type) => type.StartsWith("char", StringComparison.OrdinalIgnoreCase) || type.StartsWith("varchar", StringComparison.OrdinalIgnoreCase)
            || type.StartsWith("nchar", StringComparison.OrdinalIgnoreCase) || type.StartsWith("nvarchar", StringComparison.OrdinalIgnoreCase);
        bool IsStringCall(int fn)
        {
            string name = t[fn].Text;
            int close = Match(t, fn + 1);
            if (name == "tsql_convert") return IsCharType(t[fn + 2].Text);
            if (name == "tsql_cast") return IsCharType(t[close - 1].Text);
            if (name == "ifnull") return t[close - 1].K == TK.Str;
            return StringFuncs.Contains(name) || name is "tsql_left" or "tsql_right" or "substr" || name.Equals("char", StringComparison.OrdinalIgnoreCase);
        }
        bool IsStringOperand(int at, int dir)
        {
            if (at < 0 || at >= t.Count) return false;
            var k = t[at];
            if (k.K == TK.Str) return true;
            if (dir > 0 && k.K == TK.Ident && at + 1 < t.Count && t[at + 1].K == TK.LP) return IsStringCall(at);
            if (dir < 0 && k.K == TK.RP)
            {
                int depth = 0, j = at;
                for (; j >= 0; j--) { if (t[j].K == TK.RP) depth++; else if (t[j].K == TK.LP && --depth == 0) break; }
                return j > 0 && t[j - 1].K == TK.Ident && IsStringCall(j - 1);
            }
            return false;
        }
        var marks = new bool[t.Count];
        bool any = false;
        // SQL Server chooses between concatenation and addition by the operand types. Here a '+'
        // becomes || only when a neighbour is a string literal or a call known to return text. For
        // example, two varchar columns joined as a + b stay numeric addition in SQLite.
        for (int i = 0; i < t.Count; i++)
            if (t[i].K == TK.Op && t[i].Text == "+" && (IsStringOperand(i - 1, -1) || IsStringOperand(i + 1, 1))) { marks[i] = true; any = true; }
        if (!any) return;
        // A chain a + b + 'x' at one depth is joined as a whole.
        for (int pass = 0; pass < 2; pass++)
            for (int i = 0; i < t.Count; i++)
            {
                if (!marks[i]) continue;
                for (int dir = -1; dir <= 1; dir += 2)
                {
                    int j = i + dir, depth = 0;
                    for (; j >= 0 && j < t.Count; j += dir)
                    {
                        var k = t[j];
                        if (k.K == (dir > 0 ? TK.LP : TK.RP)) depth++;
                        else if (k.K == (dir > 0 ? TK.RP : TK.LP)) { if (--depth < 0) break; }
                        else if (depth == 0 && (k.K == TK.Comma || (k.K == TK.Ident && (k.Up is "AS" or "FROM" or "WHERE" or "AND" or "OR" or "THEN" or "ELSE" or "WHEN" or "END" or "SELECT" or "LIKE" or "ON" or "IN" or "CASE" or "COLLATE"))
                            || (k.K == TK.Op && k.Text != "+" && k.Text != "."))) break;
                        else if (depth == 0 && k.K == TK.Op && k.Text == "+") marks[j] = true;
                    }
                }
            }
        for (int i = 0; i < t.Count; i++) if (marks[i]) t[i] = new Tok(TK.Op, "||");
    }

    long? ObjectId(string name)
    {
        var parts = name.Replace("[", "").Replace("]", "").Split('.');
        string table = parts[^1], db = parts.Length >= 3 ? EnsureDb(parts[0]) : Database;
        if (table.StartsWith("#")) return Scalar($"SELECT 1 FROM temp.sqlite_master WHERE name = '{table.Replace("'", "''")}' COLLATE NOCASE") == null ? null : SqlFunctions.IdOf(table);
        var found = Scalar($"SELECT name FROM \"{db}\".sqlite_master WHERE type IN ('table','view') AND name = '{table.Replace("'", "''")}' COLLATE NOCASE");
        return found == null ? null : SqlFunctions.IdOf(Values.ToText(found));
    }

    // ---- statements ----
    void Run(List<Tok> st)
    {
        string first = st[0].Up;
        if (first == "SELECT" && st.Count > 2 && st[1].K == TK.Var && st[2].Text == "=") { AssignSelect(st); return; }
        if (first == "SELECT")
        {
            int into = TopLevel(st, "INTO");
            if (into > 0) { SelectInto(st, into); return; }
        }
        if (first is "INSERT" or "UPDATE" or "DELETE" && TopLevel(st, "OUTPUT") > 0) { Output(st); return; }
        if (first == "UPDATE" && TopLevel(st, "FROM") > 0) st = UpdateFrom(st);
        if (first == "DELETE" && st.Count > 2 && !st[1].Is("FROM") && TopLevel(st, "FROM") > 0) st = DeleteFrom(st);
        var rs = Query(Translate(st), out long n);
        if (rs != null) SendResult(rs);
        else if (first is "INSERT" or "UPDATE" or "DELETE")
        {
            SendCount(n);
            // The identity is taken from last_insert_rowid after any INSERT that affects rows. SQL
            // Server sets @@IDENTITY and SCOPE_IDENTITY only when the table has an identity
            // column.
            if (first == "INSERT" && n > 0) identity = (long)Scalar("SELECT last_insert_rowid()");
        }
    }

    static int TopLevel(List<Tok> t, string word, int from = 0)
    {
        int depth = 0;
        for (int i = from; i < t.Count; i++)
        {
            if (t[i].K == TK.LP) depth++;
            else if (t[i].K == TK.RP) depth--;
            else if (depth == 0 && t[i].Is(word)) return i;
        }
        return -1;
    }

    void AssignSelect(List<Tok> st)
    {
        var targets = new List<string>();
        var sel = new List<Tok> { st[0] };
        int i = 1, depth = 0;
        int end = TopLevel(st, "FROM");
        if (end < 0) end = st.Count;
        while (i < end)
        {
            if (depth == 0 && st[i].K == TK.Var && i + 1 < end && st[i + 1].Text == "=") { targets.Add(st[i].Text); i += 2; continue; }
            if (st[i].K == TK.LP) depth++;
            if (st[i].K == TK.RP) depth--;
            sel.Add(st[i++]);
        }
        sel.AddRange(st.Skip(end));
        var rs = Query(Translate(sel), out _);
        // @@ROWCOUNT takes the number of rows the query returned, even though only the last row's
        // values are assigned.
        rowCount = rs?.Rows.Count ?? 0;
        if (rs == null || rs.Rows.Count == 0) return;
        var last = rs.Rows[^1];
        // If the SELECT returns no rows, the variables keep their old values.
        for (int k = 0; k < targets.Count && k < last.Length; k++) vars[targets[k]] = last[k];
    }

    void SelectInto(List<Tok> st, int into)
    {
        var target = st[into + 1];
        var sel = new List<Tok>(st);
        sel.RemoveRange(into, 2);
        bool temp = target.K == TK.Temp;
        string name = temp ? "temp.\"" + target.Text + "\"" : Qualified(target.Text).Text;
        string sql = Translate(sel);
        var probe = Query("SELECT * FROM (" + sql + ") LIMIT 0", out _);
        var cols = new List<string>();
        using (var cmd = Command("SELECT * FROM (" + sql + ") LIMIT 0"))
        using (var r = cmd.ExecuteReader())
            for (int k = 0; k < r.FieldCount; k++)
            {
                string type;
                try { type = r.GetDataTypeName(k); } catch { type = ""; }
                cols.Add("\"" + r.GetName(k) + "\" " + (Declared(sel, r.GetName(k)) ?? type));
            }
        Exec($"CREATE {(temp ? "TEMP " : "")}TABLE {(temp ? "\"" + target.Text + "\"" : name)} ({string.Join(", ", cols)})");
        Query($"INSERT INTO {name} {sql}", out long n);
        SendCount(n);
    }

    /// Full declared type (with length) of a column copied by SELECT * INTO from one table.
    string Declared(List<Tok> sel, string column)
    {
        int from = TopLevel(sel, "FROM");
        if (from < 0 || from + 1 >= sel.Count) return null;
        var table = new List<Tok> { sel[from + 1] };
        if (from + 3 < sel.Count && sel[from + 2].K == TK.Dot) table.AddRange(sel.GetRange(from + 2, 2));
        foreach (var c in TableInfo(Translate(new List<Tok> { new(TK.Ident, "FROM") }.Concat(table).ToList()).Substring(5)))
            if (c.name.Equals(column, StringComparison.OrdinalIgnoreCase)) return c.type.Replace("IDENTITY", "");
        return null;
    }

    internal List<(string name, string type, bool notNull, int pk)> TableInfo(string qualified)
    {
        var list = new List<(string, string, bool, int)>();
        string schema = "main", table = qualified;
        int dot = qualified.IndexOf("\".\"");
        if (dot > 0) { schema = qualified.Substring(1, dot - 1); table = qualified.Substring(dot + 3).TrimEnd('"'); }
        else table = qualified.Trim('"');
        using var cmd = Conn.CreateCommand();
        cmd.CommandText = $"SELECT name, type, \"notnull\", pk FROM pragma_table_info(@t, @s)";
        cmd.Parameters.AddWithValue("@t", table);
        cmd.Parameters.AddWithValue("@s", schema);
        using var r = cmd.ExecuteReader();
        while (r.Read()) list.Add((r.GetString(0), r.GetString(1), r.GetInt64(2) != 0, (int)r.GetInt64(3)));
        return list;
    }

    /// UPDATE a SET ... FROM T a JOIN B b ON c WHERE w  ->  UPDATE T AS a SET ... FROM B b WHERE c AND w
    List<Tok> UpdateFrom(List<Tok> st)
    {
        int from = TopLevel(st, "FROM");
        string target = st[1].Text;
        int where = TopLevel(st, "WHERE", from);
        var fromPart = st.GetRange(from + 1, (where < 0 ? st.Count : where) - from - 1);
        if (fromPart.Count == 0 || !fromPart[0].IsName) return st;
        string alias = fromPart.Count > 1 && fromPart[1].IsName && !FromEnd.Contains(fromPart[1].Text) ? fromPart[1].Text : fromPart.Count > 2 && fromPart[1].Is("AS") ? fromPart[2].Text : null;
        if (!(fromPart[0].Text.Equals(target, StringComparison.OrdinalIgnoreCase) || (alias != null && alias.Equals(target, StringComparison.OrdinalIgnoreCase)))) return st;
        var result = new List<Tok> { st[0], fromPart[0] };
        if (alias != null) { result.Add(new Tok(TK.Ident, "AS")); result.Add(new Tok(TK.Ident, alias)); }
        result.AddRange(st.GetRange(2, from - 2));
        int rest = alias == null ? 1 : fromPart[1].Is("AS") ? 3 : 2;
        var conds = new List<List<Tok>>();
        var others = new List<Tok>();
        int p = rest, depth = 0;
        while (p < fromPart.Count)
        {
            var k = fromPart[p];
            if (k.Is("INNER") || (k.Is("JOIN") && depth == 0)) { if (k.Is("INNER")) p++; p++; if (others.Count > 0) others.Add(new Tok(TK.Comma, ",")); continue; }
            if (k.Is("ON") && depth == 0)
            {
                int q = p + 1, d = 0;
                while (q < fromPart.Count && !(d == 0 && (fromPart[q].Is("INNER") || fromPart[q].Is("JOIN") || fromPart[q].Is("LEFT")))) { if (fromPart[q].K == TK.LP) d++; if (fromPart[q].K == TK.RP) d--; q++; }
                conds.Add(fromPart.GetRange(p + 1, q - p - 1));
                p = q;
                continue;
            }
            if (k.K == TK.LP) depth++;
            if (k.K == TK.RP) depth--;
            others.Add(k);
            p++;
        }
        if (others.Count > 0 && others[0].K == TK.Comma) others.RemoveAt(0);
        if (others.Count > 0) { result.Add(new Tok(TK.Ident, "FROM")); result.AddRange(others); }
        var wh = new List<Tok>();
        foreach (var c in conds) { if (wh.Count > 0) wh.Add(new Tok(TK.Ident, "AND")); wh.Add(new Tok(TK.LP, "(")); wh.AddRange(c); wh.Add(new Tok(TK.RP, ")")); }
        if (where >= 0) { if (wh.Count > 0) wh.Add(new Tok(TK.Ident, "AND")); wh.Add(new Tok(TK.LP, "(")); wh.AddRange(st.Skip(where + 1)); wh.Add(new Tok(TK.RP, ")")); }
        if (wh.Count > 0) { result.Add(new Tok(TK.Ident, "WHERE")); result.AddRange(wh); }
        return result;
    }

    /// DELETE t FROM t [JOIN ...] WHERE w  ->  DELETE FROM t WHERE rowid IN (SELECT t.rowid FROM t ... WHERE w);
    /// a target that the FROM list does not name (DELETE t FROM (SELECT ...) AS x WHERE t.c = x.c) joins it, as in T-SQL.
    List<Tok> DeleteFrom(List<Tok> st)
    {
        int from = TopLevel(st, "FROM");
        string target = st[1].Text;
        var result = Lexer.Tokenize("DELETE FROM");
        var fromPart = st.GetRange(from + 1, st.Count - from - 1);
        int at = -1, depth = 0;
        for (int i = 0; i < fromPart.Count && at < 0 && !(depth == 0 && fromPart[i].Is("WHERE")); i++)
        {
            if (fromPart[i].K == TK.LP) depth++;
            else if (fromPart[i].K == TK.RP) depth--;
            else if (depth == 0 && fromPart[i].IsName && fromPart[i].Text.Equals(target, StringComparison.OrdinalIgnoreCase) && !(i + 1 < fromPart.Count && fromPart[i + 1].K == TK.Dot)) at = i;
        }
        string table = at > 0 && fromPart[at - 1].IsName && !fromPart[at - 1].Is("AS") ? fromPart[at - 1].Text : at > 1 && fromPart[at - 1].Is("AS") ? fromPart[at - 2].Text : target;
        result.Add(new Tok(TK.Ident, table));
        result.AddRange(Lexer.Tokenize("WHERE rowid IN (SELECT"));
        result.Add(new Tok(TK.Ident, target)); result.AddRange(Lexer.Tokenize(".rowid FROM"));
        if (at < 0) { result.Add(new Tok(TK.Ident, target)); result.Add(new Tok(TK.Comma, ",")); }
        result.AddRange(fromPart);
        result.Add(new Tok(TK.RP, ")"));
        return result;
    }

    /// OUTPUT INSERTED.x, DELETED.y [INTO target]: RETURNING for the new values, a prior read for the old ones.
    void Output(List<Tok> st)
    {
        int o = TopLevel(st, "OUTPUT");
        int stop = o + 1, depth = 0;
        while (stop < st.Count && !(depth == 0 && (st[stop].Is("INTO") || st[stop].Is("WHERE") || st[stop].Is("VALUES") || st[stop].Is("SELECT") || st[stop].Is("FROM") || st[stop].Is("DEFAULT"))))
        { if (st[stop].K == TK.LP) depth++; if (st[stop].K == TK.RP) depth--; stop++; }
        var items = new List<List<Tok>>();
        var cur = new List<Tok>();
        foreach (var k in st.GetRange(o + 1, stop - o - 1)) { if (k.K == TK.Comma) { items.Add(cur); cur = new(); } else cur.Add(k); }
        items.Add(cur);
        List<Tok> into = null;
        int after = stop;
        if (stop < st.Count && st[stop].Is("INTO"))
        {
            int e = stop + 2;
            if (e < st.Count && st[e].K == TK.LP) e = Match(st, e) + 1;
            into = st.GetRange(stop + 1, e - stop - 1);
            after = e;
        }
        var dml = st.GetRange(0, o).Concat(st.Skip(after)).ToList();
        bool isDelete = st[0].Is("DELETE");
        var oldRows = new Dictionary<long, Dictionary<string, object>>();
        if (st[0].Is("UPDATE") && items.Any(x => x[0].Is("DELETED")))
        {
            int wh = TopLevel(dml, "WHERE");
            var q = new List<Tok> { new(TK.Ident, "SELECT"), new(TK.Ident, "rowid"), new(TK.Comma, ","), new(TK.Op, "*"), new(TK.Ident, "FROM"), dml[1] };
            if (wh > 0) q.AddRange(dml.Skip(wh));
            var old = Query(Translate(q), out _);
            foreach (var row in old.Rows)
            {
                var d = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                for (int c = 1; c < row.Length; c++) d[old.Columns[c].Name] = row[c];
                oldRows[Values.ToLong(row[0])] = d;
            }
        }
        string sql = Translate(dml) + " RETURNING rowid, *";
        var rs = Query(sql, out _);
        var outRows = new List<object[]>();
        var names = items.Select(x => x[^1].Text).ToArray();
        foreach (var row in rs.Rows)
        {
            var now = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            for (int c = 1; c < row.Length; c++) now[rs.Columns[c].Name] = row[c];
            oldRows.TryGetValue(Values.ToLong(row[0]), out var before);
            outRows.Add(items.Select(x => (x[0].Is("DELETED") && !isDelete ? before : now)?.GetValueOrDefault(x[^1].Text)).ToArray());
        }
        rowCount = rs.Rows.Count;
        if (st[0].Is("INSERT") && rs.Rows.Count > 0) identity = Values.ToLong(rs.Rows[^1][0]);
        if (into == null) { SendResult(ResultSet.Of(names, outRows, new string[names.Length])); return; }
        var ins = new List<Tok> { new(TK.Ident, "INSERT"), new(TK.Ident, "INTO") };
        ins.AddRange(into);
        string target = Translate(ins);
        foreach (var row in outRows)
        {
            // Each output row is inserted through temporary @__o variables. The caller's variables
            // are copied first and restored after every row, so these names do not persist.
            var saved = new Dictionary<string, object>(vars, StringComparer.OrdinalIgnoreCase);
            var ph = new List<string>();
            for (int c = 0; c < row.Length; c++) { vars["@__o" + c] = row[c]; ph.Add("@__o" + c); }
            Query(target + " VALUES (" + string.Join(", ", ph) + ")", out _);
            vars = saved;
        }
        // With OUTPUT INTO, the count reported is the number of rows the statement changed, not
        // rows sent as a result set.
        SendCount(rs.Rows.Count);
    }
}
