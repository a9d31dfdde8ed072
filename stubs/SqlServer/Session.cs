// Stands in for one SQL Server connection: runs T-SQL batches and procedure calls on SQLite, one file per
// database, all attached to the connection under their database names.
using System.Data;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

sealed partial class Session : IDisposable
{
    readonly Settings settings;
    internal readonly SqliteConnection Conn;
    public string Database, LoginDatabase;
    int tranCount;
    TranLog tranLog;
    long rowCount;
    long identity;
    readonly Dictionary<string, long> attached = new(StringComparer.OrdinalIgnoreCase);
    Dictionary<string, object> vars = new();
    readonly HashSet<string> tableVars = new(StringComparer.OrdinalIgnoreCase);
    TokenWriter output;
    bool returned;

    public Session(Settings settings, string database)
    {
        this.settings = settings;
        Conn = new SqliteConnection("Data Source=:memory:");
        Conn.Open();
        SqlFunctions.Register(Conn);
        Exec("PRAGMA recursive_triggers = OFF");
        Exec("PRAGMA busy_timeout = 100");
        foreach (var name in Databases.All(settings)) Attach(name);
        Database = Databases.Canonical(settings, database) ?? throw new SqlError(4060, $"Cannot open database \"{database}\".");
        Attach(Database);
    }

    public void Dispose() { try { if (tranCount > 0) Undo(); } catch { } Conn.Dispose(); }

    volatile bool cancelled;

    public void Cancel() { cancelled = true; try { SQLitePCL.raw.sqlite3_interrupt(Conn.Handle); } catch { } }
    public void ClearCancel() => cancelled = false;

    /// Runs an action again while another connection holds the write lock, up to the lock timeout (then 1205).
    T Retry<T>(Func<T> run)
    {
        var sw = System.Diagnostics.Stopwatch.StartNew();
        while (true)
        {
            if (cancelled) throw new SqlError(0, "The operation was cancelled by the client (attention).", 11);
            try { return run(); }
            catch (SqliteException e) when ((e.SqliteErrorCode == 5 || e.SqliteErrorCode == 6) && sw.ElapsedMilliseconds < settings.LockTimeoutMs) { Thread.Sleep(20); }
            catch (SqliteException e) when (e.SqliteErrorCode == 9) { throw new SqlError(0, "The operation was cancelled by the client (attention).", 11); }
        }
    }

    internal void Exec(string sql) => Retry(() => { ExecOnce(sql); return 0; });

    void ExecOnce(string sql)
    {
        if (Trace) Console.Error.WriteLine("sqlite! " + sql);
        using var cmd = Conn.CreateCommand();
        cmd.CommandText = sql;
        cmd.CommandTimeout = 1;
        cmd.ExecuteNonQuery();
    }

    void Attach(string name)
    {
        long gen = Databases.Generation(name);
        if (attached.TryGetValue(name, out var g) && g == gen) return;
        if (tranCount > 0) return;
        if (attached.ContainsKey(name)) { Exec($"DETACH DATABASE \"{name}\""); attached.Remove(name); }
        string path = Databases.PathOf(settings, name, create: true);
        if (path == null) return;
        using (var cmd = Conn.CreateCommand())
        {
            cmd.CommandText = "ATTACH DATABASE @p AS \"" + name + "\"";
            cmd.Parameters.AddWithValue("@p", path);
            cmd.ExecuteNonQuery();
        }
        Exec($"PRAGMA \"{name}\".journal_mode = WAL");
        Exec($"PRAGMA \"{name}\".synchronous = NORMAL");
        attached[name] = gen;
    }

    internal void Detach(string name)
    {
        if (!attached.ContainsKey(name)) return;
        Exec($"DETACH DATABASE \"{name}\"");
        attached.Remove(name);
    }

    internal string EnsureDb(string name)
    {
        var canon = Databases.Canonical(settings, name) ?? throw new SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
        Attach(canon);
        // While a transaction is open Attach does nothing, so a database not yet attached can't be
        // used until the transaction ends, which SQL Server allows.
        if (!attached.ContainsKey(canon)) throw new SqlError(911, $"Database '{name}' cannot be opened inside a transaction here.");
        return canon;
    }

    void Refresh()
    {
        if (tranCount > 0) return;
        foreach (var name in attached.Keys.ToList())
            if (Databases.Generation(name) != attached[name]) Attach(name);
        // Refresh attaches no more databases once nine are attached; later ones come in only when
        // EnsureDb names them, whereas SQL Server reaches every database.
        foreach (var name in Databases.All(settings)) if (!attached.ContainsKey(name) && attached.Count < 9) Attach(name);
    }

