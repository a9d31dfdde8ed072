// Stand-in for the online storage's REST API (Backup.UI's SmartStorageAPI and frmCmmDownload): the storage
// account of a portal ID, an account's folder tree, the database backup file in a folder, and the file
// download behind Basic authentication. The portal IDs that sign in are in data/storage/accounts.json;
// each storage account's files are the folder data/storage/files/[account]/. No ID is subscribed: the
// stand-in's own call Account/Subscribe (POST {Id, Password, Account}; no program calls it) subscribes
// one to an account for a test or try-out, held in memory ({.., Account: ""} cancels).
using System.Collections.Concurrent;
using System.Net;
using System.Text;
using System.Text.Json;

namespace WebServicesStandIn;

public static class Storage
{
    /// <summary>The backup file names the restore takes, in the order they are looked for.</summary>
    private static readonly string[] BackupFiles = { "ePAPNMDatabase.zip", "ePAPDatabase.zip" };

    /// <summary>The storage account each subscribed portal ID uses.</summary>
    private static readonly ConcurrentDictionary<string, string> Subscriptions = new();

    public static void Handle(HttpListenerContext ctx, string operation)
    {
        switch (operation)
        {
            case "Account/GetStorageAccount": GetStorageAccount(ctx); break;
            case "Account/Subscribe": GetStorageAccount(ctx, true); break;
            case "Directory/GetDirectoryInfo": GetDirectoryInfo(ctx); break;
            case "File/HasEpapBackup": HasEpapBackup(ctx); break;
            case "Download/FileDownload": FileDownload(ctx); break;
            default: Program.Send(ctx, 404, "text/plain", "no such operation: " + operation); break;
        }
    }

    private static void Json(HttpListenerContext ctx, object value) =>
        Program.Send(ctx, 200, "application/json", JsonSerializer.Serialize(value));

    /// <summary>The account's folder, or null for an unknown account.</summary>
    private static string AccountFolder(string account)
    {
        string folder = Program.DataPath("storage", Path.Combine("files", account));
        return account != "" && folder != null && Directory.Exists(folder) ? folder : null;
    }

    /// <summary>POST {Id, Password}: "00" with the account, "90" wrong ID or password, "91" not subscribed. To subscribe
    /// (POST {Id, Password, Account}), "20" when the service holds no such account.</summary>
    private static void GetStorageAccount(HttpListenerContext ctx, bool subscribe = false)
    {
        using JsonDocument request = JsonDocument.Parse(Program.Body(ctx));
        string id = request.RootElement.GetProperty("Id").GetString();
        string password = request.RootElement.GetProperty("Password").GetString();
        using JsonDocument accounts = JsonDocument.Parse(File.ReadAllText(Path.Combine(Program.DataFolder, "storage", "accounts.json")));
        foreach (JsonElement a in accounts.RootElement.EnumerateArray())
        {
            if (a.GetProperty("id").GetString() != id || a.GetProperty("password").GetString() != password) continue;
            string account = subscribe ? request.RootElement.GetProperty("Account").GetString() : Subscriptions.GetValueOrDefault(id, "");
            if (subscribe && account != "" && AccountFolder(account) == null)
            {
                Json(ctx, new { ReturnCode = "20", ReturnMessage = "ストレージが見つかりません。", Account = "" });
                return;
            }
            if (subscribe) Subscriptions[id] = account;
            if (account == "") Json(ctx, new { ReturnCode = "91", ReturnMessage = "お申し込みがありません。", Account = "" });
            else Json(ctx, new { ReturnCode = "00", ReturnMessage = "", Account = account });
            return;
        }
        Json(ctx, new { ReturnCode = "90", ReturnMessage = "IDまたはパスワードが正しくありません。", Account = "" });
    }

    private record Node(string DirectoryName, string FullName, List<Node> ChildNode);

    /// <summary>The folder tree; FullName is "\" for the top and "\a\b" below it.</summary>
    private static Node ReadNode(string folder, string name, string fullName) =>
        new(name, fullName, Directory.GetDirectories(folder).OrderBy(d => d, StringComparer.Ordinal)
            .Select(d => ReadNode(d, Path.GetFileName(d), fullName.TrimEnd('\\') + "\\" + Path.GetFileName(d))).ToList());

    private static void GetDirectoryInfo(HttpListenerContext ctx)
    {
        string account = Program.Query(ctx, "storageAccount");
        string folder = AccountFolder(account);
        if (folder == null) Json(ctx, new { ReturnCode = "20", ReturnMessage = "ストレージが見つかりません。" });
        else Json(ctx, new { ReturnCode = "00", ReturnMessage = "", Node = ReadNode(folder, account, "\\") });
    }

    /// <summary>A path of the storage ("a\b", "a/b/file") as a path under the account's folder, or null.</summary>
    private static string StoragePath(string account, string path)
    {
        string folder = AccountFolder(account);
        if (folder == null) return null;
        string full = Path.GetFullPath(Path.Combine(folder, path.Replace('\\', '/').Trim('/')));
        return full.StartsWith(folder, StringComparison.Ordinal) ? full : null;
    }

    private static void HasEpapBackup(HttpListenerContext ctx)
    {
        string folder = StoragePath(Program.Query(ctx, "storageAccount"), Program.Query(ctx, "path"));
        string file = folder == null ? null : BackupFiles.Select(f => Path.Combine(folder, f)).FirstOrDefault(File.Exists);
        if (file == null)
        {
            Json(ctx, new { ReturnCode = "10", ReturnMessage = "バックアップファイルがありません。" });
            return;
        }
        var info = new FileInfo(file);
        Json(ctx, new { ReturnCode = "00", ReturnMessage = "", FileName = info.Name, FileSize = info.Length,
                        LastWriteTime = info.LastWriteTime.ToString("s") });
    }

    /// <summary>The file's bytes, once the Basic credentials of the settings come (401 with a challenge before).</summary>
    private static void FileDownload(HttpListenerContext ctx)
    {
        string expected = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(
            Program.Settings["StorageDownloadUser"] + ":" + Program.Settings["StorageDownloadPassword"]));
        if (ctx.Request.Headers["Authorization"] != expected)
        {
            ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=\"storage\"");
            Program.Send(ctx, 401, "text/plain", "authentication required");
            return;
        }
        string file = StoragePath(Program.Query(ctx, "storageAccount"), Program.Query(ctx, "fileName"));
        if (file == null || !File.Exists(file)) Program.Send(ctx, 404, "text/plain", "no such file");
        else Program.Send(ctx, 200, "application/octet-stream", File.ReadAllBytes(file));
    }
}
