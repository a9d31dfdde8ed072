// Stands in for SQL Server's built-in functions that SQLite lacks or names otherwise (GETDATE, DATEADD,
// DATEPART, CONVERT, CAST, LEN, LEFT/RIGHT, CHARINDEX, NEWID, ...), registered on each SQLite connection.
using System.Globalization;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

static class SqlFunctions
{
    public const string Version = "Microsoft SQL Server 2019 (RTM) - 15.0.2000.5 (X64) \n\tStand-in on SQLite\n";
    static long rowVersion = DateTime.UtcNow.Ticks;

    public static string ServerProperty(string prop, Settings s) => prop.ToLowerInvariant() switch
    {
        "productversion" => "15.0.2000.5",
        "productlevel" => "RTM",
        "edition" => "Express Edition (64-bit)",
        "engineedition" => "4",
        "machinename" => s.MachineName,
        "servername" => s.MachineName + "\\" + s.Instance.ToUpperInvariant(),
        "instancename" => s.Instance.ToUpperInvariant(),
        "collation" => "Japanese_CI_AS",
        _ => null
    };

    public static long IdOf(string name)
    {
        int h = 17;
        foreach (char c in name.ToUpperInvariant()) h = unchecked(h * 31 + c);
        return (h & 0x3FFFFFFF) + 1000;
    }

    /// T-SQL LIKE with % and _ (case-insensitive).
    public static bool Like(string pattern, string value)
    {
        // Regex.Escape turns [ into a literal, so a bracket set such as [a-c] matches only those
        // characters here. SQL Server's LIKE treats it as a character class.
        var rx = "^" + System.Text.RegularExpressions.Regex.Escape(pattern).Replace("%", ".*").Replace("_", ".") + "$";
        return System.Text.RegularExpressions.Regex.IsMatch(value, rx, System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
    }

    static DateTime? D(object v) => v == null || v is DBNull ? null : Values.ToDate(v);
    static string F(DateTime? d) => d == null ? null : Values.FormatDate(d.Value);

    static string Part(string p) => p.ToLowerInvariant() switch
    {
        "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month",
        "dy" or "y" or "dayofyear" => "dayofyear", "dd" or "d" or "day" => "day", "wk" or "ww" or "week" => "week",
        "dw" or "weekday" => "weekday", "hh" or "hour" => "hour", "mi" or "n" or "minute" => "minute",
        "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond", var x => x
    };

    /// <summary>
    /// Microsecond and nanosecond fall through to error 155 here, although SQL Server's DATEADD
    /// accepts them.
    /// </summary>
    public static string DateAdd(string part, long n, DateTime d) => F(Part(part) switch
    {
        "year" => d.AddYears((int)n), "quarter" => d.AddMonths((int)n * 3), "month" => d.AddMonths((int)n),
        "day" or "dayofyear" or "weekday" => d.AddDays(n), "week" => d.AddDays(7 * n), "hour" => d.AddHours(n),
        "minute" => d.AddMinutes(n), "second" => d.AddSeconds(n), "millisecond" => d.AddMilliseconds(n),
        _ => throw new SqlError(155, $"'{part}' is not a recognized dateadd option.")
    });

    /// <summary>
    /// Week and weekday always count from Sunday, as under SQL Server's default DATEFIRST of 7. SET
    /// DATEFIRST, which changes them there, has no effect.
    /// </summary>
    static long DatePart(string part, DateTime d) => Part(part) switch
    {
        "year" => d.Year, "quarter" => (d.Month + 2) / 3, "month" => d.Month, "dayofyear" => d.DayOfYear, "day" => d.Day,
        "week" => CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday),
        "weekday" => (int)d.DayOfWeek + 1, "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, "millisecond" => d.Millisecond,
        _ => throw new SqlError(155, $"'{part}' is not a recognized datepart option.")
    };

