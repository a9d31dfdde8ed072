// Stands in for SQL Server's DDL, catalog views, system procedures, BACKUP/RESTORE and BULK INSERT,
// all answered from the SQLite files.
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

sealed partial class Session
{
    // ---- CREATE TABLE ----
    void CreateTable(List<Tok> st)
    {
        int open = st.FindIndex(x => x.K == TK.LP);
        bool temp = st[2].K == TK.Temp;
        string name = temp ? "\"" + st[2].Text + "\"" : Translate(st.GetRange(0, open)).Substring("CREATE TABLE ".Length).Trim();
        string bare = st[open - 1].Text;
        var defs = ColumnDefs(st.GetRange(open, Match(st, open) - open + 1), bare, out var triggers);
        Exec($"CREATE {(temp ? "TEMP " : "")}TABLE {name} {defs}");
        string schema = temp ? "temp" : name.Substring(0, name.IndexOf('.'));
        foreach (var trg in triggers) Exec(trg.Replace("{schema}", schema));
    }

    /// CREATE VIEW name AS SELECT ...: the view's tables are named without their database (SQLite's rule).
    void CreateView(List<Tok> st)
    {
        int asAt = st.FindIndex(x => x.Is("AS"));
        string name = Translate(st.GetRange(0, asAt)).Substring("CREATE VIEW ".Length).Trim();
        unqualified = true;
        try { Exec($"CREATE VIEW {name} AS {Translate(st.GetRange(asAt + 1, st.Count - asAt - 1))}"); }
        finally { unqualified = false; }
    }

    bool unqualified;

    /// CREATE [UNIQUE] [NON]CLUSTERED INDEX name ON table (columns) [WITH (...)] [ON filegroup]
    void CreateIndex(List<Tok> st)
    {
        bool unique = st.Any(x => x.Is("UNIQUE"));
        int at = st.FindIndex(x => x.Is("INDEX"));
        string index = st[at + 1].Text;
        int on = st.FindIndex(at, x => x.Is("ON"));
        int open = st.FindIndex(on, x => x.K == TK.LP);
        string table = Translate(new List<Tok> { new(TK.Ident, "FROM") }.Concat(st.GetRange(on + 1, open - on - 1)).ToList()).Substring(5).Trim();
        int dot = table.IndexOf("\".\"");
        string schema = dot > 0 ? table.Substring(0, dot + 1) + "." : "";
        string bare = dot > 0 ? table.Substring(dot + 2) : table;
        string cols = string.Join(" ", st.GetRange(open, Match(st, open) - open + 1).Select(x => x.Emit()));
        // The index is created with IF NOT EXISTS, so an index whose name is already taken is
        // silently kept as it was. SQL Server raises an error when CREATE INDEX names an existing
        // index on the table.
        Exec($"CREATE {(unique ? "UNIQUE " : "")}INDEX IF NOT EXISTS {schema}\"{index}\" ON {bare} {cols}");
    }

    /// ALTER TABLE t ADD column type ...: other ALTER TABLE forms (constraints) are left out.
    void AlterTable(List<Tok> st)
    {
        int add = st.FindIndex(x => x.Is("ADD"));
        // ALTER TABLE ... ADD CONSTRAINT, PRIMARY KEY, FOREIGN KEY or DEFAULT returns without
        // doing anything in this stub. SQL Server adds the constraint or fails with an error.
        if (add < 0 || st[add + 1].Is("CONSTRAINT") || st[add + 1].Is("PRIMARY") || st[add + 1].Is("FOREIGN") || st[add + 1].Is("DEFAULT")) return;
        string table = Translate(new List<Tok> { new(TK.Ident, "FROM") }.Concat(st.GetRange(2, add - 2)).ToList()).Substring(5).Trim();
        var def = new List<Tok> { new(TK.LP, "(") };
        def.AddRange(st.Skip(add + 1));
        def.Add(new Tok(TK.RP, ")"));
        // Each added column loses NOT NULL here, so it always accepts nulls. SQL Server keeps NOT
        // NULL on an added column.
        foreach (var col in ColumnDefs(def, null, out _).Trim('(', ')').Split(", \"").Select((c, i) => i == 0 ? c : "\"" + c))
            Exec($"ALTER TABLE {table} ADD COLUMN {col.Replace(" NOT NULL", "")}");
    }

