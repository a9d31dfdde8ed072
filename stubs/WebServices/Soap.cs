// Stand-in for the two SOAP 1.1 services of Common.UI's proxies (net/): the filing-form provider
// (formprovider: getCategoryList, getFormList; a DataSet each) and the cloud service CloudServiceService
// (getEmployeeType, getCompanyList; a portal user's kind and companies). Document/literal, wrapped.
using System.Data;
using System.Net;
using System.Text;
using System.Text.Json;
using System.Xml;
using System.Xml.Linq;

namespace WebServicesStandIn;

/// <summary>
/// Answers SOAP 1.1 calls by taking the first element inside the request Body as the operation and
/// its child elements as the arguments. It then writes a response envelope, or a soap:Client fault
/// with status 500 when the operation is unknown. The form provider returns a file's DataSet as
/// schema plus diffgram, and the cloud service checks arg0 and arg1 against a JSON user list before
/// writing its return block.
/// </summary>
public static class Soap
{
    private const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
    private const string FormNs = "https://www2.dorvera.net/formprovider/formprovider";
    private const string CloudNs = "http://ws.cloud.jalnorex.com/";

    /// <summary>The operation element of the request body and its arguments (by element name).</summary>
    private static (string Name, Dictionary<string, string> Args) ReadRequest(HttpListenerContext ctx)
    {
        XElement op = XDocument.Parse(Program.Body(ctx)).Descendants(XName.Get("Body", SoapNs)).Elements().First();
        return (op.Name.LocalName, op.Elements().ToDictionary(e => e.Name.LocalName, e => e.Value));
    }

    private static void SendEnvelope(HttpListenerContext ctx, Action<XmlWriter> writeBody)
    {
        var buffer = new MemoryStream();
        using (XmlWriter w = XmlWriter.Create(buffer, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
        {
            w.WriteStartElement("soap", "Envelope", SoapNs);
            w.WriteAttributeString("xmlns", "xsi", null, "http://www.w3.org/2001/XMLSchema-instance");
            w.WriteAttributeString("xmlns", "xsd", null, "http://www.w3.org/2001/XMLSchema");
            w.WriteStartElement("soap", "Body", SoapNs);
            writeBody(w);
            w.WriteEndElement();
            w.WriteEndElement();
        }
        Program.Send(ctx, 200, "text/xml; charset=utf-8", buffer.ToArray());
    }

    private static void SendFault(HttpListenerContext ctx, string message)
    {
        var buffer = new MemoryStream();
        using (XmlWriter w = XmlWriter.Create(buffer, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
        {
            w.WriteStartElement("soap", "Envelope", SoapNs);
            w.WriteStartElement("soap", "Body", SoapNs);
            w.WriteStartElement("soap", "Fault", SoapNs);
            w.WriteElementString("faultcode", "soap:Client");
            w.WriteElementString("faultstring", message);
            w.WriteEndElement();
            w.WriteEndElement();
            w.WriteEndElement();
        }
        Program.Send(ctx, 500, "text/xml; charset=utf-8", buffer.ToArray());
    }

    /// <summary>formprovider: each operation answers a Result whose Result element holds the DataSet of
    /// data/formprovider/[operation].xml (schema and diffgram, as a DataSet is serialized); Errors stays out.</summary>
    public static void FormProvider(HttpListenerContext ctx)
    {
        var (name, _) = ReadRequest(ctx);
        string file = Path.Combine(Program.DataFolder, "formprovider", name + ".xml");
        if (name != "getCategoryList" && name != "getFormList" || !File.Exists(file))
        {
            SendFault(ctx, "unknown operation " + name);
            return;
        }
        var ds = new DataSet("NewDataSet");
        ds.ReadXml(file);
        SendEnvelope(ctx, w =>
        {
            w.WriteStartElement(name + "Response", FormNs);
            w.WriteStartElement(name + "Result", FormNs);
            w.WriteStartElement("Result", FormNs);
            ds.WriteXmlSchema(w);
            ds.WriteXml(w, XmlWriteMode.DiffGram);
            w.WriteEndElement();
            w.WriteEndElement();
            w.WriteEndElement();
        });
    }

    /// <summary>CloudServiceService: getEmployeeType(id, password) and getCompanyList(id, password) against the portal
    /// users of data/cloud/users.json. returnCD "00" signs in; "90" is a wrong ID or password.</summary>
    public static void CloudService(HttpListenerContext ctx)
    {
        var (name, args) = ReadRequest(ctx);
        if (name != "getEmployeeType" && name != "getCompanyList")
        {
            SendFault(ctx, "unknown operation " + name);
            return;
        }
        using JsonDocument users = JsonDocument.Parse(File.ReadAllText(Path.Combine(Program.DataFolder, "cloud", "users.json")));
        JsonElement? user = users.RootElement.EnumerateArray().Cast<JsonElement?>().FirstOrDefault(u =>
            u.Value.GetProperty("id").GetString() == args.GetValueOrDefault("arg0") &&
            u.Value.GetProperty("password").GetString() == args.GetValueOrDefault("arg1"));
        SendEnvelope(ctx, w =>
        {
            w.WriteStartElement(name + "Response", CloudNs);
            w.WriteStartElement("return", "");
            w.WriteElementString("returnCD", user == null ? "90" : "00");
            w.WriteElementString("returnMsg", user == null ? "ログインIDまたはパスワードが正しくありません。" : "");
            if (user != null && name == "getEmployeeType")
            {
                w.WriteElementString("employeeType", user.Value.GetProperty("employeeType").GetString());
            }
            else if (user != null)
            {
                foreach (JsonElement c in user.Value.GetProperty("companys").EnumerateArray())
                {
                    w.WriteStartElement("companys");
                    foreach (JsonProperty p in c.EnumerateObject()) w.WriteElementString(p.Name, p.Value.ToString());
                    w.WriteEndElement();
                }
            }
            w.WriteEndElement();
            w.WriteEndElement();
        });
    }
}