    static long DateDiff(string part, DateTime a, DateTime b) => Part(part) switch
    {
        "year" => b.Year - a.Year, "quarter" => (b.Year - a.Year) * 4 + (b.Month + 2) / 3 - (a.Month + 2) / 3,
        "month" => (b.Year - a.Year) * 12 + b.Month - a.Month, "day" or "dayofyear" => (long)(b.Date - a.Date).TotalDays,
        "week" => (long)((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7),
        "hour" => (long)(b.Date.AddHours(b.Hour) - a.Date.AddHours(a.Hour)).TotalHours,
        "minute" => (long)Math.Floor((b - a).TotalMinutes), "second" => (long)Math.Floor((b - a).TotalSeconds),
        "millisecond" => (long)(b - a).TotalMilliseconds,
        _ => throw new SqlError(155, $"'{part}' is not a recognized datediff option.")
    };

    /// CONVERT(type, value[, style]) and CAST(value AS type).
    public static object Convert(string type, object v, long? style)
    {
        if (v == null) return null;
        string t = type.ToLowerInvariant();
        int p = t.IndexOf('(');
        int len = p > 0 && int.TryParse(t.Substring(p + 1).TrimEnd(')').Split(',')[0], out var l) ? l : -1;
        if (p > 0) t = t.Substring(0, p);
        switch (t)
        {
            case "int": case "bigint": case "smallint": case "tinyint":
                // decimal.TryParse lets text such as '1.5' through, while SQL Server fails that
                // varchar-to-int conversion with error 245. No range check follows for smallint or
                // tinyint.
                if (v is string vs && !long.TryParse(vs.Trim(), out _) && !decimal.TryParse(vs.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out _))
                    throw new SqlError(245, $"Conversion failed when converting the varchar value '{vs}' to data type {t}.");
                return Values.ToLong(v);
            case "bit": return Values.ToBool(v) ? 1L : 0L;
            // Precision and scale are not applied, so nothing is rounded to the scale as SQL
            // Server would.
            case "decimal": case "numeric": case "money": case "float": case "real": return Values.ToDouble(v);
            case "datetime": case "smalldatetime": case "date": case "datetime2":
                {
                    var d = Values.ToDate(v);
                    return F(t == "date" ? d.Date : d);
                }
            case "char": case "varchar": case "nchar": case "nvarchar": case "text": case "ntext": case "sysname":
                {
                    string s;
                    // Only styles 111, 112, 108, 102, 23 and 120 are formatted. Any other style,
                    // such as 101, falls back to Values.FormatDate instead of SQL Server's layout
                    // for it.
                    if (Values.IsDateText(v) && style != null)
                    {
                        var d = Values.ToDate(v);
                        s = style switch
                        {
                            111 => d.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture), 112 => d.ToString("yyyyMMdd", CultureInfo.InvariantCulture),
                            108 => d.ToString("HH:mm:ss", CultureInfo.InvariantCulture), 102 => d.ToString("yyyy.MM.dd", CultureInfo.InvariantCulture),
                            23 => d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), 120 => d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
                            _ => Values.FormatDate(d)
                        };
                    }
                    else if (v is double dv) s = dv.ToString("0.############", CultureInfo.InvariantCulture);
                    else s = Values.ToText(v);
                    if (len == -1 && (t is "char" or "varchar" or "nchar" or "nvarchar") && !type.Contains('(')) len = 30;
                    if (len > 0 && s.Length > len) s = s.Substring(0, len);
                    if (len > 0 && (t is "char" or "nchar")) s = s.PadRight(len);
                    return s;
                }
            case "uniqueidentifier": return Values.ToText(v).ToUpperInvariant();
            case "varbinary": case "binary": case "image": return Values.ToBytes(v);
        }
        throw new SqlError(243, $"Type {type} is not a defined system type.");
    }

    public static void Register(SqliteConnection c)
    {
        c.CreateFunction("getdate", () => Values.FormatDate(DateTime.Now), isDeterministic: false);
        c.CreateFunction("newid", () => Guid.NewGuid().ToString().ToUpperInvariant(), isDeterministic: false);
        c.CreateFunction("tsql_rv", () => { var v = Interlocked.Increment(ref rowVersion); return BitConverter.GetBytes(System.Buffers.Binary.BinaryPrimitives.ReverseEndianness(v)); }, isDeterministic: false);
        c.CreateFunction("dateadd", (string part, object n, object d) => d == null || n == null ? null : DateAdd(part, Values.ToLong(n), Values.ToDate(d)));
        c.CreateFunction("datepart", (string part, object d) => d == null ? (long?)null : DatePart(part, Values.ToDate(d)));
        c.CreateFunction("datediff", (string part, object a, object b) => a == null || b == null ? (long?)null : DateDiff(part, Values.ToDate(a), Values.ToDate(b)));
        c.CreateFunction("tsql_convert", (string type, object v) => Convert(type, v, null));
        c.CreateFunction("tsql_convert", (string type, object v, object style) => Convert(type, v, style == null ? null : Values.ToLong(style)));
        c.CreateFunction("tsql_cast", (object v, string type) => Convert(type, v, null));
        c.CreateFunction("tsql_len", (object v) => v == null ? (long?)null : Values.ToText(v).TrimEnd(' ').Length);
        // Every non-binary value counts two bytes per character, as for nvarchar. SQL Server gives
        // one byte per character for varchar.
        c.CreateFunction("datalength", (object v) => v == null ? (long?)null : v is byte[] b ? b.Length : Values.ToText(v).Length * 2L);
        // A negative length gives an empty string here, where SQL Server's LEFT and RIGHT raise an
        // invalid length error.
        c.CreateFunction("tsql_left", (object v, long n) => v == null ? null : Values.ToText(v).Substring(0, (int)Math.Min(Math.Max(n, 0), Values.ToText(v).Length)));
        c.CreateFunction("tsql_right", (object v, long n) => { if (v == null) return null; var s = Values.ToText(v); int k = (int)Math.Min(Math.Max(n, 0), s.Length); return s.Substring(s.Length - k); });
        c.CreateFunction("charindex", (object f, object s) => f == null || s == null ? (long?)null : Values.ToText(s).IndexOf(Values.ToText(f), StringComparison.OrdinalIgnoreCase) + 1);
        c.CreateFunction("charindex", (object f, object s, long start) => f == null || s == null ? (long?)null : Values.ToText(s).IndexOf(Values.ToText(f), (int)Math.Max(start - 1, 0), StringComparison.OrdinalIgnoreCase) + 1);
        // A negative count gives an empty string here and in replicate; SQL Server's SPACE and
        // REPLICATE return NULL.
        c.CreateFunction("space", (long n) => new string(' ', (int)Math.Max(n, 0)));
        c.CreateFunction("replicate", (object s, long n) => s == null ? null : string.Concat(Enumerable.Repeat(Values.ToText(s), (int)Math.Max(n, 0))));
        c.CreateFunction("quotename", (object s) => s == null ? null : "[" + Values.ToText(s).Replace("]", "]]") + "]");
        c.CreateFunction("tsql_ceiling", (double v) => Math.Ceiling(v));
        c.CreateFunction("tsql_floor", (double v) => Math.Floor(v));
        // Only texts that double.TryParse accepts count, so '$' or '1,000' give 0. SQL Server's
        // ISNUMERIC returns 1 for both.
        c.CreateFunction("isnumeric", (object v) => v is long or double || (v is string s && double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out _)) ? 1L : 0L);
        c.CreateFunction("tsql_split", (object v) => v == null ? "[]" : "[" + string.Join(",", Values.ToText(v).Split(',').Where(x => x.Trim().Length > 0).Select(x => "\"" + x.Trim().Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"")) + "]");
    }
}