    static readonly HashSet<string> CharTypes = new(StringComparer.OrdinalIgnoreCase) { "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname" };
    static readonly HashSet<string> ColumnEnd = new(StringComparer.OrdinalIgnoreCase) { "NOT", "NULL", "CONSTRAINT", "PRIMARY", "UNIQUE", "IDENTITY", "COLLATE", "CHECK", "REFERENCES", "ROWGUIDCOL", "DEFAULT", "FOREIGN" };

    /// Column list of CREATE TABLE / DECLARE @t TABLE, from "(" to ")"; identity, rowversion and datetime columns get triggers.
    string ColumnDefs(List<Tok> def, string table, out List<string> triggers)
    {
        triggers = new List<string>();
        var items = new List<List<Tok>>();
        var cur = new List<Tok>();
        int depth = 0;
        for (int i = 1; i < def.Count - 1; i++)
        {
            var k = def[i];
            if (k.K == TK.LP) depth++;
            if (k.K == TK.RP) depth--;
            if (depth == 0 && k.K == TK.Comma) { items.Add(cur); cur = new(); continue; }
            cur.Add(k);
        }
        if (cur.Count > 0) items.Add(cur);
        var outDefs = new List<string>();
        foreach (var it in items)
        {
            string u = it[0].Up;
            if (u is "CONSTRAINT" or "PRIMARY" or "UNIQUE" or "FOREIGN" or "CHECK" or "INDEX")
            {
                // FOREIGN KEY and CHECK constraints and inline INDEX items are dropped, so this
                // stub never enforces them. SQL Server rejects rows that break a foreign key or
                // check.
                if (it.Any(x => x.Is("FOREIGN") || x.Is("CHECK")) || u == "INDEX") continue;
                var kept = new List<Tok>();
                for (int j = 0; j < it.Count; j++)
                {
                    if (it[j].Is("CLUSTERED") || it[j].Is("NONCLUSTERED")) continue;
                    if (it[j].Is("WITH") && j + 1 < it.Count && it[j + 1].K == TK.LP) { j = Match(it, j + 1); continue; }
                    if (it[j].Is("ON")) break;
                    kept.Add(it[j]);
                }
                outDefs.Add(string.Join(" ", kept.Select(x => x.Emit())));
                continue;
            }
            string col = it[0].Text;
            int p = 1;
            var type = new StringBuilder(it[p++].Text);
            if (p < it.Count && it[p].K == TK.LP)
            {
                int c = Match(it, p);
                type.Append('(').Append(string.Join(",", it.GetRange(p + 1, c - p - 1).Where(x => x.K != TK.Comma).Select(x => x.Is("MAX") ? "-1" : x.Text))).Append(')');
                p = c + 1;
            }
            string baseType = it[1].Text.ToLowerInvariant();
            bool identity = false, notNull = false, pk = false, unique = false;
            string collate = CharTypes.Contains(baseType) ? "NOCASE" : null, dflt = null;
            while (p < it.Count)
            {
                var k = it[p];
                // The IDENTITY seed and increment in parentheses are skipped. The value then comes
                // from the row's SQLite rowid through the __id trigger. SQL Server numbers an
                // identity column from its declared seed by its declared increment.
                if (k.Is("IDENTITY")) { identity = true; p++; if (p < it.Count && it[p].K == TK.LP) p = Match(it, p) + 1; continue; }
                if (k.Is("NOT")) { notNull = true; p += 2; continue; }
                if (k.Is("NULL")) { p++; continue; }
                if (k.Is("CONSTRAINT")) { p += 2; continue; }
                if (k.Is("PRIMARY")) { pk = true; p += 2; continue; }
                if (k.Is("UNIQUE")) { unique = true; p++; continue; }
                if (k.Is("COLLATE")) { collate = it[p + 1].Text.EndsWith("_BIN", StringComparison.OrdinalIgnoreCase) || it[p + 1].Text.EndsWith("_BIN2", StringComparison.OrdinalIgnoreCase) ? "BINARY" : "NOCASE"; p += 2; continue; }
                if (k.Is("DEFAULT"))
                {
                    int q = p + 1, d = 0;
                    while (q < it.Count && !(d == 0 && q > p + 1 && it[q].K == TK.Ident && ColumnEnd.Contains(it[q].Up))) { if (it[q].K == TK.LP) d++; if (it[q].K == TK.RP) d--; q++; }
                    dflt = DefaultExpr(Translate(it.GetRange(p + 1, q - p - 1)));
                    p = q;
                    continue;
                }
                p++;
            }
            bool rowversion = baseType is "rowversion" or "timestamp";
            var sb = new StringBuilder($"\"{col}\" {type}");
            if (collate != null) sb.Append(" COLLATE ").Append(collate);
            if (notNull && !identity && !rowversion) sb.Append(" NOT NULL");
            if (dflt != null) sb.Append(" DEFAULT (").Append(dflt).Append(')');
            if (pk) sb.Append(" PRIMARY KEY");
            if (unique) sb.Append(" UNIQUE");
            outDefs.Add(sb.ToString());
            if (table == null) continue;
            string tq = "\"" + table + "\"";
            if (identity)
                triggers.Add($"CREATE TRIGGER {{schema}}.\"{table}__id\" AFTER INSERT ON {tq} WHEN new.\"{col}\" IS NULL BEGIN UPDATE {tq} SET \"{col}\" = new.rowid WHERE rowid = new.rowid; END");
            if (rowversion)
            {
                triggers.Add($"CREATE TRIGGER {{schema}}.\"{table}__rvi\" AFTER INSERT ON {tq} BEGIN UPDATE {tq} SET \"{col}\" = tsql_rv() WHERE rowid = new.rowid; END");
                triggers.Add($"CREATE TRIGGER {{schema}}.\"{table}__rvu\" AFTER UPDATE ON {tq} BEGIN UPDATE {tq} SET \"{col}\" = tsql_rv() WHERE rowid = new.rowid; END");
            }
            // SQL Server stores a date written as text ('2026-04-01') as a datetime: here in the one form a DateTime parameter has.
            if (baseType is "datetime" or "smalldatetime" or "date" or "datetime2")
                foreach (var (tag, on) in new[] { ("i", "INSERT"), ("u", $"UPDATE OF \"{col}\"") })
                    triggers.Add($"CREATE TRIGGER {{schema}}.\"{table}__dt{tag}_{col}\" AFTER {on} ON {tq} WHEN new.\"{col}\" <> tsql_convert('{baseType}', new.\"{col}\") BEGIN UPDATE {tq} SET \"{col}\" = tsql_convert('{baseType}', new.\"{col}\") WHERE rowid = new.rowid; END");
        }
        return "(" + string.Join(", ", outDefs) + ")";
    }

