// Stand-in for the online accounting service's sign-in pages and API that Pckaikei's PckaikeiFreeeApi
// calls (Pckaikei.UI): the sign-in and authorize pages, the OAuth token endpoint (authorization_code and
// refresh_token grants; the refresh token rotates), users/me, companies, walletables, account_items
// and the journal CSV report (request, status, download in Shift_JIS). Data in data/freee/.
using System.Collections.Concurrent;
using System.Net;
using System.Text.Json;
using System.Text.Json.Nodes;

namespace WebServicesStandIn;

/// <summary>
/// Imitates the accounting service's OAuth sign-in and a read-only part of its API. Posting the
/// sign-in form issues a one-time code, and the token endpoint trades that code or a refresh token
/// for a bearer token held in memory. API calls check that token before answering from the data
/// folder's JSON and CSV files, and a journal request is stored under an increasing id so its
/// status and download URLs can find it later.
/// </summary>
public static class Freee
{
    private static readonly ConcurrentDictionary<string, bool> Codes = new();
    private static readonly ConcurrentDictionary<string, bool> AccessTokens = new();
    private static readonly ConcurrentDictionary<int, JsonObject> Reports = new();
    private static int lastReportId;

    private static JsonNode Data(string file) => JsonNode.Parse(File.ReadAllText(Path.Combine(Program.DataFolder, "freee", file)));

    private static void Json(HttpListenerContext ctx, int status, JsonNode value) =>
        Program.Send(ctx, status, "application/json", value.ToJsonString());

    private static void Redirect(HttpListenerContext ctx, string path)
    {
        ctx.Response.Redirect("/freee/" + path);
        ctx.Response.Close();
    }

    private static Dictionary<string, string> Form(HttpListenerContext ctx) =>
        Program.Body(ctx).Split('&', StringSplitOptions.RemoveEmptyEntries).Select(p => p.Split('=', 2))
            .ToDictionary(p => p[0], p => p.Length > 1 ? WebUtility.UrlDecode(p[1]) : "");

    public static void Handle(HttpListenerContext ctx, string path)
    {
        if (path == "public_api/authorize") Redirect(ctx, "login");
        else if (path == "login" && ctx.Request.HttpMethod == "GET") LoginPage(ctx);
        else if (path == "login") Login(ctx);
        else if (path.StartsWith("public_api/authorize/")) CodePage(ctx, path["public_api/authorize/".Length..]);
        else if (path == "public_api/token") Token(ctx);
        else if (path.StartsWith("api/1/")) Api(ctx, path["api/1/".Length..]);
        else Program.Send(ctx, 404, "text/plain", "not served: " + path);
    }

    private static void LoginPage(HttpListenerContext ctx) => Program.Send(ctx, 200, "text/html",
        "<html><body><form method=\"post\" action=\"/freee/login\">" +
        "<input type=\"text\" name=\"email\" id=\"email\"><input type=\"password\" name=\"password\" id=\"password\">" +
        "<input type=\"submit\" name=\"commit\" value=\"ログイン\"></form></body></html>");

    /// <summary>The user of data/freee/user.json signs in and goes to the page with the authorization code; anyone else back to the sign-in page.</summary>
    private static void Login(HttpListenerContext ctx)
    {
        Dictionary<string, string> form = Form(ctx);
        JsonNode user = Data("user.json");
        if (form.GetValueOrDefault("email") != (string)user["user"]["email"] || form.GetValueOrDefault("password") != (string)user["password"])
        {
            Redirect(ctx, "login");
            return;
        }
        string code = "code-" + Guid.NewGuid().ToString("N");
        Codes[code] = true;
        Redirect(ctx, "public_api/authorize/" + code);
    }

    private static void CodePage(HttpListenerContext ctx, string code) => Program.Send(ctx, 200, "text/html",
        "<html><body><p>認可コード</p><input type=\"text\" id=\"clipboard-target\" value=\"" + WebUtility.HtmlEncode(code) + "\"></body></html>");

