// Stand-in for SQL Server's value handling: result sets, column types from the declared types, errors
// with SQL Server's numbers, and the conversions between SQLite's stored values and TDS types.
using System.Globalization;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

/// <summary>
/// Maps each column's declared T-SQL type, or failing that its stored values, to a column kind,
/// then widens int to bigint and sizes decimal scale and variable-length columns from the rows; the
/// conversion helpers turn stored values into numbers, dates, text and bytes, raising SqlError 241
/// for unreadable date text.
/// </summary>
sealed class SqlError : Exception
{
    public int Number, Class;
    public SqlError(int number, string message, int cls = 16) : base(message) { Number = number; Class = cls; }
}

enum ColKind { TinyInt, SmallInt, Int, BigInt, Bit, Float, Money, Decimal, DateTime, Guid, NVarChar, NText, VarBinary, RowVersion, Image }

sealed class Column
{
    public string Name;
    public ColKind Kind;
    public int Size;
    public byte Precision = 38, Scale;
}

sealed class ResultSet
{
    public List<Column> Columns = new();
    public List<object[]> Rows = new();

    public static ResultSet Of(string[] names, IEnumerable<object[]> rows, string[] types)
    {
        var rs = new ResultSet();
        rs.Rows.AddRange(rows);
        for (int i = 0; i < names.Length; i++) rs.Columns.Add(Values.Describe(names[i], types[i], rs.Rows, i));
        return rs;
    }
}

static class Values
{
    static readonly Regex DateLike = new(@"^\d{4}-\d{2}-\d{2}( \d{2}:\d{2}(:\d{2}(\.\d{1,7})?)?)?$");

    public static string FormatDate(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);

    public static bool IsDateText(object v) => v is string s && DateLike.IsMatch(s);

    /// Column type from the declared type (the schema's T-SQL type), else from the values.
    public static Column Describe(string name, string declared, List<object[]> rows, int i)
    {
        var c = new Column { Name = name };
        string t = (declared ?? "").ToLowerInvariant();
        int p = t.IndexOf('(');
        if (p >= 0) t = t.Substring(0, p);
        t = t.Trim();
        switch (t)
        {
            case "int": c.Kind = ColKind.Int; break;
            case "bigint": c.Kind = ColKind.BigInt; break;
            case "smallint": c.Kind = ColKind.SmallInt; break;
            case "tinyint": c.Kind = ColKind.TinyInt; break;
            case "bit": c.Kind = ColKind.Bit; break;
            case "float": case "real": case "double": c.Kind = ColKind.Float; break;
            case "money": case "smallmoney": c.Kind = ColKind.Money; break;
            case "decimal": case "numeric": c.Kind = ColKind.Decimal; break;
            case "datetime": case "smalldatetime": case "date": case "datetime2": c.Kind = ColKind.DateTime; break;
            case "uniqueidentifier": c.Kind = ColKind.Guid; break;
            case "char": case "varchar": case "nchar": case "nvarchar": case "sysname": c.Kind = ColKind.NVarChar; break;
            case "text": case "ntext": case "xml": c.Kind = ColKind.NText; break;
            case "binary": case "varbinary": c.Kind = ColKind.VarBinary; break;
            case "image": c.Kind = ColKind.Image; break;
            case "rowversion": case "timestamp": c.Kind = ColKind.RowVersion; break;
            default: c.Kind = Infer(rows, i); break;
        }
        if (c.Kind == ColKind.Int && rows.Any(r => r[i] is long l && (l > int.MaxValue || l < int.MinValue))) c.Kind = ColKind.BigInt;
        if (c.Kind == ColKind.Decimal)
        {
            int scale = 0;
            foreach (var r in rows)
                if (r[i] != null) { var d = ToDecimal(r[i]); var s = d.ToString(CultureInfo.InvariantCulture); int dot = s.IndexOf('.'); if (dot >= 0) scale = Math.Max(scale, s.Length - dot - 1); }
            c.Scale = (byte)Math.Min(scale, 10);
        }
        if (c.Kind == ColKind.NVarChar || c.Kind == ColKind.VarBinary)
        {
            int max = 1;
            foreach (var r in rows)
                if (r[i] != null) max = Math.Max(max, c.Kind == ColKind.NVarChar ? ToText(r[i]).Length * 2 : ToBytes(r[i]).Length);
            if (max > 8000) c.Kind = c.Kind == ColKind.NVarChar ? ColKind.NText : ColKind.Image;
            else c.Size = c.Kind == ColKind.NVarChar ? 8000 : 8000;
        }
        return c;
    }

