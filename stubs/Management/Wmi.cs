// Stand-in for Windows' WMI (System.Management), which Mono only declares (NotImplementedException): the members
// that Common.UI calls. Win32_Process answers from this machine's /proc: Name is the program's file name (for
// a program run under mono, the .exe on its command line), ProcessId its id, GetOwner its user account (/etc/passwd).
// Win32_UserAccount answers from the same user accounts: Name the account, FullName the first part of its comment
// field. Win32_Share has no instances here; an object by path (Win32_LogicalDisk) throws as Mono's did.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ObjectQuery
    {
        public string QueryString { get; set; }
    }

    public class ManagementObjectSearcher : IDisposable
    {
        public ObjectQuery Query { get; set; } = new ObjectQuery();

        /// <summary>SELECT * FROM class [WHERE prop=value [or prop=value ...]].</summary>
        public ManagementObjectCollection Get()
        {
            // Only SELECT * with optional equality terms joined by or is parsed here; any other
            // WQL throws NotImplementedException, where WMI would run it. A class name WMI does
            // not know, which WMI rejects with a ManagementException, gives an empty collection
            // here.
            var m = Regex.Match(Query.QueryString, @"^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(.+?))?\s*$", RegexOptions.IgnoreCase);
            if (!m.Success) throw new NotImplementedException(Query.QueryString);
            var items = new List<ManagementObject>();
            var users = File.ReadAllLines("/etc/passwd").Select(l => l.Split(':')).Where(f => f.Length > 2).ToList();
            if (m.Groups[1].Value.Equals("Win32_UserAccount", StringComparison.OrdinalIgnoreCase))
                items.AddRange(users.Select(f => new ManagementObject(new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
                    { { "Name", f[0] }, { "FullName", f.Length > 4 ? f[4].Split(',')[0] : "" } }, null)));
            if (m.Groups[1].Value.Equals("Win32_Process", StringComparison.OrdinalIgnoreCase))
            {
                foreach (var dir in Directory.GetDirectories("/proc"))
                {
                    int pid;
                    if (!int.TryParse(Path.GetFileName(dir), out pid)) continue;
                    try { items.Add(Process(pid, users)); } catch (Exception) { } // ended meanwhile
                }
            }
            var terms = m.Groups[2].Success ? Regex.Split(m.Groups[2].Value, @"\s+or\s+", RegexOptions.IgnoreCase) : new string[0];
            var conditions = terms.Select(t => Regex.Match(t, @"^\s*(\w+)\s*=\s*(?:'((?:[^'\\]|\\.)*)'|(\d+))\s*$")).ToList();
            if (conditions.Any(c => !c.Success)) throw new NotImplementedException(Query.QueryString);
            return new ManagementObjectCollection(items.Where(o => conditions.Count == 0 || conditions.Any(c =>
                string.Equals(Convert.ToString(o[c.Groups[1].Value]), Regex.Replace(c.Groups[2].Value + c.Groups[3].Value, @"\\(.)", "$1"), StringComparison.OrdinalIgnoreCase))).ToList());
        }

        private static ManagementObject Process(int pid, List<string[]> users)
        {
            string[] args = File.ReadAllText("/proc/" + pid + "/cmdline").Split('\0');
            string name = Path.GetFileName(args[0]);
            if (name.StartsWith("mono", StringComparison.Ordinal))
                name = args.Skip(1).Select(Path.GetFileName).FirstOrDefault(a => a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase)) ?? name;
            if (name.Length == 0) name = File.ReadAllText("/proc/" + pid + "/comm").Trim();
            string uid = File.ReadAllLines("/proc/" + pid + "/status").First(l => l.StartsWith("Uid:")).Split('\t')[1];
            var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "Name", name }, { "ProcessId", (uint)pid } };
            return new ManagementObject(values, users.Where(f => f[2] == uid).Select(f => f[0]).FirstOrDefault() ?? uid);
        }

        public void Dispose() { }
    }

    public class ManagementObjectCollection : IEnumerable, IDisposable
    {
        private readonly List<ManagementObject> items;

        internal ManagementObjectCollection(List<ManagementObject> items) { this.items = items; }

        public int Count { get { return items.Count; } }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        public void Dispose() { }
    }

    public class ManagementObject : IDisposable
    {
        private readonly Dictionary<string, object> values;
        private readonly string owner;

        internal ManagementObject(Dictionary<string, object> values, string owner) { this.values = values; this.owner = owner; }

        public ManagementObject(string path) { throw new NotImplementedException(path); }

        /// <summary>
        /// A property the object does not hold throws KeyNotFoundException in this stub, where WMI
        /// throws a ManagementException.
        /// </summary>
        public object this[string propertyName] { get { return values[propertyName]; } }

        public PropertyDataCollection Properties { get { return new PropertyDataCollection { Values = values }; } }

        /// <summary>GetOwner: the user account into args(0); 0 is success.</summary>
        public object InvokeMethod(string methodName, object[] args)
        {
            if (methodName != "GetOwner") throw new NotImplementedException(methodName);
            // Only the user slot is filled; WMI's GetOwner also writes the domain into args[1],
            // which this stub leaves as passed.
            if (args.Length > 0) args[0] = owner;
            return 0u;
        }

        public void Dispose() { }
    }

    public class PropertyDataCollection
    {
        internal Dictionary<string, object> Values;

        public PropertyData this[string propertyName] { get { return new PropertyData { Value = Values[propertyName] }; } }
    }

    public class PropertyData
    {
        public object Value { get; internal set; }
    }
}