    public void Reset(TokenWriter w)
    {
        if (tranCount > 0) Undo();
        var temps = new List<string>();
        using (var cmd = Conn.CreateCommand())
        {
            cmd.CommandText = "SELECT name FROM temp.sqlite_master WHERE type = 'table'";
            using var r = cmd.ExecuteReader();
            while (r.Read()) temps.Add(r.GetString(0));
        }
        foreach (var t in temps) Exec($"DROP TABLE IF EXISTS temp.\"{t.Replace("\"", "\"\"")}\"");
        if (!Database.Equals(LoginDatabase, StringComparison.OrdinalIgnoreCase))
        {
            w.EnvChange(1, LoginDatabase, Database);
            Database = LoginDatabase;
        }
    }

    // ---- transactions ----
    static byte[] Descriptor(long id) => BitConverter.GetBytes(id);
    long tranId;

    public void BeginTran(TokenWriter w)
    {
        if (tranCount++ == 0)
        {
            tranLog = new TranLog(Conn, attached.Keys);
            tranId = Environment.TickCount64;
            w.EnvBytes(8, Descriptor(tranId), Array.Empty<byte>());
        }
    }

    public void CommitTran(TokenWriter w)
    {
        if (tranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (--tranCount == 0)
        {
            tranLog.Commit();
            tranLog = null;
            w.EnvBytes(9, Array.Empty<byte>(), Descriptor(tranId));
        }
    }

    public void RollbackTran(TokenWriter w)
    {
        if (tranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        Undo();
        w.EnvBytes(10, Array.Empty<byte>(), Descriptor(tranId));
    }

    void Undo()
    {
        tranCount = 0;
        var log = tranLog;
        tranLog = null;
        log?.Rollback(settings);
    }

    // ---- entry points ----
    public void ExecuteBatch(string sql, Dictionary<string, object> pars, TokenWriter w, bool inProc)
    {
        output = w;
        returned = false;
        vars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        foreach (var p in pars) vars[p.Key.StartsWith("@") ? p.Key : "@" + p.Key] = p.Value;
        bool failed = false;
        try
        {
            Refresh();
            var toks = Lexer.Tokenize(sql);
            int i = 0;
            while (i < toks.Count && !returned) Statement(toks, ref i, toks.Count);
        }
        catch (SqlError e) { failed = true; Fail(w, e); }
        catch (SqliteException e) { failed = true; Fail(w, Map(e)); }
        catch (Exception e)
        { failed = true; if (Trace) Console.Error.WriteLine(e); Fail(w, new SqlError(102, "Incorrect syntax or unsupported form (stand-in: " + e.Message + ")", 15)); }
        finally
        {
            foreach (var t in tableVars) { try { Exec($"DROP TABLE IF EXISTS temp.\"{t}\""); } catch { } }
            tableVars.Clear();
        }
        if (!inProc) w.Done(failed ? 2 : 0, 0, 0);
    }

    void Fail(TokenWriter w, SqlError e)
    {
        if (e.Number == 1205 && tranCount > 0) { try { RollbackTran(w); } catch { } }
        w.Error(e.Number, e.Class, e.Message);
    }

    internal static SqlError Map(SqliteException e)
    {
        string m = e.Message;
        // Every unique violation is reported as 2627, the primary key and unique constraint error,
        // even where SQL Server would give 2601 for a unique index.
        if (m.Contains("UNIQUE constraint") || m.Contains("PRIMARY KEY"))
            return new SqlError(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object. " + m, 14);
        if (m.Contains("no such table")) return new SqlError(208, "Invalid object name '" + m.Substring(m.LastIndexOf(':') + 1).Trim() + "'.");
        if (m.Contains("no such column")) return new SqlError(207, "Invalid column name '" + m.Substring(m.LastIndexOf(':') + 1).Trim() + "'.");
        if (e.SqliteErrorCode == 5 || e.SqliteErrorCode == 6)
            return new SqlError(1205, "Transaction was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction.", 13);
        if (m.Contains("NOT NULL constraint")) return new SqlError(515, "Cannot insert the value NULL into column. " + m);
        if (m.Contains("already exists")) return new SqlError(2714, "There is already an object named in the database. " + m);
        // Any SQLite error not matched above becomes 102, a syntax error, whatever its real cause.
        return new SqlError(102, "Incorrect syntax (stand-in: " + m + ")", 15);
    }

    public void ExecuteRpc(string proc, List<(string name, object value)> pars, TokenWriter w)
    {
        output = w;
        var named = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            string sql = pars.Count > 0 ? Values.ToText(pars[0].value) : "";
            for (int k = 2; k < pars.Count; k++) named[pars[k].name] = pars[k].value;
            ExecuteBatch(sql, named, w, true);
            w.ReturnStatus(0);
            w.Done(0, 0xE0, 0, 0xFE);
            return;
        }
        int pos = 0;
        foreach (var p in pars) named[string.IsNullOrEmpty(p.name) ? "#" + pos++ : p.name] = p.value;
        vars = named;
        bool failed = false;
        try
        {
            Refresh();
            Procedure(proc, named.Values.ToList(), named);
        }
        catch (SqlError e) { failed = true; Fail(w, e); }
        catch (SqliteException e) { failed = true; Fail(w, Map(e)); }
        catch (Exception e) { failed = true; Fail(w, new SqlError(102, "Unsupported procedure call (stand-in: " + e.Message + ")", 15)); }
        w.ReturnStatus(failed ? -6 : 0);
        w.Done(failed ? 2 : 0, 0xE0, 0, 0xFE);
    }

    // ---- results ----
    Action<ResultSet> capture;

    void SendResult(ResultSet rs)
    {
        capture?.Invoke(rs);
        output.Result(rs);
        output.Done(0x10 | 0x01, 0xC1, rs.Rows.Count, 0xFF);
        rowCount = rs.Rows.Count;
    }

    void SendCount(long n)
    {
        rowCount = n;
        output.Done(0x10 | 0x01, 0xC3, n, 0xFF);
    }

    internal SqliteCommand Command(string sql)
    {
        var cmd = Conn.CreateCommand();
        cmd.CommandText = sql;
        cmd.CommandTimeout = 1;
        foreach (var tok in Lexer.Tokenize(sql))
        {
            if (tok.K != TK.Var) continue;
            string name = tok.Text.ToLowerInvariant();
            if (cmd.Parameters.Contains(name)) continue;
            if (!vars.TryGetValue(name, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{tok.Text}\".", 15);
            cmd.Parameters.AddWithValue(name, v ?? DBNull.Value);
        }
        return cmd;
    }

    /// Runs translated SQL; returns its rows (with column names and declared types) or null when it gave none.
    static readonly bool Trace = Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") == "1";

    internal ResultSet Query(string sql, out long affected)
    {
        long n = 0;
        var rs = Retry(() => QueryOnce(sql, out n));
        affected = n;
        return rs;
    }

    ResultSet QueryOnce(string sql, out long affected)
    {
        if (Trace) Console.Error.WriteLine(DateTime.Now.ToString("ss.fff ") + "sqlite> " + sql);
        using var cmd = Command(sql);
        using var r = cmd.ExecuteReader();
        affected = 0;
        if (r.FieldCount == 0) { affected = Math.Max(r.RecordsAffected, 0); return null; }
        var names = new string[r.FieldCount];
        var types = new string[r.FieldCount];
        for (int k = 0; k < names.Length; k++)
        {
            var nm = r.GetName(k);
            // An unnamed expression has no name in SQL Server (DataAdapter calls it Column1, ...).
            names[k] = nm.Length == 0 || !(char.IsLetter(nm[0]) || nm[0] == '_' || nm[0] == '#') || nm.IndexOfAny(new[] { '(', ' ', '\'', '*', '+', '-', '/', '|', '.' }) >= 0 ? "" : nm;
            try { types[k] = r.GetDataTypeName(k); } catch { types[k] = null; }
            if (types[k] is "INTEGER" or "REAL" or "TEXT" or "BLOB") types[k] = null;
        }
        var rows = new List<object[]>();
        while (r.Read())
        {
            var row = new object[names.Length];
            for (int k = 0; k < row.Length; k++) row[k] = r.IsDBNull(k) ? null : r.GetValue(k);
            rows.Add(row);
        }
        affected = Math.Max(r.RecordsAffected, 0);
        return ResultSet.Of(names, rows, types);
    }

    internal object Scalar(string sql)
    {
        var rs = Query(sql, out _);
        return rs == null || rs.Rows.Count == 0 ? null : rs.Rows[0][0];
    }
}

sealed partial class Session
{
    /// The bcp stand-in's export: the batch's last result set.
    public ResultSet RunForBcp(string sql)
    {
        var w = new TokenWriter();
        ResultSet last = null;
        capture = rs => last = rs;
        ExecuteBatch(sql, new Dictionary<string, object>(), w, false);
        capture = null;
        if (w.Failed) throw new SqlError(50000, w.LastError);
        return last ?? new ResultSet();
    }
}
