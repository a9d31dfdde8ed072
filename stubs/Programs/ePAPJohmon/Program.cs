// Stand-in for ePAPJohmon.exe, the finger-vein tool that the password and vein-login screens start
// (Common.UI's frmCmmUserPasswordSettei, frmCmmePAPJohmonMaintenance). They write its request to
// [ApplicationData]/JalnorexSoftware/ePAP/Temp/JohmonParams.xml and read its answer from the same file:
// Mode "0" asks for the reader, "2" captures a finger (not one of the FingerveinsData templates sent),
// "3" verifies a finger against the one template sent; ReturnCD "00" is success, "11" no reader,
// "12" no match, "13" / "14" nothing to verify / capture, "16" a template already registered.
// There is no vein reader here: the reader is a folder (ReaderFolder in ePAPJohmon.exe.config, else
// "reader" beside the tool), present when the folder exists, and the finger placed on it is the text
// of its finger.txt; a finger's template is the SHA-256 of that text.
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Xml.Serialization;

public class FingerveinsData
{
    public string Informationfingerveins { get; set; }
}

// The screens' parameter file (Framework.Data JohmonParams), in its element order.
public class JohmonParams
{
    public string Mode { get; set; }
    public FingerveinsData[] FingerveinsData { get; set; }
    public bool SilentBeep { get; set; }
    public int CaptureTimeout { get; set; }
    public int SecurityLevel { get; set; }
    public string ReturnCD { get; set; }
    public string ReturnMsg { get; set; }
    public string ReturnFingerveins { get; set; }
}

static class Program
{
    static int Main()
    {
        string file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", "Temp", "JohmonParams.xml");
        var serializer = new XmlSerializer(typeof(JohmonParams));
        JohmonParams p;
        using (var reader = new StreamReader(file)) p = (JohmonParams)serializer.Deserialize(reader);
        Answer(p);
        using (var writer = new StreamWriter(file)) serializer.Serialize(writer, p);
        return p.ReturnCD == "00" ? 0 : 1;
    }

    static void Answer(JohmonParams p)
    {
        string reader = ConfigurationManager.AppSettings["ReaderFolder"] ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "reader");
        string finger = Path.Combine(reader, "finger.txt");
        string template = File.Exists(finger) && File.ReadAllText(finger).Trim().Length > 0 ? Template(File.ReadAllText(finger).Trim()) : null;
        string[] sent = (p.FingerveinsData ?? new FingerveinsData[0]).Select(d => d?.Informationfingerveins ?? "").ToArray();
        p.ReturnFingerveins = null;
        p.ReturnMsg = null;
        if (!Directory.Exists(reader)) p.ReturnCD = "11";
        else if (p.Mode == "0") p.ReturnCD = "00";
        else if (p.Mode == "2")
        {
            p.ReturnCD = template == null ? "14" : sent.Contains(template) ? "16" : "00";
            if (p.ReturnCD == "00") p.ReturnFingerveins = template;
        }
        else if (p.Mode == "3") p.ReturnCD = template == null ? "13" : sent.Length > 0 && sent[0] == template ? "00" : "12";
        else
        {
            p.ReturnCD = "99";
            p.ReturnMsg = "Unknown mode: " + p.Mode;
        }
    }

    static string Template(string finger)
    {
        using (var sha = SHA256.Create())
            return string.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes(finger)).Select(b => b.ToString("x2")));
    }
}
