// Stand-in for the office's online service (Framework.UI's DorveraUtil): [base]/[operation]?JimushoID=[office]&[the call's values],
// answered as DataSet XML with its schema. For each office it holds, in memory, what earlier calls sent: its client link
// kind, its clients and their link with the office's program (client number, the program's client code, the update
// time that the last update stamped). An office it has no contract with has no custody key and no unlimited contract;
// the stand-in's own calls (no program calls them) set up and show an office for tests and try-outs:
//   Contract?JimushoID=&Unlimited=0|1   a contract (issues the office's key; Unlimited: no client limit)
//   Client?JimushoID=&Name=             a client the office enters on the service's site (answers its number)
//   Office?JimushoID=                   what the service holds for the office (JSON); Reset?JimushoID= forgets it.
// The filing-form version (data/dorvera/GetFormUpdate.xml) and the form files (data/dorvera/Todokede/) are the
// service's own, the same for every office.
using System.Collections.Concurrent;
using System.Data;
using System.Globalization;
using System.Net;
using System.Text.Json;

namespace WebServicesStandIn;

public static class Dorvera
{
    public class Client
    {
        public string ClientId { get; set; } = "";
        public string Name { get; set; } = "";
        /// <summary>The code of the office's client (program side) it is linked with, "" when none.</summary>
        public string KomonsakiId { get; set; } = "";
        /// <summary>The update time of the last update of the link (as the program stamped it), null when none.</summary>
        public DateTime? Synchronized { get; set; }
    }

    public class Office
    {
        public string AttestationKey { get; set; } = "";
        public bool Unlimited { get; set; }
        public int? RenkeiKbn { get; set; }
        public List<Client> Clients { get; set; } = new();
    }

    private static readonly ConcurrentDictionary<string, Office> Offices = new();

    public static void Handle(HttpListenerContext ctx, string operation)
    {
        string id = Program.Query(ctx, "JimushoID");
        Func<Office, DataSet> answer = operation switch
        {
            "GetAttestationKey" => o => Table("Attestation", "AttestationKey").With(o.AttestationKey),
            "IsKomonsakiUnlimited" => o => Table("Contract", "Unlimited").With(o.Unlimited ? "1" : "0"),
            "SetJimushoRenkeiKbn" => o => SetRenkeiKbn(o, Program.Query(ctx, "RenkeiKbn")),
            "GetKomonsakiList" => KomonsakiList,
            "KomonsakiUpdate" => o => KomonsakiUpdate(o, ctx.Request.QueryString),
            "Contract" => o => Contract(o, Program.Query(ctx, "Unlimited") == "1"),
            "Client" => o => Table("Client", "CLIENT_ID").With(NewClient(o, "", Program.Query(ctx, "Name")).ClientId),
            _ => null
        };
        if (operation is "Office" or "Reset" && id != "")
        {
            Offices.TryGetValue(id, out Office held);
            if (operation == "Reset") Offices.TryRemove(id, out _);
            Program.Send(ctx, 200, "application/json", JsonSerializer.Serialize(held ?? new Office()));
        }
        else if (answer == null) Program.DataSetFile(ctx, "dorvera", operation);
        else if (id == "") Program.Send(ctx, 400, "text/plain", "no office (JimushoID)");
        else
        {
            Office office = Offices.GetOrAdd(id, _ => new Office());
            DataSet ds;
            lock (office) ds = answer(office);
            if (ds == null) Program.Send(ctx, 400, "text/plain", "wrong values for " + operation + ": " + ctx.Request.Url.Query);
            else Program.SendDataSet(ctx, ds);
        }
    }

    private static DataSet Table(string name, params string[] columns)
    {
        var ds = new DataSet("NewDataSet");
        DataTable t = ds.Tables.Add(name);
        foreach (string c in columns) t.Columns.Add(c);
        return ds;
    }

    private static DataSet With(this DataSet ds, params object[] values)
    {
        ds.Tables[0].Rows.Add(values);
        return ds;
    }

    private static DataSet SetRenkeiKbn(Office office, string value)
    {
        if (!int.TryParse(value, out int kbn)) return null;
        office.RenkeiKbn = kbn;
        return new DataSet("NewDataSet");
    }

    private static DataSet Contract(Office office, bool unlimited)
    {
        office.Unlimited = unlimited;
        if (office.AttestationKey == "") office.AttestationKey = Guid.NewGuid().ToString("N").ToUpperInvariant();
        return Table("Attestation", "AttestationKey").With(office.AttestationKey);
    }

    /// <summary>A new client of the office (six-digit number after the highest one).</summary>
    private static Client NewClient(Office office, string komonsakiId, string name)
    {
        int last = office.Clients.Select(c => int.Parse(c.ClientId)).DefaultIfEmpty(0).Max();
        office.Clients.Add(new Client { ClientId = (last + 1).ToString("000000"), Name = name, KomonsakiId = komonsakiId });
        return office.Clients[^1];
    }

    /// <summary>The office's clients: CLIENT_ID, CLIENT_NAME and DATE_SYNCHRONOUS (when the link was last updated).</summary>
    private static DataSet KomonsakiList(Office office)
    {
        DataSet ds = Table("Client", "CLIENT_ID", "CLIENT_NAME");
        DataColumn date = ds.Tables[0].Columns.Add("DATE_SYNCHRONOUS", typeof(DateTime));
        date.DateTimeMode = DataSetDateTime.Unspecified;
        foreach (Client c in office.Clients.OrderBy(c => c.ClientId, StringComparer.Ordinal))
            ds.With(c.ClientId, c.Name, c.Synchronized.HasValue ? c.Synchronized.Value : DBNull.Value);
        return ds;
    }

    /// <summary>
    /// Updates of the office's clients: KomonsakiID, UpdateKbn, DorveraClientNo and UpdateTime (yyyy-MM-ddTHH:mm:ss),
    /// repeated per client. "U" links the client number given with the program's client, "A" adds a client for it
    /// (or keeps the one it is already linked with), "D" releases its link; "U" and "A" stamp the link with the update
    /// time. Answers each client's number (KomonsakiID, DorveraClientNo; "" when not linked).
    /// </summary>
    private static DataSet KomonsakiUpdate(Office office, System.Collections.Specialized.NameValueCollection query)
    {
        string[] ids = query.GetValues("KomonsakiID") ?? Array.Empty<string>(), kinds = query.GetValues("UpdateKbn"),
                 numbers = query.GetValues("DorveraClientNo"), times = query.GetValues("UpdateTime");
        if (new[] { kinds, numbers, times }.Any(v => v?.Length != ids.Length) || kinds.Any(k => k is not ("U" or "A" or "D"))) return null;
        DataSet answer = Table("KomonsakiRenkei", "KomonsakiID", "DorveraClientNo");
        for (int i = 0; i < ids.Length; i++)
        {
            DateTime? time = DateTime.TryParseExact(times[i], "s", CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime t) ? t : null;
            Client linked = office.Clients.FirstOrDefault(c => c.KomonsakiId == ids[i]);
            Client target = kinds[i] switch
            {
                "U" => office.Clients.FirstOrDefault(c => c.ClientId == numbers[i]),
                "A" => linked ?? NewClient(office, ids[i], ""),
                _ => null
            };
            if (linked != null && linked != target && (kinds[i] == "D" || target != null))
            {
                linked.KomonsakiId = "";
                linked.Synchronized = null;
            }
            if (target != null)
            {
                target.KomonsakiId = ids[i];
                target.Synchronized = time;
            }
            answer.With(ids[i], target?.ClientId ?? "");
        }
        return answer;
    }
}
