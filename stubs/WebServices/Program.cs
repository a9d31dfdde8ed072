// Stand-in for the outside web services that the screens reach (README.md names each): one HTTP
// listener on 127.0.0.1 (port from webservices.settings) that answers only the operations the code
// calls, with data from its own files under data/ and, where a service keeps what it is sent, from what
// earlier calls stored (in memory, per office or account).
using System.Data;
using System.Net;
using System.Text;

namespace WebServicesStandIn;

public static class Program
{
    public static string DataFolder;
    public static Dictionary<string, string> Settings = new(StringComparer.OrdinalIgnoreCase);

    public static int Main(string[] args)
    {
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        string settingsFile = args.Length == 2 && args[0] == "--settings" ? args[1] : Path.Combine(AppContext.BaseDirectory, "webservices.settings");
        foreach (string line in File.ReadAllLines(settingsFile))
        {
            int eq = line.IndexOf('=');
            if (line.TrimStart().StartsWith('#') || eq < 0) continue;
            Settings[line[..eq].Trim()] = line[(eq + 1)..].Trim();
        }
        DataFolder = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(settingsFile)), Settings["DataFolder"]));
        string prefix = "http://127.0.0.1:" + Settings["Port"] + "/";
        var listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        Console.WriteLine("Web services stand-in on " + prefix + " (data: " + DataFolder + ")");
        while (true)
        {
            HttpListenerContext ctx = listener.GetContext();
            ThreadPool.QueueUserWorkItem(_ => Handle(ctx));
        }
    }

    private static void Handle(HttpListenerContext ctx)
    {
        string path = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath);
        Console.WriteLine(ctx.Request.HttpMethod + " " + ctx.Request.Url.PathAndQuery);
        try
        {
            string[] parts = path.Trim('/').Split('/', 2);
            string rest = parts.Length > 1 ? parts[1] : "";
            switch (parts[0].ToLowerInvariant())
            {
                case "formprovider": Soap.FormProvider(ctx); break;
                case "cloud" when rest.StartsWith("webapi/"): CloudFiles.Handle(ctx, rest["webapi/".Length..]); break;
                case "cloud": Soap.CloudService(ctx); break;
                case "storage": Storage.Handle(ctx, rest); break;
                case "freee": Freee.Handle(ctx, rest); break;
                case "dorvera": Dorvera.Handle(ctx, rest); break;
                case "download": Download.Handle(ctx, rest); break;
                case "portal": Portal(ctx, rest); break;
                default: Send(ctx, 404, "text/plain", "not served: " + path); break;
            }
        }
        catch (Exception ex)
        {
            Console.WriteLine(ex);
            try { Send(ctx, 500, "text/plain", ex.Message); } catch (Exception) { }
        }
    }

    /// <summary>What the online service (DorveraUtil) and the news/download service (DownloadLibrary) answer alike for
    /// everyone: [base]/[operation] answers data/[service]/[operation].xml (DataSet XML); other files of the folder as they
    /// are (.txt in Shift_JIS).</summary>
    public static void DataSetFile(HttpListenerContext ctx, string service, string rest)
    {
        string file = DataPath(service, rest);
        if (file != null && File.Exists(file + ".xml")) Send(ctx, 200, "text/xml; charset=utf-8", File.ReadAllBytes(file + ".xml"));
        else if (file != null && File.Exists(file) && file.EndsWith(".txt", StringComparison.OrdinalIgnoreCase)) SendShiftJis(ctx, "text/plain", File.ReadAllText(file));
        else Send(ctx, 404, "text/plain", "no such operation: " + rest);
    }

    /// <summary>The portal pages (DorveraUtil.ShowWeb): [base]/[site]/[category]/[item]. A page file of data/portal when there is
    /// one, else data/portal/page.html with the path filled in. The licence site always refuses.</summary>
    private static void Portal(HttpListenerContext ctx, string rest)
    {
        if (rest.StartsWith("ePapLicence", StringComparison.OrdinalIgnoreCase))
        {
            Send(ctx, 403, "text/html; charset=utf-8", "<html><body><p>ライセンスは認められません。</p></body></html>");
            return;
        }
        string file = DataPath("portal", rest);
        if (file != null && File.Exists(file))
        {
            Send(ctx, 200, file.EndsWith(".xml") ? "text/xml; charset=utf-8" : "text/html; charset=utf-8", File.ReadAllBytes(file));
            return;
        }
        string page = File.ReadAllText(Path.Combine(DataFolder, "portal", "page.html")).Replace("{path}", WebUtility.HtmlEncode(rest));
        Send(ctx, 200, "text/html; charset=utf-8", page);
    }

    /// <summary>A file path under data/[folder]/ for a request path, or null when it would leave that folder.</summary>
    public static string DataPath(string folder, string rest)
    {
        string root = Path.Combine(DataFolder, folder);
        string full = Path.GetFullPath(Path.Combine(root, rest.Replace('\\', '/').TrimStart('/')));
        return full.StartsWith(root, StringComparison.Ordinal) ? full : null;
    }

    public static string Query(HttpListenerContext ctx, string name) => ctx.Request.QueryString[name] ?? "";

    public static string Body(HttpListenerContext ctx)
    {
        using var reader = new StreamReader(ctx.Request.InputStream, Encoding.UTF8);
        return reader.ReadToEnd();
    }

    public static void Send(HttpListenerContext ctx, int status, string contentType, string text) =>
        Send(ctx, status, contentType.Contains("charset") ? contentType : contentType + "; charset=utf-8", Encoding.UTF8.GetBytes(text));

    /// <summary>A DataSet as XML with its schema (as the callers read it: tables and typed columns even when empty).</summary>
    public static void SendDataSet(HttpListenerContext ctx, DataSet ds)
    {
        var buffer = new MemoryStream();
        ds.WriteXml(buffer, XmlWriteMode.WriteSchema);
        Send(ctx, 200, "text/xml; charset=utf-8", buffer.ToArray());
    }

    public static void SendShiftJis(HttpListenerContext ctx, string contentType, string text) =>
        Send(ctx, 200, contentType + "; charset=shift_jis", Encoding.GetEncoding("shift_jis").GetBytes(text));

    public static void Send(HttpListenerContext ctx, int status, string contentType, byte[] body)
    {
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = contentType;
        ctx.Response.ContentLength64 = body.Length;
        ctx.Response.OutputStream.Write(body);
        ctx.Response.Close();
    }
}
