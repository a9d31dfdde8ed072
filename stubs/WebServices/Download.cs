// Stand-in for the news/download service (Framework.UI's DownloadLibrary): its notices, categories and notice-board items
// are its own files (data/download/[operation].xml, DataSet XML with schema), the same for every installation.
// GetNewsInfo answers the installation that the program names (the values of its ePAPInfo: JimushoID, UserID; none
// is refused) with the notices of the year asked (Nendo yyyy) or the latest n (Nendo n); GetJuyoInfo answers the
// notice-board items of the Kind asked.
using System.Data;
using System.Net;

namespace WebServicesStandIn;

public static class Download
{
    public static void Handle(HttpListenerContext ctx, string operation)
    {
        if (operation == "GetNewsInfo") News(ctx);
        else if (operation == "GetJuyoInfo") Send(ctx, Read("GetJuyoInfo"), rows => rows.Where(r => (string)r["Kind"] == Program.Query(ctx, "Kind")));
        else Program.DataSetFile(ctx, "download", operation);
    }

    private static DataSet Read(string operation)
    {
        var ds = new DataSet();
        ds.ReadXml(Path.Combine(Program.DataFolder, "download", operation + ".xml"), XmlReadMode.ReadSchema);
        return ds;
    }

    private static void News(HttpListenerContext ctx)
    {
        string nendo = Program.Query(ctx, "Nendo");
        if (Program.Query(ctx, "JimushoID") == "" || Program.Query(ctx, "UserID") == "" || !int.TryParse(nendo, out int n))
        {
            Program.Send(ctx, 400, "text/plain", "no installation (JimushoID, UserID) or no Nendo");
            return;
        }
        Send(ctx, Read("GetNewsInfo"), rows =>
        {
            IEnumerable<DataRow> latest = rows.OrderByDescending(r => (DateTime)r["PublicDate"]);
            return nendo.Length == 4 ? latest.Where(r => ((DateTime)r["PublicDate"]).Year == n) : latest.Take(n);
        });
    }

    /// <summary>The file's DataSet with only the rows of its first table that pick keeps.</summary>
    private static void Send(HttpListenerContext ctx, DataSet ds, Func<IEnumerable<DataRow>, IEnumerable<DataRow>> pick)
    {
        DataTable table = ds.Tables[0];
        HashSet<DataRow> kept = pick(table.Rows.Cast<DataRow>()).ToHashSet();
        foreach (DataRow r in table.Rows.Cast<DataRow>().Where(r => !kept.Contains(r)).ToList()) table.Rows.Remove(r);
        Program.SendDataSet(ctx, ds);
    }
}
