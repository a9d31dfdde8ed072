// Stand-in for LocalToolEPap.exe, the portal custody service's local tool that the online-custody
// backup screens start without arguments (Backup.UI's CmmDorveraDataCommunication). It reads
// %APPDATA%\oazukari(e-pap)\SystemLinkParam.xml (Mode ul/ulNoGui = upload the file Param1, dl = download
// into the folder Param1, del = delete; UserId names the user's custody folder
// [CustodyFolder]/oazukari/[UserId]/, CustodyFolder from LocalToolEPap.exe.config, else "custody" beside
// the tool) and writes the outcome as Code (NOR_END or an ERR_ code the caller knows) to
// SystemLinkResult.xml beside it.
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Xml.Linq;

static class Program
{
    static int Main()
    {
        string folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "oazukari(e-pap)");
        string code;
        try
        {
            code = Run(Path.Combine(folder, "SystemLinkParam.xml"));
        }
        catch (Exception ex)
        {
            Console.Error.WriteLine(ex.Message);
            code = "ERR_FATAL";
        }
        new XDocument(new XElement("SystemLinkResult", new XElement("Code", code))).Save(Path.Combine(folder, "SystemLinkResult.xml"));
        return 0;
    }

    static string Run(string paramFile)
    {
        if (!File.Exists(paramFile)) return "ERR_PARAM_FILE_NOTFOUND";
        XElement param = XDocument.Load(paramFile).Root;
        string mode = (string)param.Element("Mode") ?? "";
        string user = ((string)param.Element("UserId") ?? "").Replace('/', '_');
        string target = LocalPath((string)param.Element("Param1") ?? "");
        string custody = Path.Combine(CustodyFolder(), "oazukari", user);
        if (user == "") return "ERR_MISS_LOGIN";
        switch (mode)
        {
            case "ul":
            case "ulNoGui":
                if (!File.Exists(target)) return "ERR_UPLOAD_FILE_NOTFOUND";
                if (new FileInfo(target).Length == 0) return "ERR_UPLOAD_FILE_0_BYTE";
                Directory.CreateDirectory(custody);
                File.Copy(target, Path.Combine(custody, Path.GetFileName(target)), true);
                return "NOR_END";
            case "dl":
                if (!Directory.Exists(target)) return "ERR_DOWNLOAD_PATH_NOTFOUND";
                string[] stored = Directory.Exists(custody) ? Directory.GetFiles(custody) : new string[0];
                if (stored.Length == 0) return "ERR_FILE_NOTFOUND";
                foreach (string f in stored) File.Copy(f, Path.Combine(target, Path.GetFileName(f)), true);
                return "NOR_END";
            case "del":
                string[] files = Directory.Exists(custody) ? Directory.GetFiles(custody) : new string[0];
                if (files.Length == 0) return "ERR_FILE_NOTFOUND";
                foreach (string f in files) File.Delete(f);
                return "NOR_END";
            default:
                return "ERR_PARAM_FILE_FORMAT";
        }
    }

    /// <summary>A path as the screens write it (Windows separators) on this machine.</summary>
    static string LocalPath(string path) => Path.DirectorySeparatorChar == '/' ? path.Replace('\\', '/') : path;

    static string CustodyFolder() => ConfigurationManager.AppSettings["CustodyFolder"]
        ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "custody");
}
