// Stands in for SQL Server's row locking inside transactions: a transaction's statements are written to the
// database files one by one (each holds SQLite's write lock only while it runs, so other connections write
// other rows meanwhile), SQLite's session extension records the rows they change, and a rollback writes
// the recorded rows back.
using System.Runtime.InteropServices;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

sealed class TranLog
{
    readonly List<(string db, IntPtr session)> sessions = new();

    /// Starts recording the writes of the connection in each of the attached databases.
    public TranLog(SqliteConnection conn, IEnumerable<string> databases)
    {
        IntPtr db = conn.Handle.DangerousGetHandle();
        foreach (var name in databases)
        {
            Check(sqlite3session_create(db, Encoding.UTF8.GetBytes(name + "\0"), out var s));
            int rowid = 1;
            sqlite3session_object_config(s, 2 /* SQLITE_SESSION_OBJCONFIG_ROWID: tables without a key too */, ref rowid);
            Check(sqlite3session_attach(s, IntPtr.Zero));
            sessions.Add((name, s));
        }
    }

    /// The transaction's writes stay: recording ends.
    public void Commit()
    {
        foreach (var (_, s) in sessions) sqlite3session_delete(s);
        sessions.Clear();
    }

    /// Writes the rows the transaction changed back as they were, on a connection of each database file
    /// (triggers off, so that rowversions come back too).
    public void Rollback(Settings settings)
    {
        var undo = new List<(string db, int n, IntPtr changes)>();
        foreach (var (name, s) in sessions)
        {
            if (sqlite3session_changeset(s, out int n, out IntPtr changes) == 0 && n > 0) undo.Add((name, n, changes));
            else sqlite3_free(changes);
            sqlite3session_delete(s);
        }
        sessions.Clear();
        foreach (var (name, n, changes) in undo)
        {
            try
            {
                Check(sqlite3changeset_invert(n, changes, out int m, out IntPtr inverse));
                try
                {
                    using var c = new SqliteConnection("Data Source=" + Databases.FileOf(settings, name) + ";Pooling=False");
                    c.Open();
                    SQLitePCL.raw.sqlite3_db_config(c.Handle, 1003 /* SQLITE_DBCONFIG_ENABLE_TRIGGER */, 0, out _);
                    using (var cmd = c.CreateCommand()) { cmd.CommandText = $"PRAGMA busy_timeout = {settings.LockTimeoutMs}; BEGIN IMMEDIATE"; cmd.ExecuteNonQuery(); }
                    Check(sqlite3changeset_apply(c.Handle.DangerousGetHandle(), m, inverse, IntPtr.Zero, OnConflict, IntPtr.Zero));
                    using (var cmd = c.CreateCommand()) { cmd.CommandText = "COMMIT"; cmd.ExecuteNonQuery(); }
                }
                finally { sqlite3_free(inverse); }
            }
            finally { sqlite3_free(changes); }
        }
    }

    static void Check(int rc)
    {
        if (rc != 0) throw new SqlError(3930, $"The transaction log could not be kept (SQLite error {rc}).", 16);
    }

    // A row that another connection changed meanwhile is set back all the same; one it deleted stays away.
    delegate int Conflict(IntPtr ctx, int kind, IntPtr iter);
    static readonly Conflict OnConflict = (_, kind, _) => kind is 1 or 3 ? 1 : 0; // DATA, CONFLICT: REPLACE; else OMIT

    const string Lib = "e_sqlite3";
    [DllImport(Lib)] static extern int sqlite3session_create(IntPtr db, byte[] zDb, out IntPtr session);
    [DllImport(Lib)] static extern int sqlite3session_object_config(IntPtr session, int op, ref int arg);
    [DllImport(Lib)] static extern int sqlite3session_attach(IntPtr session, IntPtr zTab);
    [DllImport(Lib)] static extern int sqlite3session_changeset(IntPtr session, out int n, out IntPtr changeset);
    [DllImport(Lib)] static extern void sqlite3session_delete(IntPtr session);
    [DllImport(Lib)] static extern int sqlite3changeset_invert(int n, IntPtr changeset, out int nOut, out IntPtr changesetOut);
    [DllImport(Lib)] static extern int sqlite3changeset_apply(IntPtr db, int n, IntPtr changeset, IntPtr filter, Conflict conflict, IntPtr ctx);
    [DllImport(Lib)] static extern void sqlite3_free(IntPtr p);
}
