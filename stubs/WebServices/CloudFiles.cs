// Stand-in for the file web API of the cloud service (Framework.Library's CloudUtil; registry SystemInfo\CloudServiceURL =
// [base]/cloud): webapi/File/Download?path=P answers the file P of the cloud's program folder, which this
// stand-in holds in data/cloud/files/ (404 when it holds none); webapi/File/ZipUpload (POST, body: a zip)
// unpacks the zip into a new folder under the temp folder, where the database stand-in reads it, and
// answers that folder as a FileListModel {"Files":[{"FullName": folder}]}.
using System.IO.Compression;
using System.Net;
using System.Text.Json;

namespace WebServicesStandIn;

public static class CloudFiles
{
    public static void Handle(HttpListenerContext ctx, string operation)
    {
        if (operation == "File/Download")
        {
            string file = Program.DataPath("cloud/files", Program.Query(ctx, "path"));
            if (file != null && File.Exists(file)) Program.Send(ctx, 200, "application/octet-stream", File.ReadAllBytes(file));
            else Program.Send(ctx, 404, "text/plain", "no such file: " + Program.Query(ctx, "path"));
        }
        else if (operation == "File/ZipUpload" && ctx.Request.HttpMethod == "POST")
        {
            string folder = Path.Combine(Path.GetTempPath(), "cloud-standin", Guid.NewGuid().ToString("N"));
            var body = new MemoryStream();
            ctx.Request.InputStream.CopyTo(body);
            using (var zip = new ZipArchive(body)) zip.ExtractToDirectory(folder);
            Program.Send(ctx, 200, "application/json", JsonSerializer.Serialize(new { Files = new[] { new { FullName = folder } } }));
        }
        else Program.Send(ctx, 404, "text/plain", "not served: " + operation);
    }
}