/// The file that the bcp stand-in writes with -n and BULK INSERT reads: a column count, then tagged values.
static class BcpFile
{
    public static void Write(string file, ResultSet rs)
    {
        using var w = new BinaryWriter(File.Create(file), Encoding.UTF8);
        w.Write("BCPN1");
        w.Write(rs.Columns.Count);
        foreach (var row in rs.Rows)
        {
            w.Write((byte)1);
            foreach (var v in row)
                switch (v)
                {
                    case null: w.Write((byte)0); break;
                    case long l: w.Write((byte)1); w.Write(l); break;
                    case double d: w.Write((byte)2); w.Write(d); break;
                    case byte[] b: w.Write((byte)4); w.Write(b.Length); w.Write(b); break;
                    default: w.Write((byte)3); w.Write(Values.ToText(v)); break;
                }
        }
        w.Write((byte)0);
    }

    public static List<object[]> Read(string file)
    {
        using var r = new BinaryReader(File.OpenRead(file), Encoding.UTF8);
        if (r.ReadString() != "BCPN1") throw new SqlError(4866, "The bulk load failed: the data file is not in the stand-in's native format.");
        int n = r.ReadInt32();
        var rows = new List<object[]>();
        while (r.ReadByte() == 1)
        {
            var row = new object[n];
            for (int i = 0; i < n; i++)
                row[i] = r.ReadByte() switch { 0 => null, 1 => r.ReadInt64(), 2 => r.ReadDouble(), 4 => r.ReadBytes(r.ReadInt32()), _ => r.ReadString() };
            rows.Add(row);
        }
        return rows;
    }
}
