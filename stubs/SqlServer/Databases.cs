// Stands in for SQL Server's database files: one SQLite file per database in the data folder, created
// at first use from Database/<Name>.sql when that schema script exists.
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

static class Databases
{
    static readonly object Gate = new();
    static readonly Dictionary<string, long> Generations = new(StringComparer.OrdinalIgnoreCase);

    public static long Generation(string name) { lock (Gate) return Generations.TryGetValue(name, out var g) ? g : 0; }
    static void Bump(string name) { lock (Gate) Generations[name] = Generation(name) + 1; }

    public static string FileOf(Settings s, string name) => Path.Combine(s.DataFolder, name + ".sqlite");

    public static bool Exists(Settings s, string name) => File.Exists(FileOf(s, name));

    /// Databases that exist now or are created at first use (the settings' list).
    public static List<string> All(Settings s)
    {
        var names = new List<string>(s.Databases);
        if (Directory.Exists(s.DataFolder))
            foreach (var f in Directory.GetFiles(s.DataFolder, "*.sqlite"))
            {
                var n = Path.GetFileNameWithoutExtension(f);
                if (!names.Contains(n, StringComparer.OrdinalIgnoreCase)) names.Add(n);
            }
        return names.Where(n => s.Databases.Contains(n, StringComparer.OrdinalIgnoreCase) || Exists(s, n)).ToList();
    }

    /// The spelling that the settings or the data folder give the name, or null when it is unknown.
    public static string Canonical(Settings s, string name)
    {
        foreach (var n in s.Databases.Concat(s.ScratchDatabases))
            if (n.Equals(name, StringComparison.OrdinalIgnoreCase)) return n;
        if (Directory.Exists(s.DataFolder))
            foreach (var f in Directory.GetFiles(s.DataFolder, "*.sqlite"))
                if (Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase)) return Path.GetFileNameWithoutExtension(f);
        return null;
    }

    public static long SizeKb(Settings s, string name) => Exists(s, name) ? new FileInfo(FileOf(s, name)).Length / 1024 : 0;

    /// Path of the database file; a database of the settings' list (or a forced one) is created when missing.
    public static string PathOf(Settings s, string name, bool create, bool force = false)
    {
        name = Canonical(s, name) ?? name;
        string file = FileOf(s, name);
        lock (Gate)
        {
            if (File.Exists(file)) return file;
            if (!create || !(force || s.Databases.Contains(name, StringComparer.OrdinalIgnoreCase))) return null;
            Directory.CreateDirectory(s.DataFolder);
            using (var c = new SqliteConnection("Data Source=" + file + ";Pooling=False")) { c.Open(); using var cmd = c.CreateCommand(); cmd.CommandText = "PRAGMA journal_mode = WAL"; cmd.ExecuteNonQuery(); }
            string script = Path.Combine(s.SchemaFolder, name + ".sql");
            if (File.Exists(script)) RunScript(s, name, File.ReadAllText(script));
            return file;
        }
    }

    /// Runs a schema script (batches split on GO lines) in the database; errors are reported and skipped.
    public static bool RunScript(Settings s, string db, string text)
    {
        bool ok = true;
        using var session = new Session(s, db);
        foreach (var batch in System.Text.RegularExpressions.Regex.Split(text, @"^\s*GO\s*$", System.Text.RegularExpressions.RegexOptions.Multiline | System.Text.RegularExpressions.RegexOptions.IgnoreCase))
        {
            if (batch.Trim().Length == 0) continue;
            var w = new TokenWriter();
            session.ExecuteBatch(batch, new Dictionary<string, object>(), w, false);
            if (w.Failed) { ok = false; Console.Error.WriteLine($"{db} script: {w.LastError}"); }
        }
        return ok;
    }

    /// Puts a backup copy in place of the database (a new file, so that other connections re-attach).
    public static void Replace(Settings s, string name, string backup)
    {
        lock (Gate)
        {
            Directory.CreateDirectory(s.DataFolder);
            string file = FileOf(s, name), tmp = file + ".restore";
            File.Copy(backup, tmp, true);
            using (var c = new SqliteConnection("Data Source=" + tmp + ";Pooling=False"))
            {
                c.Open();
                using var cmd = c.CreateCommand();
                cmd.CommandText = "DROP TABLE IF EXISTS __backup_header; PRAGMA journal_mode = WAL";
                cmd.ExecuteNonQuery();
            }
            DeleteSide(file);
            File.Move(tmp, file, true);
            Bump(name);
        }
    }

    public static void Drop(Settings s, string name)
    {
        lock (Gate)
        {
            string file = FileOf(s, name);
            DeleteSide(file);
            File.Delete(file);
            Bump(name);
        }
    }

    static void DeleteSide(string file)
    {
        foreach (var side in new[] { file + "-wal", file + "-shm" }) if (File.Exists(side)) File.Delete(side);
    }
}