    static ColKind Infer(List<object[]> rows, int i)
    {
        bool any = false, allLong = true, allNum = true, allDate = true, allBlob = true;
        foreach (var r in rows)
        {
            var v = r[i];
            if (v == null) continue;
            any = true;
            if (v is not long) allLong = false;
            if (v is not long && v is not double) allNum = false;
            if (!IsDateText(v)) allDate = false;
            if (v is not byte[]) allBlob = false;
        }
        if (!any) return ColKind.Int;
        if (allLong) return ColKind.Int;
        if (allNum) return ColKind.Float;
        if (allDate) return ColKind.DateTime;
        if (allBlob) return ColKind.VarBinary;
        return ColKind.NVarChar;
    }

    /// <summary>
    /// Text such as "1.5" is truncated to 1 here, whereas SQL Server raises a conversion error when
    /// non-integer text is cast to an integer type.
    /// </summary>
    public static long ToLong(object v) => v switch
    {
        long l => l, double d => (long)Math.Truncate(d), bool b => b ? 1 : 0,
        string s => long.TryParse(s.Trim(), out var l) ? l : (long)decimal.Parse(s.Trim(), CultureInfo.InvariantCulture),
        _ => Convert.ToInt64(v, CultureInfo.InvariantCulture)
    };

    public static double ToDouble(object v) => v is string s ? double.Parse(s.Trim(), CultureInfo.InvariantCulture) : Convert.ToDouble(v, CultureInfo.InvariantCulture);

    public static decimal ToDecimal(object v) => v switch
    {
        long l => l, double d => (decimal)d,
        string s => decimal.Parse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture),
        _ => Convert.ToDecimal(v, CultureInfo.InvariantCulture)
    };

    /// <summary>
    /// Any text other than "true" or "1" gives false here, so "2" is false; SQL Server raises a
    /// conversion error for text that is neither a number nor true/false.
    /// </summary>
    public static bool ToBool(object v) => v switch
    {
        long l => l != 0, double d => d != 0,
        string s => s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) || s.Trim() == "1",
        _ => Convert.ToBoolean(v)
    };

    public static DateTime ToDate(object v)
    {
        if (v is string s)
        {
            // SQL Server reads an empty string as its base date (a datetime column given '' stores 1900-01-01).
            if (s.Trim().Length == 0) return new DateTime(1900, 1, 1);
            if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out var d)) return d;
            if (DateTime.TryParseExact(s.Trim(), new[] { "yyyyMMdd", "yyyy/M/d", "yyyy/M/d H:m:s" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
        }
        if (v is long l) return new DateTime(1900, 1, 1).AddDays(l);
        if (v is double x) return new DateTime(1900, 1, 1).AddDays(x);
        return Convert.ToDateTime(v);
    }

    public static string ToText(object v) => v switch
    {
        string s => s, double d => d.ToString("R", CultureInfo.InvariantCulture),
        byte[] b => System.Text.Encoding.Unicode.GetString(b),
        _ => Convert.ToString(v, CultureInfo.InvariantCulture)
    };

    public static byte[] ToBytes(object v) => v switch
    {
        byte[] b => b, long l => BitConverter.GetBytes(System.Buffers.Binary.BinaryPrimitives.ReverseEndianness(l)),
        string s => System.Text.Encoding.Unicode.GetBytes(s), _ => Array.Empty<byte>()
    };
}