    /// <summary>A code from the sign-in, or a refresh token of this stand-in (user.json refresh_token, or one it issued
    /// from it), gives a new access token and a new refresh token.</summary>
    private static void Token(HttpListenerContext ctx)
    {
        Dictionary<string, string> form = Form(ctx);
        string seed = (string)Data("user.json")["refresh_token"];
        string grant = form.GetValueOrDefault("grant_type");
        // Any refresh token that starts with the file's seed passes, so a token that was already
        // used still works here, while the real service accepts each refresh token only once.
        bool valid = grant == "authorization_code" ? Codes.TryRemove(form.GetValueOrDefault("code") ?? "", out _)
                   : grant == "refresh_token" && (form.GetValueOrDefault("refresh_token") ?? "").StartsWith(seed, StringComparison.Ordinal);
        if (!valid)
        {
            Json(ctx, 401, new JsonObject { ["error"] = "invalid_grant" });
            return;
        }
        string access = "at-" + Guid.NewGuid().ToString("N");
        // Access tokens stay valid for as long as the process runs, whatever expires_in says; a
        // real OAuth service stops accepting them once that time has passed.
        AccessTokens[access] = true;
        Json(ctx, 200, new JsonObject
        {
            ["token_type"] = "bearer", ["scope"] = "read write", ["expires_in"] = 86400,
            ["access_token"] = access, ["refresh_token"] = seed + "." + Guid.NewGuid().ToString("N"),
        });
    }

    private static void Api(HttpListenerContext ctx, string path)
    {
        string auth = ctx.Request.Headers["Authorization"] ?? "";
        if (!auth.StartsWith("Bearer ") || !AccessTokens.ContainsKey(auth["Bearer ".Length..]))
        {
            Json(ctx, 401, new JsonObject { ["message"] = "unauthorized" });
            return;
        }
        string company = Program.Query(ctx, "company_id");
        string[] parts = path.Split('/');
        if (path == "users/me") Json(ctx, 200, new JsonObject { ["user"] = Data("user.json")["user"].DeepClone() });
        else if (path == "companies") Json(ctx, 200, Data("companies.json"));
        else if (path == "walletables" || path == "account_items") Json(ctx, 200, new JsonObject { [path] = (Data(path + ".json")[company] ?? new JsonArray()).DeepClone() });
        else if (path == "journals") RequestReport(ctx, company);
        else if (parts.Length == 4 && parts[0] == "journals" && parts[1] == "reports" && int.TryParse(parts[2], out int id) && Reports.TryGetValue(id, out JsonObject report))
        {
            if (parts[3] == "status") Json(ctx, 200, new JsonObject { ["journals"] = report.DeepClone() });
            else Program.SendShiftJis(ctx, "text/csv", Journals(report["company_id"].ToString(), (string)report["start_date"], (string)report["end_date"]));
        }
        else Json(ctx, 404, new JsonObject { ["message"] = "not found" });
    }

    private static void RequestReport(HttpListenerContext ctx, string company)
    {
        int id = Interlocked.Increment(ref lastReportId);
        var report = new JsonObject
        {
            ["id"] = id, ["status"] = "uploaded", ["company_id"] = int.Parse(company), ["download_type"] = Program.Query(ctx, "download_type"),
            ["start_date"] = Program.Query(ctx, "start_date"), ["end_date"] = Program.Query(ctx, "end_date"),
            ["download_url"] = "/freee/api/1/journals/reports/" + id + "/download?company_id=" + company,
        };
        Reports[id] = report;
        Json(ctx, 202, new JsonObject
        {
            ["journals"] = new JsonObject
            {
                ["id"] = id, ["messages"] = new JsonArray("受け付けました。"), ["company_id"] = (int)report["company_id"],
                ["download_type"] = (string)report["download_type"], ["start_date"] = (string)report["start_date"],
                ["end_date"] = (string)report["end_date"], ["status_url"] = "/freee/api/1/journals/reports/" + id + "/status?company_id=" + company,
            },
        });
    }

    /// <summary>The company's journal CSV (journals-[company].csv): the header and the rows whose first column (a date)
    /// lies in the period; "" when none does.</summary>
    private static string Journals(string company, string start, string end)
    {
        string file = Path.Combine(Program.DataFolder, "freee", "journals-" + company + ".csv");
        if (!File.Exists(file)) return "";
        string[] lines = File.ReadAllLines(file);
        var rows = lines.Skip(1).Where(l =>
        {
            string date = l.Split(',')[0].Trim('"').Replace('/', '-');
            return string.CompareOrdinal(date, start) >= 0 && string.CompareOrdinal(date, end) <= 0;
        }).ToList();
        return rows.Count == 0 ? "" : string.Join("\r\n", rows.Prepend(lines[0])) + "\r\n";
    }
}
