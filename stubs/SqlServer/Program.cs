// Stands in for SQL Server (instance Ixvorio) and its SQL Browser: TDS on 127.0.0.1 and the UDP 1434
// instance lookup; "bcp" mode stands in for the bcp utility's queryout/out export.
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

sealed class Settings
{
    public int Port = 14330, BrowserPort = 1434, LockTimeoutMs = 10000;
    public string Instance = "Ixvorio", User = "sa", Password = "Pap05Pass", DefaultDatabase = "master";
    public string DataFolder = "data", SchemaFolder = "../../Database", MachineName = Environment.MachineName;
    public string[] Databases = { "master", "Pap05DB", "PAP05LOGDB", "NMDB" };
    public string[] ScratchDatabases = { "Pap05TempDB", "NMTempDB" };

    /// Reads "Key = value" lines; relative folders are taken from the settings file's folder.
    public static Settings Load(string file)
    {
        var s = new Settings();
        string dir = Path.GetDirectoryName(Path.GetFullPath(file));
        if (File.Exists(file))
            foreach (var raw in File.ReadAllLines(file))
            {
                var line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                int eq = line.IndexOf('=');
                if (eq < 0) continue;
                string key = line.Substring(0, eq).Trim(), v = line.Substring(eq + 1).Trim();
                switch (key.ToLowerInvariant())
                {
                    case "port": s.Port = int.Parse(v); break;
                    case "browserport": s.BrowserPort = int.Parse(v); break;
                    case "locktimeoutms": s.LockTimeoutMs = int.Parse(v); break;
                    case "instance": s.Instance = v; break;
                    case "user": s.User = v; break;
                    case "password": s.Password = v; break;
                    case "defaultdatabase": s.DefaultDatabase = v; break;
                    case "datafolder": s.DataFolder = v; break;
                    case "schemafolder": s.SchemaFolder = v; break;
                    case "databases": s.Databases = v.Split(',', StringSplitOptions.TrimEntries | StringSplitOptions.RemoveEmptyEntries); break;
                    case "scratchdatabases": s.ScratchDatabases = v.Split(',', StringSplitOptions.TrimEntries | StringSplitOptions.RemoveEmptyEntries); break;
                }
            }
        s.DataFolder = Path.GetFullPath(Path.Combine(dir, s.DataFolder));
        s.SchemaFolder = Path.GetFullPath(Path.Combine(dir, s.SchemaFolder));
        return s;
    }
}

static class Program
{
    static int Main(string[] args)
    {
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        string settingsFile = Environment.GetEnvironmentVariable("SQLSTANDIN_SETTINGS") ?? Path.Combine(AppContext.BaseDirectory, "sqlserver.settings");
        if (args.Length > 1 && args[0] == "--settings") { settingsFile = args[1]; args = args[2..]; }
        var settings = Settings.Load(settingsFile);
        if (args.Length > 0 && args[0] == "bcp") return Bcp(settings, args[1..]);
        if (args.Length == 3 && args[0] == "script")
        {
            // script DB FILE: runs a T-SQL script (GO-separated batches) in the database, as the start does with fixtures.
            Databases.PathOf(settings, args[1], create: true);
            return Databases.RunScript(settings, Databases.Canonical(settings, args[1]) ?? args[1], File.ReadAllText(args[2])) ? 0 : 1;
        }
        var listener = new TcpListener(IPAddress.Loopback, settings.Port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in: 127.0.0.1:{settings.Port}, instance {settings.Instance}, data {settings.DataFolder}");
        if (settings.BrowserPort > 0) new Thread(() => Browser(settings)) { IsBackground = true }.Start();
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new TdsConnection(client, settings).Run()) { IsBackground = true }.Start();
        }
    }

    /// SQL Browser: answers CLNT_UCAST_INST (0x04) and CLNT_UCAST_EX (0x03) with the instance's TCP port.
    static void Browser(Settings s)
    {
        try
        {
            using var udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, s.BrowserPort));
            while (true)
            {
                var from = new IPEndPoint(IPAddress.Any, 0);
                var req = udp.Receive(ref from);
                if (req.Length == 0 || (req[0] != 2 && req[0] != 3 && req[0] != 4)) continue;
                if (req[0] == 4 && !Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd('\0').Equals(s.Instance, StringComparison.OrdinalIgnoreCase)) continue;
                // The version is fixed and this one instance answers every request type, whereas
                // the SQL Browser service reports each instance on the machine with its real
                // version.
                var text = $"ServerName;{s.MachineName};InstanceName;{s.Instance.ToUpperInvariant()};IsClustered;No;Version;15.0.2000.5;tcp;{s.Port};;";
                var body = Encoding.ASCII.GetBytes(text);
                var resp = new byte[body.Length + 3];
                resp[0] = 5; resp[1] = (byte)body.Length; resp[2] = (byte)(body.Length >> 8);
                body.CopyTo(resp, 3);
                udp.Send(resp, resp.Length, from);
            }
        }
        catch (SocketException e) { Console.Error.WriteLine($"SQL Browser stand-in not started on UDP {s.BrowserPort}: {e.Message}"); }
    }

    /// bcp "query" queryout file | table out file  [-S server] [-U user] [-P password] [-d db] [-n] [-T]
    static int Bcp(Settings s, string[] a)
    {
        if (a.Length < 3) { Console.Error.WriteLine("usage: bcp \"SELECT ...\" queryout FILE -S server -U user -P password -n"); return 1; }
        // With no -d, a default database of master is replaced by Pap05DB, whereas bcp uses the
        // login's default database.
        string db = s.DefaultDatabase.Equals("master", StringComparison.OrdinalIgnoreCase) ? "Pap05DB" : s.DefaultDatabase, user = null, pw = null;
        bool trusted = false;
        for (int i = 3; i < a.Length; i++)
            switch (a[i])
            {
                case "-d": db = a[++i]; break;
                case "-U": user = a[++i]; break;
                case "-P": pw = a[++i]; break;
                case "-T": trusted = true; break;
                case "-S": i++; break;
            }
        if (!trusted && !(string.Equals(user, s.User, StringComparison.OrdinalIgnoreCase) && pw == s.Password))
        { Console.Error.WriteLine($"SQLState = 28000, NativeError = 18456\nError = Login failed for user '{user}'."); return 1; }
        // Any mode word other than queryout is taken as a table export, so in, which bcp uses to
        // import, also exports here.
        string sql = a[1].Equals("queryout", StringComparison.OrdinalIgnoreCase) ? a[0] : "SELECT * FROM " + a[0];
        using var session = new Session(s, db);
        try
        {
            var rs = session.RunForBcp(sql);
            BcpFile.Write(Path.DirectorySeparatorChar == '/' ? a[2].Replace('\\', '/') : a[2], rs); // a Windows path as BULK INSERT reads it
            Console.WriteLine($"\nStarting copy...\n\n{rs.Rows.Count} rows copied.");
            return 0;
        }
        catch (SqlError e) { Console.Error.WriteLine($"SQLState = 42000, NativeError = {e.Number}\nError = {e.Message}"); return 1; }
    }
}
