// Stand-in for ESMCOMM.EXE, the custody service's transfer tool that the online-custody backup screens
// start with the path of their instruction file COMM.TXT (Backup.UI's CmmDorveraDataCommunication). It reads
// PARAM (BACKUP, RESTORE, DELETE...), ID, COMNO and NAME, copies the backup file to or from the custody
// folder ([CustodyFolder]/yurikago/[ID]/, CustodyFolder from ESMCOMM.EXE.config, else "custody" beside the
// tool) and appends RESULT=0 (done) or RESULT=1 (failed) to the file; the exit code is the same number.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Text;

static class Program
{
    static int Main(string[] args)
    {
        string commFile = LocalPath(string.Join(" ", args).Trim('"'));
        var values = new Dictionary<string, string>();
        foreach (string line in File.ReadAllLines(commFile, Encoding.Default))
        {
            int eq = line.IndexOf('=');
            if (eq > 0) values[line.Substring(0, eq)] = line.Substring(eq + 1);
        }
        string id = Value(values, "ID"), comno = Value(values, "COMNO"), name = LocalPath(Value(values, "NAME"));
        string folder = Path.Combine(CustodyFolder(), "yurikago", string.Concat(id.Split(Path.GetInvalidFileNameChars())));
        string stored = Path.Combine(folder, "PAPWinbac_" + id + "_" + comno + ".ESY");
        int result = 1;
        try
        {
            string param = Value(values, "PARAM").Trim().ToUpperInvariant();
            if (param == "BACKUP" && File.Exists(name))
            {
                Directory.CreateDirectory(folder);
                File.Copy(name, Path.Combine(folder, Path.GetFileName(name)), true);
                result = 0;
            }
            else if (param == "RESTORE" && File.Exists(stored) && Directory.Exists(name))
            {
                File.Copy(stored, Path.Combine(name, Path.GetFileName(stored)), true);
                result = 0;
            }
            else if (param.StartsWith("DELETE") && Directory.Exists(folder))
            {
                string[] files = Directory.GetFiles(folder, "*_" + comno + ".ESY");
                foreach (string f in files) File.Delete(f);
                result = files.Length > 0 ? 0 : 1;
            }
        }
        catch (Exception ex)
        {
            Console.Error.WriteLine(ex.Message);
        }
        File.AppendAllText(commFile, "RESULT=" + result + Environment.NewLine, Encoding.Default);
        return result;
    }

    static string Value(Dictionary<string, string> values, string key) => values.TryGetValue(key, out string v) ? v : "";

    /// <summary>A path as the screens write it (Windows separators) on this machine.</summary>
    static string LocalPath(string path) => Path.DirectorySeparatorChar == '/' ? path.Replace('\\', '/') : path;

    static string CustodyFolder() => ConfigurationManager.AppSettings["CustodyFolder"]
        ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "custody");
}