    /// Defaults must be constant in SQLite: the clock and new GUIDs use built-in functions.
    static string DefaultExpr(string sql) => sql
        .Replace("getdate()", "strftime('%Y-%m-%d %H:%M:%f','now','localtime')", StringComparison.OrdinalIgnoreCase)
        .Replace("newid()", "upper(hex(randomblob(4))||'-'||hex(randomblob(2))||'-'||hex(randomblob(2))||'-'||hex(randomblob(2))||'-'||hex(randomblob(6)))", StringComparison.OrdinalIgnoreCase);

    // ---- catalog ----
    record TypeInfo(string Name, int SystemTypeId, int MaxLength, int Precision, int Scale, short OdbcType, int Length);

    static TypeInfo Describe(string declared)
    {
        string t = declared.ToLowerInvariant();
        int n = -2, s = 0;
        int p = t.IndexOf('(');
        if (p >= 0)
        {
            var args = t.Substring(p + 1).TrimEnd(')').Split(',');
            int.TryParse(args[0], out n);
            if (args.Length > 1) int.TryParse(args[1], out s);
            t = t.Substring(0, p);
        }
        t = t.Trim();
        return t switch
        {
            "int" => new(t, 56, 4, 10, 0, 4, 4),
            "bigint" => new(t, 127, 8, 19, 0, -5, 8),
            "smallint" => new(t, 52, 2, 5, 0, 5, 2),
            "tinyint" => new(t, 48, 1, 3, 0, -6, 1),
            "bit" => new(t, 104, 1, 1, 0, -7, 1),
            "decimal" or "numeric" => new(t, t == "decimal" ? 106 : 108, n < 0 ? 17 : n <= 9 ? 5 : n <= 19 ? 9 : n <= 28 ? 13 : 17, n < 0 ? 18 : n, s, 3, (n < 0 ? 18 : n) + 2),
            "money" => new(t, 60, 8, 19, 4, 3, 21),
            "float" => new(t, 62, 8, 53, 0, 6, 8),
            "real" => new(t, 59, 4, 24, 0, 7, 4),
            "datetime" => new(t, 61, 8, 23, 3, 11, 16),
            "smalldatetime" => new(t, 58, 4, 16, 0, 11, 16),
            "date" => new(t, 40, 3, 10, 0, -9, 20),
            "char" => new(t, 175, n < 0 ? 1 : n, 0, 0, 1, n < 0 ? 1 : n),
            "varchar" => new(t, 167, n == -2 ? 1 : n, 0, 0, 12, n == -1 ? int.MaxValue : n),
            "nchar" => new(t, 239, (n < 0 ? 1 : n) * 2, 0, 0, -8, n < 0 ? 1 : n),
            "nvarchar" => new(t, 231, n == -1 ? -1 : (n < 0 ? 1 : n) * 2, 0, 0, -9, n == -1 ? int.MaxValue : n),
            "text" => new(t, 35, 16, 0, 0, -1, int.MaxValue),
            "ntext" => new(t, 99, 16, 0, 0, -10, 1073741823),
            "varbinary" => new(t, 165, n, 0, 0, -3, n == -1 ? int.MaxValue : n),
            "binary" => new(t, 173, n, 0, 0, -2, n),
            "image" => new(t, 34, 16, 0, 0, -4, int.MaxValue),
            "rowversion" or "timestamp" => new("timestamp", 189, 8, 0, 0, -2, 8),
            "uniqueidentifier" => new(t, 36, 16, 0, 0, -11, 36),
            _ => new(t == "" ? "sql_variant" : t, 98, 8016, 0, 0, -150, 8016)
        };
    }

    List<string> Tables(string db)
    {
        var list = new List<string>();
        using var cmd = Conn.CreateCommand();
        cmd.CommandText = $"SELECT name FROM \"{db}\".sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' AND name <> '__backup_header' ORDER BY name";
        using var r = cmd.ExecuteReader();
        while (r.Read()) list.Add(r.GetString(0));
        return list;
    }

    bool HasTrigger(string db, string name) =>
        Scalar($"SELECT 1 FROM \"{db}\".sqlite_master WHERE type = 'trigger' AND name = '{name.Replace("'", "''")}'") != null;

    /// Builds a temporary table holding a catalog view of the current database; returns its name.
    string Catalog(string view)
    {
        string v = view.ToLowerInvariant();
        string name = v.Replace('.', '_');
        var rows = new List<object[]>();
        string cols;
        var tables = Tables(Database);
        switch (v)
        {
            case "sys.tables": case "sys.objects": case "sysobjects": case "information_schema.tables":
                cols = v == "sysobjects" ? "name, id, xtype, type, uid, crdate" : v == "information_schema.tables" ? "TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE"
                    : "name, object_id, schema_id, type, type_desc, create_date, modify_date";
                // create_date and modify_date (crdate for sysobjects) are fixed at 2000-01-01 for
                // every table. SQL Server reports when each object was created and last altered.
                foreach (var tb in tables)
                    rows.Add(v == "sysobjects" ? new object[] { tb, SqlFunctions.IdOf(tb), "U", "U", 1L, "2000-01-01 00:00:00.000" }
                        : v == "information_schema.tables" ? new object[] { Database, "dbo", tb, "BASE TABLE" }
                        : new object[] { tb, SqlFunctions.IdOf(tb), 1L, "U", "USER_TABLE", "2000-01-01 00:00:00.000", "2000-01-01 00:00:00.000" });
                break;
            case "sys.columns": case "information_schema.columns": case "syscolumns":
                cols = v == "information_schema.columns" ? "TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, IS_NULLABLE, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE"
                    : "object_id, id, name, column_id, system_type_id, user_type_id, max_length, precision, scale, is_nullable, is_identity, collation_name";
                foreach (var tb in tables)
                {
                    int no = 0;
                    bool ident = HasTrigger(Database, tb + "__id");
                    foreach (var c in TableInfo($"\"{Database}\".\"{tb}\""))
                    {
                        var ti = Describe(c.type);
                        no++;
                        bool isChar = CharTypes.Contains(ti.Name);
                        if (v == "information_schema.columns")
                            rows.Add(new object[] { Database, "dbo", tb, c.name, (long)no, c.notNull ? "NO" : "YES", ti.Name, isChar ? (object)(long)ti.Length : null, (long)ti.Precision, (long)ti.Scale });
                        else
                            rows.Add(new object[] { SqlFunctions.IdOf(tb), SqlFunctions.IdOf(tb), c.name, (long)no, (long)ti.SystemTypeId, (long)ti.SystemTypeId, (long)ti.MaxLength, (long)ti.Precision, (long)ti.Scale,
                                c.notNull || c.pk > 0 || ti.SystemTypeId == 189 ? 0L : 1L, ident && c.type.ToLowerInvariant().Contains("int") && no == 1 ? 1L : 0L, isChar ? (c.type.Contains("BINARY", StringComparison.OrdinalIgnoreCase) ? "Japanese_BIN" : "Japanese_CI_AS") : null });
                    }
                }
                break;
            case "sys.types":
                cols = "name, system_type_id, user_type_id, max_length, precision, scale, is_nullable";
                foreach (var tn in new[] { "int", "bigint", "smallint", "tinyint", "bit", "decimal", "numeric", "money", "float", "real", "datetime", "smalldatetime", "date", "char", "varchar", "nchar", "nvarchar", "text", "ntext", "varbinary", "binary", "image", "timestamp", "uniqueidentifier" })
                {
                    var ti = Describe(tn);
                    int max = tn is "char" or "varchar" or "nchar" or "nvarchar" or "varbinary" or "binary" ? 8000 : ti.MaxLength;
                    rows.Add(new object[] { ti.Name, (long)ti.SystemTypeId, (long)ti.SystemTypeId, (long)max, (long)ti.Precision, (long)ti.Scale, 1L });
                }
                break;
            case "sys.databases": case "sysdatabases":
                cols = "name, database_id, dbid";
                // database_id and dbid are numbered from 1 in the order Databases.All lists the
                // databases. In SQL Server each database keeps the id it was given when created,
                // and the system databases hold the lowest ids.
                long id = 1;
                foreach (var db in Databases.All(settings)) { rows.Add(new object[] { db, id, id }); id++; }
                break;
            default: throw new SqlError(208, $"Invalid object name '{view}'.");
        }
        Exec($"DROP TABLE IF EXISTS temp.\"{name}\"");
        Exec($"CREATE TEMP TABLE \"{name}\" ({cols})");
        Insert($"temp.\"{name}\"", rows);
        tableVars.Add(name);
        return name;
    }

    internal void Insert(string table, IEnumerable<object[]> rows)
    {
        SqliteCommand cmd = null;
        try
        {
            foreach (var row in rows)
            {
                if (cmd == null)
                {
                    cmd = Conn.CreateCommand();
                    cmd.CommandText = $"INSERT INTO {table} VALUES ({string.Join(", ", row.Select((_, i) => "@p" + i))})";
                    for (int i = 0; i < row.Length; i++) cmd.Parameters.Add(new SqliteParameter("@p" + i, null));
                }
                for (int i = 0; i < row.Length; i++) cmd.Parameters[i].Value = row[i] ?? DBNull.Value;
                cmd.ExecuteNonQuery();
            }
        }
        finally { cmd?.Dispose(); }
    }

    // ---- system procedures ----
    void Procedure(string proc, List<object> args, Dictionary<string, object> named)
    {
        object Arg(string name, int pos) => named.TryGetValue(name, out var v) ? v : args.Count > pos && !named.Values.Contains(args[pos]) ? args[pos] : null;
        string p = proc.ToLowerInvariant();
        if (p.Contains('.')) p = p.Substring(p.LastIndexOf('.') + 1);
        string tableArg = Values.ToText(Arg("@table_name", 0) ?? "%");
        bool Like(string name) => SqlFunctions.Like(tableArg, name);
        switch (p)
        {
            case "sp_tables":
                // Only tables are listed, all as TABLE and owner dbo. SQL Server's sp_tables also
                // returns views and system tables with their own TABLE_TYPE.
                SendResult(ResultSet.Of(new[] { "TABLE_QUALIFIER", "TABLE_OWNER", "TABLE_NAME", "TABLE_TYPE", "REMARKS" },
                    Tables(Database).Where(Like).Select(t => new object[] { Database, "dbo", t, "TABLE", null }).ToList(),
                    new[] { "sysname", "sysname", "sysname", "varchar", "varchar" }));
                return;
            case "sp_columns": case "sp_pkeys":
                {
                    var rows = new List<object[]>();
                    foreach (var tb in Tables(Database).Where(Like))
                    {
                        int no = 0;
                        var info = TableInfo($"\"{Database}\".\"{tb}\"");
                        if (p == "sp_pkeys")
                        {
                            foreach (var c in info.Where(c => c.pk > 0).OrderBy(c => c.pk))
                                rows.Add(new object[] { Database, "dbo", tb, c.name, (long)c.pk, "PK_" + tb });
                            continue;
                        }
                        bool ident = HasTrigger(Database, tb + "__id");
                        foreach (var c in info)
                        {
                            var ti = Describe(c.type);
                            no++;
                            string typeName = ti.Name + (ident && no == 1 && ti.Name.Contains("int") ? " identity" : "");
                            // COLUMN_DEF is always null here. SQL Server's sp_columns returns the
                            // column's default definition text in it.
                            rows.Add(new object[] { Database, "dbo", tb, c.name, (long)ti.OdbcType, typeName, (long)(ti.Precision > 0 ? ti.Precision : ti.Length), (long)ti.Length,
                                ti.Precision > 0 ? (long)ti.Scale : null, ti.Precision > 0 ? 10L : null, c.notNull ? 0L : 1L, null, null, (long)ti.OdbcType, null,
                                CharTypes.Contains(ti.Name) ? (long)ti.Length * (ti.Name.StartsWith("n") ? 2 : 1) : null, (long)no, c.notNull ? "NO" : "YES", (long)ti.SystemTypeId });
                        }
                    }
                    if (p == "sp_pkeys")
                        SendResult(ResultSet.Of(new[] { "TABLE_QUALIFIER", "TABLE_OWNER", "TABLE_NAME", "COLUMN_NAME", "KEY_SEQ", "PK_NAME" }, rows,
                            new[] { "sysname", "sysname", "sysname", "sysname", "smallint", "sysname" }));
                    else
                        SendResult(ResultSet.Of(new[] { "TABLE_QUALIFIER", "TABLE_OWNER", "TABLE_NAME", "COLUMN_NAME", "DATA_TYPE", "TYPE_NAME", "PRECISION", "LENGTH", "SCALE", "RADIX", "NULLABLE",
                            "REMARKS", "COLUMN_DEF", "SQL_DATA_TYPE", "SQL_DATETIME_SUB", "CHAR_OCTET_LENGTH", "ORDINAL_POSITION", "IS_NULLABLE", "SS_DATA_TYPE" }, rows,
                            new[] { "sysname", "sysname", "sysname", "sysname", "smallint", "sysname", "int", "int", "smallint", "smallint", "smallint", "varchar", "nvarchar", "smallint", "smallint", "int", "int", "varchar", "tinyint" }));
                    return;
                }
            case "sp_databases":
                SendResult(ResultSet.Of(new[] { "DATABASE_NAME", "DATABASE_SIZE", "REMARKS" },
                    Databases.All(settings).Select(d => new object[] { d, Databases.SizeKb(settings, d), null }).ToList(), new[] { "sysname", "int", "varchar" }));
                return;
        }
        // Only sp_tables, sp_columns, sp_pkeys and sp_databases are answered, and any other
        // procedure name gives error 2812. SQL Server has these and many more system procedures.
        throw new SqlError(2812, $"Could not find stored procedure '{proc}'.");
    }

    // ---- database commands ----
    object Eval(List<Tok> expr) => expr.Count == 1 && expr[0].IsName ? expr[0].Text : Scalar("SELECT " + Translate(expr));

    /// Value of "KEY = expr" among the tokens, up to the next comma or WITH at depth 0.
    object Option(List<Tok> st, string key)
    {
        for (int i = 0; i + 2 < st.Count; i++)
        {
            if (!st[i].Is(key) || st[i + 1].Text != "=") continue;
            int e = i + 2, d = 0;
            while (e < st.Count && !(d == 0 && (st[e].K == TK.Comma || st[e].Is("WITH") || st[e].K == TK.RP))) { if (st[e].K == TK.LP) d++; if (st[e].K == TK.RP) d--; e++; }
            return Eval(st.GetRange(i + 2, e - i - 2));
        }
        return null;
    }

    static string LocalPath(object path)
    {
        string p = Values.ToText(path);
        if (Path.DirectorySeparatorChar == '/' && p.Contains('\\')) p = p.Replace('\\', '/');
        return p;
    }

    void Backup(List<Tok> st)
    {
        if (!st[1].Is("DATABASE")) throw new SqlError(3013, "Only BACKUP DATABASE is supported by the stand-in.");
        if (tranCount > 0) throw new SqlError(3021, "Cannot perform a backup or restore operation within a transaction.");
        string db = EnsureDb(Values.ToText(Eval(new List<Tok> { st[2] })));
        string file = LocalPath(Option(st, "DISK") ?? throw new SqlError(3013, "BACKUP DATABASE needs TO DISK."));
        string name = Values.ToText(Option(st, "NAME") ?? "");
        // An existing backup file is deleted and written anew, holding a single backup. SQL Server
        // by default (NOINIT) appends the new backup set to the existing media.
        if (File.Exists(file)) File.Delete(file);
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
        using (var cmd = Conn.CreateCommand())
        {
            cmd.CommandText = $"VACUUM \"{db}\" INTO @f";
            cmd.Parameters.AddWithValue("@f", file);
            cmd.ExecuteNonQuery();
        }
        using var c = new SqliteConnection("Data Source=" + file + ";Pooling=False");
        c.Open();
        using var h = c.CreateCommand();
        h.CommandText = "CREATE TABLE __backup_header (BackupName, DatabaseName, BackupStartDate, ServerName, UserName); INSERT INTO __backup_header VALUES (@n, @d, @t, @s, @u)";
        h.Parameters.AddWithValue("@n", name);
        h.Parameters.AddWithValue("@d", db);
        h.Parameters.AddWithValue("@t", Values.FormatDate(DateTime.Now));
        h.Parameters.AddWithValue("@s", settings.MachineName + "\\" + settings.Instance.ToUpperInvariant());
        h.Parameters.AddWithValue("@u", settings.User);
        h.ExecuteNonQuery();
        output.Info(3014, $"BACKUP DATABASE successfully processed the database '{db}'.");
    }

    static object[] Header(string file)
    {
        if (!File.Exists(file)) throw new SqlError(3201, $"Cannot open backup device '{file}'. Operating system error 2(The system cannot find the file specified.).");
        try
        {
            using var c = new SqliteConnection("Data Source=" + file + ";Mode=ReadOnly;Pooling=False");
            c.Open();
            using var h = c.CreateCommand();
            h.CommandText = "SELECT BackupName, DatabaseName, BackupStartDate, ServerName, UserName FROM __backup_header";
            using var r = h.ExecuteReader();
            if (!r.Read()) throw new SqlError(3241, "The media family on device is incorrectly formed.");
            var row = new object[5];
            for (int i = 0; i < 5; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
            return row;
        }
        catch (SqliteException) { throw new SqlError(3241, $"The media family on device '{file}' is incorrectly formed. SQL Server cannot process this media family."); }
    }

    void Restore(List<Tok> st)
    {
        string file = LocalPath(Option(st, "DISK") ?? throw new SqlError(3013, "RESTORE needs FROM DISK."));
        var h = Header(file);
        if (st[1].Is("HEADERONLY"))
        {
            long size = new FileInfo(file).Length;
            // One row is returned with BackupType, Position, Compressed and DatabaseVersion fixed
            // and only these columns. SQL Server returns one row per backup set on the media, with
            // many more columns and the real values.
            SendResult(ResultSet.Of(new[] { "BackupName", "BackupDescription", "BackupType", "ExpirationDate", "Compressed", "Position", "DeviceType", "UserName", "ServerName", "DatabaseName", "DatabaseVersion", "DatabaseCreationDate", "BackupSize", "BackupStartDate", "BackupFinishDate" },
                new List<object[]> { new object[] { h[0], null, 1L, null, 0L, 1L, 2L, h[4], h[3], h[1], 904L, h[2], size, h[2], h[2] } },
                new[] { "nvarchar", "nvarchar", "smallint", "datetime", "bit", "smallint", "tinyint", "nvarchar", "nvarchar", "nvarchar", "int", "datetime", "numeric", "datetime", "datetime" }));
            return;
        }
        if (st[1].Is("FILELISTONLY"))
        {
            // Only the data file is listed. SQL Server's FILELISTONLY also lists the log file,
            // with Type L.
            SendResult(ResultSet.Of(new[] { "LogicalName", "PhysicalName", "Type", "FileGroupName", "Size", "FileId" },
                new List<object[]> { new object[] { h[1], Databases.FileOf(settings, Values.ToText(h[1])), "D", "PRIMARY", new FileInfo(file).Length, 1L } },
                new[] { "nvarchar", "nvarchar", "char", "nvarchar", "numeric", "bigint" }));
            return;
        }
        if (!st[1].Is("DATABASE")) throw new SqlError(3013, "Only RESTORE DATABASE, HEADERONLY and FILELISTONLY are supported by the stand-in.");
        if (tranCount > 0) throw new SqlError(3021, "Cannot perform a backup or restore operation within a transaction.");
        string name = Values.ToText(Eval(new List<Tok> { st[2] }));
        // Only the session's own current database counts as in use here. SQL Server also refuses a
        // restore while other sessions use the database.
        if (name.Equals(Database, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3102, $"RESTORE cannot process database '{name}' because it is in use by this session.");
        string canon = Databases.Canonical(settings, name) ?? name;
        // WITH options such as REPLACE and MOVE are not read. The existing database is always
        // replaced by the backup file. SQL Server refuses to overwrite a database other than the
        // one backed up unless REPLACE is given.
        Detach(canon);
        Databases.Replace(settings, canon, file);
        Attach(canon);
        output.Info(3014, $"RESTORE DATABASE successfully processed database '{canon}'.");
    }

    void DatabaseCommand(string verb, List<Tok> st)
    {
        string name = Values.ToText(Eval(new List<Tok> { st[2] }));
        // ALTER DATABASE only evaluates the name and changes nothing in this stub. SQL Server
        // applies the options given.
        if (verb == "ALTER") return;
        if (tranCount > 0) throw new SqlError(226, $"{verb} DATABASE statement not allowed within multi-statement transaction.");
        if (verb == "CREATE")
        {
            if (Databases.Canonical(settings, name) is string c && Databases.Exists(settings, c)) throw new SqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
            Databases.PathOf(settings, name, create: true, force: true);
            Attach(Databases.Canonical(settings, name));
            return;
        }
        string canon = Databases.Canonical(settings, name);
        if (canon == null || !Databases.Exists(settings, canon)) throw new SqlError(3701, $"Cannot drop the database '{name}', because it does not exist or you do not have permission.");
        if (canon.Equals(Database, StringComparison.OrdinalIgnoreCase)) throw new SqlError(3702, $"Cannot drop database \"{name}\" because it is currently in use.");
        Detach(canon);
        Databases.Drop(settings, canon);
    }

    /// BULK INSERT of a file that the bcp stand-in wrote with -n.
    void BulkInsert(List<Tok> st)
    {
        int from = st.FindIndex(x => x.Is("FROM"));
        var target = st.GetRange(2, from - 2);
        string table = target[0].K == TK.Temp ? "temp.\"" + target[0].Text + "\"" : Translate(new List<Tok> { new(TK.Ident, "FROM") }.Concat(target).ToList()).Substring(5).Trim();
        string file = LocalPath(Eval(new List<Tok> { st[from + 1] }));
        if (!File.Exists(file)) throw new SqlError(4860, $"Cannot bulk load. The file \"{file}\" does not exist.");
        // The file is always read as bcp native (-n) data, and WITH options such as DATAFILETYPE
        // or FIELDTERMINATOR are ignored. SQL Server's BULK INSERT reads character data by
        // default.
        var rows = BcpFile.Read(file);
        Insert(table, rows);
        SendCount(rows.Count);
    }
}
