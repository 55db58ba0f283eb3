// Stand-in for Microsoft SQL Server: its built-in functions, value conversions and system catalogs, registered on SQLite.
using System.Globalization;
using System.Text;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using static SqlServerStandIn.Translator;

namespace SqlServerStandIn;

static class Values
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    public static string Canon(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv);

    public static object ToSqlite(object v) => v switch
    {
        null or DBNull => null,
        DateTime d => Canon(d),
        bool b => b ? 1L : 0L,
        decimal m => (double)m,
        int or short or byte or sbyte or uint or ushort => Convert.ToInt64(v),
        float f => (double)f,
        Guid g => g.ToString().ToUpperInvariant(),
        TimeSpan t => t.ToString(),
        _ => v
    };

    /// <summary>A value read from SQLite, as the .NET value of the given SQL Server type (for variables).</summary>
    public static object FromSqlite(object v, string type) => v == null || v is DBNull ? null : Coerce(v, type);

    public static object Coerce(object v, string type)
    {
        if (v == null || v is DBNull || type == null) return v is DBNull ? null : v;
        var t = TdsType.Of(type);
        switch (t.Kind)
        {
            case 'I': return ToLong(v);
            case 'B': return ToLong(v) != 0 ? 1L : 0L;
            case 'F': return ToDouble(v);
            case 'D': return Math.Round(ToDecimal(v), Math.Min(t.Scale, 28), MidpointRounding.AwayFromZero);
            case 'M': return Math.Round(ToDecimal(v), 4);
            case 'T': case 'd': { var d = ToDateTime(v); return t.Kind == 'd' ? d.Date : d; }
            case 'X': return v is byte[] ? v : Encoding.Latin1.GetBytes(ToStr(v));
            case 'G': return ToStr(v);
            default:
                {
                    var s = ToStr(v); var m = Regex.Match(type, @"\((\d+)\)");
                    if (m.Success && s.Length > int.Parse(m.Groups[1].Value)) s = s[..int.Parse(m.Groups[1].Value)];
                    return s;
                }
        }
    }

    public static long ToLong(object v) => v switch
    {
        null => 0, long l => l, int i => i, bool b => b ? 1 : 0, double d => (long)Math.Truncate(d), decimal m => (long)Math.Truncate(m),
        string s when s.Trim() == "" => 0, // as SQL Server: CONVERT(int, '') = 0
        string s => long.TryParse(s.Trim(), NumberStyles.Integer, Inv, out var x) ? x : s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) ? 1 : s.Trim().Equals("false", StringComparison.OrdinalIgnoreCase) ? 0
            : throw new SqlError(245, $"Conversion failed when converting the varchar value '{s}' to data type int."),
        DateTime d => (long)(d - new DateTime(1900, 1, 1)).TotalDays,
        _ => Convert.ToInt64(v, Inv)
    };
    public static double ToDouble(object v) => v switch
    {
        null => 0, double d => d, long l => l, string s when s.Trim() == "" => 0, string s => double.TryParse(s.Trim(), NumberStyles.Float, Inv, out var x) ? x : throw new SqlError(8114, "Error converting data type varchar to float."),
        DateTime d => (d - new DateTime(1900, 1, 1)).TotalDays, _ => Convert.ToDouble(v, Inv)
    };
    public static decimal ToDecimal(object v) => v switch
    {
        null => 0, decimal m => m, long l => l, double d => (decimal)d,
        string s => decimal.TryParse(s.Trim(), NumberStyles.Float, Inv, out var x) ? x : throw new SqlError(8114, "Error converting data type varchar to numeric."),
        _ => Convert.ToDecimal(v, Inv)
    };
    public static string ToStr(object v) => v switch
    {
        null or DBNull => null, string s => s, double d => d.ToString("0.###############", Inv), decimal m => m.ToString(Inv),
        DateTime d => FormatDate(d, 0), byte[] b => Encoding.Latin1.GetString(b), _ => Convert.ToString(v, Inv)
    };
    public static DateTime ToDateTime(object v) => v switch
    {
        DateTime d => d, long or double or decimal => new DateTime(1900, 1, 1).AddDays(ToDouble(v)),
        string s => ParseDate(s, null) ?? throw new SqlError(241, "Conversion failed when converting date and/or time from character string."),
        _ => throw new SqlError(241, "Conversion failed when converting date and/or time from character string.")
    };

    static readonly string[] DateForms = {
        "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd", "yyyyMMdd HH:mm:ss",
        "dd-MMM-yyyy", "d-MMM-yyyy", "dd-MMM-yy", "dd MMM yyyy", "d MMM yyyy", "dd-MMM-yyyy HH:mm:ss", "dd-MMM-yyyy hh:mm:ss tt", "dd MMM yyyy HH:mm:ss", "dd-MMM-yyyy HH:mm", "dd/MMM/yyyy",
        "MMM d yyyy", "MMM dd yyyy", "MMM d yyyy h:mmtt", "MMM dd yyyy hh:mmtt", "MMM d, yyyy", "MMMM d, yyyy", "MMMM d yyyy",
        "M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "M/d/yyyy HH:mm", "M/d/yy", "M-d-yyyy", "yyyy/M/d", "yyyy.M.d", "yyyy/M/d H:mm:ss", "HH:mm:ss", "HH:mm", "H:mm:ss", "h:mm:ss tt", "h:mm tt" };

    public static DateTime? ParseDate(string s, int? style)
    {
        s = s.Trim();
        if (s.Length == 0) return new DateTime(1900, 1, 1);
        string[] forms = style switch
        {
            103 or 3 => new[] { "d/M/yyyy", "d/M/yy", "d/M/yyyy H:mm:ss", "d/M/yyyy HH:mm" },
            104 or 4 => new[] { "d.M.yyyy", "d.M.yy" },
            105 or 5 => new[] { "d-M-yyyy", "d-M-yy" },
            110 or 10 => new[] { "M-d-yyyy", "M-d-yy" },
            _ => null
        };
        var st = DateTimeStyles.AllowWhiteSpaces | DateTimeStyles.NoCurrentDateDefault;
        if (forms != null && DateTime.TryParseExact(s, forms, Inv, st, out var d0)) return d0;
        if (DateTime.TryParseExact(s, DateForms, Inv, st, out var d)) return d.Year == 1 && !s.StartsWith("0001") ? new DateTime(1900, 1, 1).Add(d.TimeOfDay) : d; // a time alone is on 1900-01-01
        if (DateTime.TryParse(s, Inv, st, out d)) return d;
        return null;
    }

    public static string FormatDate(DateTime d, int style)
    {
        string h12 = (d.Hour % 12 == 0 ? 12 : d.Hour % 12).ToString().PadLeft(2), ampm = d.Hour < 12 ? "AM" : "PM";
        string F(string f) => d.ToString(f, Inv);
        // Styles 130 and 131 give the Gregorian date here, while in SQL Server they are Hijri
        // styles that give the date in the Hijri calendar.
        return style switch
        {
            1 => F("MM/dd/yy"), 101 => F("MM/dd/yyyy"), 2 => F("yy.MM.dd"), 102 => F("yyyy.MM.dd"), 3 => F("dd/MM/yy"), 103 => F("dd/MM/yyyy"),
            4 => F("dd.MM.yy"), 104 => F("dd.MM.yyyy"), 5 => F("dd-MM-yy"), 105 => F("dd-MM-yyyy"), 6 => F("dd MMM yy"), 106 => F("dd MMM yyyy"),
            7 => F("MMM dd, yy"), 107 => F("MMM dd, yyyy"), 8 or 108 or 24 => F("HH:mm:ss"), 10 => F("MM-dd-yy"), 110 => F("MM-dd-yyyy"),
            11 => F("yy/MM/dd"), 111 => F("yyyy/MM/dd"), 12 => F("yyMMdd"), 112 => F("yyyyMMdd"),
            9 or 109 => F("MMM ") + d.Day.ToString().PadLeft(2) + F(" yyyy ") + h12 + F(":mm:ss:fff") + ampm,
            13 or 113 => F("dd MMM yyyy HH:mm:ss:fff"), 14 or 114 => F("HH:mm:ss:fff"), 20 or 120 => F("yyyy-MM-dd HH:mm:ss"), 21 or 121 or 25 => F("yyyy-MM-dd HH:mm:ss.fff"),
            23 => F("yyyy-MM-dd"), 126 or 127 => F("yyyy-MM-ddTHH:mm:ss.fff"), 130 or 131 => F("dd MMM yyyy hh:mm:ss:ffftt"),
            _ => F("MMM ") + d.Day.ToString().PadLeft(2) + F(" yyyy ") + h12 + F(":mm") + ampm,
        };
    }

    public static bool IsDateType(string t) => t != null && (t.StartsWith("date") || t.StartsWith("smalldatetime"));
    public static bool IsStringType(string t) => t != null && (t.Contains("char") || t.Contains("text") || t == "xml" || t == "sysname");
    public static bool IsIntType(string t) => t is "int" or "bigint" or "smallint" or "tinyint" or "bit";
    public static bool IsNumericType(string t) => t != null && (IsIntType(t) || t.StartsWith("decimal") || t.StartsWith("numeric") || t is "float" or "real" or "money" or "smallmoney");
    static int Rank(string t) => t switch { "tinyint" => 1, "smallint" => 2, "int" or "bit" => 3, "bigint" => 4, "smallmoney" => 6, "money" => 7, "real" => 8, "float" => 9, _ => 5 };
    public static string Wider(string a, string b)
    {
        if ((a.StartsWith("decimal") || a.StartsWith("numeric")) && (b.StartsWith("decimal") || b.StartsWith("numeric")))
            return "decimal(38," + Math.Max(TdsType.Of(a).Scale, TdsType.Of(b).Scale) + ")";
        return Rank(a) >= Rank(b) ? a : b;
    }

    public static string GuessType(object v) => v switch
    {
        null => "int", long l => l is >= int.MinValue and <= int.MaxValue ? "int" : "bigint", int => "int", double => "float", decimal => "decimal(38,10)",
        DateTime => "datetime", byte[] => "varbinary(max)", bool => "bit", _ => "nvarchar(4000)"
    };

    public static string Infer(IEnumerable<object> values, string allNull)
    {
        string t = null;
        foreach (var v in values)
        {
            if (v == null) continue;
            var g = v switch { long l => l is >= int.MinValue and <= int.MaxValue ? "int" : "bigint", double => "float", byte[] => "varbinary(max)", _ => "nvarchar" };
            if (t == null || t == "int" && g != "int") t = g;
            if (t == "nvarchar") break;
        }
        return t ?? allNull;
    }

    public static object Add(object a, object b)
    {
        if (a == null || b == null) return null;
        if (a is string sa && b is string sb) return sa + sb;
        // A string that is not a number joined by + to a number is concatenated here, while SQL
        // Server tries to convert the string to the number's type and raises conversion error 245.
        if (a is string s1 && !double.TryParse(s1, NumberStyles.Float, Inv, out _)) return s1 + ToStr(b);
        if (b is string s2 && !double.TryParse(s2, NumberStyles.Float, Inv, out _)) return ToStr(a) + s2;
        if (a is long la && b is long lb) return la + lb;
        if ((a is long || a is string) && (b is long || b is string) && long.TryParse(ToStr(a), out var x) && long.TryParse(ToStr(b), out var y)) return x + y;
        return ToDouble(a) + ToDouble(b);
    }
}

static class Functions
{
    static object N(object v) => v is DBNull ? null : v;

    public static void Register(Engine e)
    {
        var c = e.Conn;
        c.CreateCollation("TSQL", (a, b) => string.Compare(a.TrimEnd(' '), b.TrimEnd(' '), StringComparison.OrdinalIgnoreCase));
        c.CreateFunction("t_dt", (object v) => N(v) == null ? null : Values.Canon(Values.ToDateTime(v)), true); // a string that is no date: 241
        c.CreateFunction("t_num", (object v, long scale) =>
        {
            v = N(v); if (v == null) return null;
            if (v is string str)
            {
                if (str.Trim() == "" && scale < 0) return 0L;
                if (scale == -2 && bool.TryParse(str.Trim(), out var bit)) return bit ? 1L : 0L;
                if (!double.TryParse(str.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out var parsed))
                    throw scale is -1 or -2 ? new SqlError(245, $"Conversion failed when converting the varchar value '{str}' to data type int.") : new SqlError(8114, $"Error converting data type varchar to {(scale == -3 ? "float" : "numeric")}.");
                v = parsed == Math.Floor(parsed) && Math.Abs(parsed) < 9e15 ? (object)(long)parsed : parsed;
            }
            if (scale == -2) return Values.ToDouble(v) != 0 ? 1L : 0L;
            if (v is long) return v;
            if (v is byte[]) return v;
            double d = Values.ToDouble(v);
            if (scale == -3) return d; // float: '' is 0, text a number
            if (scale == -1) return (object)(long)Math.Truncate(d);
            return (double)Math.Round((decimal)d, (int)Math.Min(scale, 15), MidpointRounding.AwayFromZero);
        }, true);
        c.CreateFunction("t_getdate", () => Values.Canon(DateTime.Now), false);
        c.CreateFunction("t_getutcdate", () => Values.Canon(DateTime.UtcNow), false);
        c.CreateFunction("t_add", (object a, object b) => Values.ToSqlite(Values.Add(N(a), N(b))), true);
        c.CreateFunction("t_div", (object a, object b) =>
        {
            a = N(a); b = N(b); if (a == null || b == null) return null;
            if (Values.ToDouble(b) == 0) throw new SqlError(8134, "Divide by zero error encountered.");
            if (a is long x && b is long y) return (object)(x / y);
            return Values.ToDouble(a) / Values.ToDouble(b);
        }, true);
        c.CreateFunction("t_convert", (object[] a) => Convert((string)a[0], N(a[1]), N(a[2]), (string)a[3], Values.ToLong(N(a[4])) == 1), true);
        c.CreateFunction("t_datediff", (string p, object a, object b) => N(a) == null || N(b) == null ? null : (object)DateDiff(p, Values.ToDateTime(a is string ? Values.ParseDate((string)a, null) ?? a : a), Values.ToDateTime(b is string ? Values.ParseDate((string)b, null) ?? b : b)), true);
        c.CreateFunction("t_dateadd", (string p, object n, object d) => N(n) == null || N(d) == null ? null : Values.Canon(DateAdd(p, Values.ToDouble(n), Values.ToDateTime(d))), true);
        c.CreateFunction("t_datepart", (string p, object d) => N(d) == null ? null : (object)DatePart(p, Values.ToDateTime(d)), true);
        c.CreateFunction("t_datename", (string p, object d) => N(d) == null ? null : (object)(Canonical(p) switch { "month" => Values.ToDateTime(d).ToString("MMMM", CultureInfo.InvariantCulture), "weekday" => Values.ToDateTime(d).DayOfWeek.ToString(), var q => DatePart(q, Values.ToDateTime(d)).ToString() }), true);
        c.CreateFunction("t_len", (object s) => N(s) == null ? null : (object)(long)Values.ToStr(s).TrimEnd(' ').Length, true);
        // A negative length is clamped to 0 and gives an empty string here, while SQL Server's
        // RIGHT raises an invalid length parameter error for it.
        c.CreateFunction("t_right", (object s, object n) => { if (N(s) == null || N(n) == null) return null; var x = Values.ToStr(s); int k = (int)Math.Max(0, Values.ToLong(n)); return x.Length <= k ? x : x[^k..]; }, true);
        c.CreateFunction("t_charindex", (object[] a) =>
        {
            if (N(a[0]) == null || N(a[1]) == null) return null;
            string f = Values.ToStr(a[0]), s = Values.ToStr(a[1]); int start = a.Length > 2 && N(a[2]) != null ? Math.Max(1, (int)Values.ToLong(a[2])) : 1;
            if (start > s.Length) return (object)0L;
            return (object)(long)(s.IndexOf(f, start - 1, StringComparison.OrdinalIgnoreCase) + 1);
        }, true);
        c.CreateFunction("t_replace", (object s, object f, object r) => N(s) == null || N(f) == null || N(r) == null ? null : Values.ToStr(s).Replace(Values.ToStr(f), Values.ToStr(r), StringComparison.OrdinalIgnoreCase), true);
        // These are fixed values, and SERVERPROPERTY on SQL Server reports the running instance's
        // own edition, version, level and collation.
        c.CreateFunction("t_property", (string p) => (p ?? "").ToLowerInvariant() switch
        {
            "engineedition" => (object)3L, "productversion" => "16.0.1000.6", "productlevel" => "RTM", "edition" => "Developer Edition (64-bit)",
            "servername" or "machinename" => Environment.MachineName, "collation" => "SQL_Latin1_General_CP1_CI_AS", "status" => "ONLINE", "updateability" => "READ_WRITE", _ => null
        }, true);
        // A negative count gives an empty string here, while SQL Server's REPLICATE returns NULL
        // for it.
        c.CreateFunction("t_replicate", (object s, object n) => N(s) == null || N(n) == null ? null : string.Concat(Enumerable.Repeat(Values.ToStr(s), (int)Math.Max(0, Values.ToLong(n)))), true);
        // A negative count gives an empty string here, while SQL Server's SPACE returns NULL for
        // it.
        c.CreateFunction("t_space", (object n) => N(n) == null ? null : new string(' ', (int)Math.Max(0, Values.ToLong(n))), true);
        c.CreateFunction("t_str", (object[] a) =>
        {
            if (N(a[0]) == null) return null;
            int len = a.Length > 1 ? (int)Values.ToLong(a[1]) : 10, dec = a.Length > 2 ? (int)Math.Min(16, Values.ToLong(a[2])) : 0;
            var s = Math.Round(Values.ToDecimal(a[0]), dec, MidpointRounding.AwayFromZero).ToString("F" + dec, CultureInfo.InvariantCulture);
            return s.Length > len ? new string('*', len) : s.PadLeft(len);
        }, true);
        c.CreateFunction("t_round", (object[] a) =>
        {
            if (N(a[0]) == null) return null;
            int n = (int)Values.ToLong(a[1]); bool trunc = a.Length > 2 && Values.ToLong(N(a[2])) != 0;
            if (a[0] is long l) { if (n >= 0) return (object)l; var p = (long)Math.Pow(10, -n); return trunc ? l / p * p : (long)Math.Round((decimal)l / p, MidpointRounding.AwayFromZero) * p; }
            var d = Values.ToDecimal(a[0]);
            var f = (decimal)Math.Pow(10, n);
            var r = trunc ? Math.Truncate(d * f) / f : Math.Round(d * f, MidpointRounding.AwayFromZero) / f;
            return (double)r;
        }, true);
        c.CreateFunction("t_ceiling", (object v) => N(v) == null ? null : v is long ? v : Math.Ceiling(Values.ToDouble(v)), true);
        c.CreateFunction("t_floor", (object v) => N(v) == null ? null : v is long ? v : Math.Floor(Values.ToDouble(v)), true);
        c.CreateFunction("t_power", (object a, object b) => N(a) == null || N(b) == null ? null : (object)Math.Pow(Values.ToDouble(a), Values.ToDouble(b)), true);
        c.CreateFunction("t_isnumeric", (object v) => N(v) is long or double ? 1L : N(v) is string s && double.TryParse(s.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, out _) ? 1L : 0L, true);
        c.CreateFunction("t_isdate", (object v) => N(v) is string s && Values.ParseDate(s, null) != null && s.Trim().Length > 0 ? 1L : 0L, true);
        c.CreateFunction("t_format", (object[] a) =>
        {
            if (N(a[0]) == null) return null; var f = Values.ToStr(a[1]);
            if (a[0] is string s && Values.ParseDate(s, null) is DateTime d && s.Length >= 8) return d.ToString(f, CultureInfo.InvariantCulture);
            return Values.ToDecimal(a[0]).ToString(f, CultureInfo.InvariantCulture);
        }, true);
        c.CreateFunction("t_newid", () => Guid.NewGuid().ToString().ToUpperInvariant(), false);
        // Input of any length is bracketed here, while SQL Server's QUOTENAME returns NULL for
        // input longer than 128 characters.
        c.CreateFunction("t_quotename", (object s) => N(s) == null ? null : "[" + Values.ToStr(s).Replace("]", "]]") + "]", true);
        c.CreateFunction("t_splitjson", (object s, object sep) => N(s) == null ? "[]" : System.Text.Json.JsonSerializer.Serialize(Values.ToStr(s).Split(Values.ToStr(sep))), true);
        // Ids are a hash of database and name, so a name gets the same id again after being
        // dropped and recreated, while SQL Server allocates a new object_id to each new object.
        c.CreateFunction("t_objid", (string db, string name) => (long)(Hash(db + "." + name) & 0x3FFFFFFF) + 1000, true);
        c.CreateFunction("t_trigtable", (string def) => Engine.TriggerTable(def), true);
        c.CreateFunction("t_typepart", (string type, long part) => TypePart(type, (int)part), true);
        c.CreateFunction("t_udf", (object[] a) => e.CallFunction((string)a[0], a.Skip(1).Select(N).ToArray()), false);
        c.CreateFunction("t_object_id", (object[] a) => ObjectId(e, Values.ToStr(N(a[0]))), false);
        c.CreateFunction("t_ident_current", (object t) => { var (db, nm) = Split(e, Values.ToStr(N(t))); return e.Scalar($"SELECT seq FROM {Q(db)}.sqlite_sequence WHERE name={Lit(nm)} COLLATE NOCASE", null); }, false);
        c.CreateFunction("t_db_id", (object[] a) => e.Databases().ToList().IndexOf(a.Length > 0 ? Values.ToStr(N(a[0]))?.ToLowerInvariant() : e.Current.Db.ToLowerInvariant()) is int i and >= 0 ? (object)(long)(i + 1) : null, false);
        c.CreateFunction("t_db_name", (object id) => e.Databases().ElementAtOrDefault((int)Values.ToLong(N(id)) - 1), false);
    }

    static uint Hash(string s) { uint h = 2166136261; foreach (var ch in s.ToLowerInvariant()) h = (h ^ ch) * 16777619; return h; }

    static (string db, string name) Split(Engine e, string full)
    {
        var parts = full.Replace("[", "").Replace("]", "").Split('.');
        string db = parts.Length >= 3 && parts[0] != "" ? parts[0] : e.Current.Db;
        string schema = parts.Length >= 2 ? parts[^2] : "";
        return (db.ToLowerInvariant(), schema == "" || schema.Equals("dbo", StringComparison.OrdinalIgnoreCase) ? parts[^1] : schema + "." + parts[^1]);
    }

    static object ObjectId(Engine e, string full)
    {
        if (full == null) return null;
        var (db, name) = Split(e, full);
        if (name.StartsWith("#"))
        {
            var tmp = e.Current.TempName(name);
            return e.TableExists("temp", tmp) ? (long)(Hash("temp." + tmp) & 0x3FFFFFFF) + 1000 : null;
        }
        if (!e.DatabaseExists(db)) return null;
        db = e.Attach(db);
        if (e.TableExists(db, name) || e.Module(db, name).type != null) return (long)(Hash(db + "." + name) & 0x3FFFFFFF) + 1000;
        return null;
    }

    static object TypePart(string type, int part)
    {
        var t = (type ?? "").ToLowerInvariant().Replace(" max", "(max)"); int p = t.IndexOf('(');
        string b = p < 0 ? t : t[..p];
        if (part == 0) return b == "integer" ? "int" : b;
        var args = p < 0 ? Array.Empty<string>() : t[(p + 1)..].TrimEnd(')').Split(',');
        if (part == 1) return Values.IsStringType(b) ? (args.Length > 0 ? (args[0].Trim() == "max" ? -1L : long.Parse(args[0])) : 1L) : null;
        if (part == 2) return b is "decimal" or "numeric" ? (args.Length > 0 ? long.Parse(args[0]) : 18L) : b == "int" || b == "integer" ? 10L : b == "bigint" ? 19L : null;
        return b is "decimal" or "numeric" ? (args.Length > 1 ? long.Parse(args[1]) : 0L) : b.Contains("int") ? 0L : null;
    }

    static string Canonical(string p) => p.ToLowerInvariant() switch
    {
        "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month", "dy" or "y" or "dayofyear" => "dayofyear",
        "dd" or "d" or "day" => "day", "wk" or "ww" or "week" => "week", "dw" or "w" or "weekday" => "weekday", "hh" or "hour" => "hour", "mi" or "n" or "minute" => "minute",
        "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond", var x => x
    };

    static long DateDiff(string part, DateTime a, DateTime b)
    {
        switch (Canonical(part))
        {
            case "year": return b.Year - a.Year;
            case "quarter": return (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3;
            case "month": return (b.Year - a.Year) * 12 + b.Month - a.Month;
            case "day": case "dayofyear": case "weekday": return (long)(b.Date - a.Date).TotalDays;
            case "week": return (long)((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7);
            case "hour": return (long)(Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)).TotalHours;
            case "minute": return (long)(Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)).TotalMinutes;
            case "second": return (long)(Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)).TotalSeconds;
            // Any datepart not matched above counts milliseconds here, while SQL Server rejects an
            // unknown datepart with an error.
            default: return (long)(b - a).TotalMilliseconds;
        }
    }
    static DateTime Trunc(DateTime d, long ticks) => new(d.Ticks / ticks * ticks);

    /// <summary>
    /// An unknown datepart adds days here, while SQL Server's DATEADD rejects it with an error.
    /// </summary>
    static DateTime DateAdd(string part, double n, DateTime d)
    {
        int k = (int)n;
        return Canonical(part) switch
        {
            "year" => d.AddYears(k), "quarter" => d.AddMonths(3 * k), "month" => d.AddMonths(k), "week" => d.AddDays(7 * k),
            "hour" => d.AddHours(k), "minute" => d.AddMinutes(k), "second" => d.AddSeconds(k), "millisecond" => d.AddMilliseconds(k), _ => d.AddDays(k)
        };
    }

    /// <summary>
    /// Week and weekday always take Sunday as the first day, as in SQL Server's default for
    /// us_english. In SQL Server they follow SET DATEFIRST, which this code does not read. Any
    /// unknown part gives milliseconds here, while SQL Server raises an error.
    /// </summary>
    static long DatePart(string part, DateTime d) => Canonical(part) switch
    {
        "year" => d.Year, "quarter" => (d.Month - 1) / 3 + 1, "month" => d.Month, "dayofyear" => d.DayOfYear, "day" => d.Day,
        "week" => (d.DayOfYear + (int)new DateTime(d.Year, 1, 1).DayOfWeek - 1) / 7 + 1, "weekday" => (int)d.DayOfWeek + 1,
        "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, _ => d.Millisecond
    };

    /// <summary>CAST/CONVERT to a SQL Server type, with the date styles.</summary>
    static object Convert(string type, object v, object style, string srcType, bool tryConv)
    {
        if (v == null) return null;
        try
        {
            int? st = style == null ? null : (int)Values.ToLong(style);
            var t = TdsType.Of(type);
            bool srcDate = Values.IsDateType(srcType);
            switch (t.Kind)
            {
                case 'S':
                    {
                        string s;
                        if (srcDate && v is string ds && Values.ParseDate(ds, null) is DateTime d1) s = Values.FormatDate(d1, st ?? 0);
                        else if (v is double dbl)
                        {
                            var src = TdsType.Of(string.IsNullOrEmpty(srcType) ? "float" : srcType);
                            s = src.Kind == 'D' && !string.IsNullOrEmpty(srcType) ? ((decimal)dbl).ToString("F" + src.Scale, CultureInfo.InvariantCulture)
                              : src.Kind == 'M' ? (st == 1 ? dbl.ToString("N2", CultureInfo.InvariantCulture) : dbl.ToString("F2", CultureInfo.InvariantCulture))
                              : Values.ToStr(dbl);
                        }
                        else if (v is long l && TdsType.Of(srcType ?? "int").Kind == 'D') s = ((decimal)l).ToString("F" + TdsType.Of(srcType).Scale, CultureInfo.InvariantCulture);
                        else s = Values.ToStr(v);
                        var m = Regex.Match(type, @"\((\d+)\)");
                        int len = m.Success ? int.Parse(m.Groups[1].Value) : type.Contains("max") ? int.MaxValue : 30;
                        if (s.Length > len) s = s[..len];
                        if ((type.StartsWith("char") || type.StartsWith("nchar")) && m.Success) s = s.PadRight(len);
                        return s;
                    }
                case 'T': case 'd':
                    {
                        DateTime d = v is string s ? Values.ParseDate(s, st) ?? throw new SqlError(241, "Conversion failed when converting date and/or time from character string.") : Values.ToDateTime(v);
                        if (t.Kind == 'd') d = d.Date;
                        if (t.Size == 4) d = new DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(d.Second >= 30 ? 1 : 0);
                        return Values.Canon(d);
                    }
                // No range check is made for the target's size, so CONVERT(tinyint, 300) gives 300
                // here, where SQL Server raises an arithmetic overflow error.
                case 'I': return Values.ToLong(v is string s2 && s2.Contains('.') && !srcDate ? throw new SqlError(245, $"Conversion failed when converting the varchar value '{s2}' to data type int.") : v);
                case 'B': return Values.ToLong(v is string s3 ? (s3.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) ? 1L : s3.Trim().Equals("false", StringComparison.OrdinalIgnoreCase) ? 0L : (object)s3) : v) != 0 ? 1L : 0L;
                // Only the scale is applied, so a value with more digits than the declared
                // precision passes here. SQL Server raises an arithmetic overflow error for it, as
                // in CAST(12345 AS decimal(3,0)).
                case 'D': case 'M': { var d = Values.ToDecimal(v); d = Math.Round(d, t.Kind == 'M' ? 4 : Math.Min(t.Scale, 28), MidpointRounding.AwayFromZero); return t.Scale == 0 && t.Kind == 'D' ? (object)(long)d : (double)d; }
                case 'F': return Values.ToDouble(v);
                case 'X': return v is byte[] ? v : Encoding.Latin1.GetBytes(Values.ToStr(v));
                default: return Values.ToStr(v);
            }
        }
        catch (SqlError) when (tryConv) { return null; }
    }
}

/// <summary>The system catalogs the programs read (sysobjects, syscolumns, INFORMATION_SCHEMA, sys.*), as SQL over SQLite's own catalog.</summary>
static class Catalog
{
    public static string View(Engine e, Session s, SchemaObjectName o, string db)
    {
        string schema = o.SchemaIdentifier?.Value is { Length: > 0 } sv ? sv.ToLowerInvariant() : null, name = o.BaseIdentifier.Value.ToLowerInvariant();
        if (schema != null && schema != "dbo" && schema != "sys" && schema != "information_schema") return null;
        if (schema == null || schema == "dbo") { if (!name.StartsWith("sys")) return null; if (e.TableExists(db, name)) return null; }
        string D = Q(db), L = Lit(db), Parent = $"CASE type WHEN 'TR' THEN t_objid({L}, t_trigtable(definition)) ELSE 0 END";
        // The creation date of tables is NULL here, while SQL Server's create_date and modify_date
        // always hold a date.
        string tables = $"SELECT name, 'U' AS xtype, 'USER_TABLE' AS type_desc, NULL AS created FROM {D}.sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite%' AND name NOT IN ('__modules', '__ident')";
        if (db == "tempdb") tables += $" UNION ALL SELECT substr(name, 1, instr(name, '~') - 1) || '____' || substr(name, instr(name, '~') + 1), 'U', 'USER_TABLE', NULL FROM temp.sqlite_master WHERE type='table' AND name LIKE '#%'";
        string objects = $"SELECT name COLLATE NOCASE AS name, t_objid({L}, name) AS id, t_objid({L}, name) AS object_id, xtype COLLATE NOCASE AS xtype, xtype COLLATE NOCASE AS type, type_desc, 1 AS uid, 1 AS schema_id, parent AS parent_obj, parent AS parent_object_id, created AS crdate, created AS create_date, created AS modify_date, 0 AS is_ms_shipped, 0 AS category, 0 AS status FROM (SELECT *, 0 AS parent FROM ({tables}) UNION ALL SELECT name, type, CASE type WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'V' THEN 'VIEW' WHEN 'FN' THEN 'SQL_SCALAR_FUNCTION' WHEN 'IF' THEN 'SQL_INLINE_TABLE_VALUED_FUNCTION' WHEN 'TR' THEN 'SQL_TRIGGER' ELSE 'SQL_TABLE_VALUED_FUNCTION' END, created, {Parent} FROM {D}.__modules)";
        string columns = $"SELECT p.name COLLATE NOCASE AS name, t_objid({L}, m.name) AS id, t_objid({L}, m.name) AS object_id, p.cid + 1 AS colid, p.cid + 1 AS column_id, 1 - p.`notnull` AS isnullable, 1 - p.`notnull` AS is_nullable, t_typepart(p.type, 0) AS type_name, ifnull(t_typepart(p.type, 1), 8) AS length, ifnull(t_typepart(p.type, 1), 8) AS max_length, ifnull(t_typepart(p.type, 2), 0) AS prec, ifnull(t_typepart(p.type, 2), 0) AS precision, ifnull(t_typepart(p.type, 3), 0) AS scale, p.pk AS is_identity, m.name COLLATE NOCASE AS table_name FROM {D}.sqlite_master m JOIN pragma_table_info(m.name, {L}) p WHERE m.type = 'table' AND m.name NOT IN ('__modules', '__ident')";
        string fks = $"{D}.sqlite_master m JOIN pragma_foreign_key_list(m.name, {L}) f WHERE m.type = 'table' AND m.name NOT IN ('__modules', '__ident') AND";
        string dbs = string.Join(" UNION ALL ", e.Databases().Select((d, i) => $"SELECT {Lit(d)} COLLATE NOCASE AS name, {i + 1} AS dbid, {i + 1} AS database_id, {Lit(Path.Combine(e.DataDir, d + ".sqlite"))} AS filename, {Lit(Path.Combine(e.DataDir, d + ".sqlite"))} AS physical_name, NULL AS crdate, NULL AS create_date, 0 AS state, 'ONLINE' AS state_desc, 0 AS status, 0 AS mode"));
        switch ((schema == "information_schema" ? "is." : "") + name)
        {
            case "sysobjects": case "objects": case "all_objects": return objects;
            case "tables": return "SELECT * FROM (" + objects + ") WHERE xtype = 'U'";
            case "views": return "SELECT * FROM (" + objects + ") WHERE xtype = 'V'";
            case "procedures": return "SELECT * FROM (" + objects + ") WHERE xtype = 'P'";
            case "triggers":
                return $"SELECT name COLLATE NOCASE AS name, t_objid({L}, name) AS object_id, 1 AS parent_class, {Parent} AS parent_id, 'TR' AS type, 'SQL_TRIGGER' AS type_desc, created AS create_date, created AS modify_date, 0 AS is_ms_shipped, definition LIKE '-- disabled%' AS is_disabled, 0 AS is_not_for_replication, 0 AS is_instead_of_trigger FROM {D}.__modules WHERE type = 'TR'";
            case "syscolumns": case "columns": case "all_columns": return columns;
            case "sysdatabases": case "databases": return dbs;
            // Only dbo and sys are listed here, while SQL Server's sys.schemas also lists guest,
            // INFORMATION_SCHEMA, the fixed database role schemas and any user schemas.
            case "schemas": return "SELECT 'dbo' AS name, 1 AS schema_id UNION ALL SELECT 'sys', 4";
            case "sysfiles": case "database_files": return $"SELECT {L} AS name, {Lit(Path.Combine(e.DataDir, db + ".sqlite"))} AS filename, {Lit(Path.Combine(e.DataDir, db + ".sqlite"))} AS physical_name, 1 AS fileid, 1 AS file_id";
            case "foreign_keys": return $"SELECT 'FK_' || m.name || '_' || f.`table` || '_' || f.id COLLATE NOCASE AS name, t_objid({L}, m.name || '#fk' || f.id) AS object_id, t_objid({L}, m.name) AS parent_object_id, t_objid({L}, f.`table`) AS referenced_object_id, 'F' AS type, 0 AS is_disabled FROM {fks} f.seq = 0";
            case "foreign_key_columns":
                return $"SELECT t_objid({L}, m.name || '#fk' || f.id) AS constraint_object_id, f.seq + 1 AS constraint_column_id, t_objid({L}, m.name) AS parent_object_id, (SELECT cid + 1 FROM pragma_table_info(m.name, {L}) WHERE name = f.`from` COLLATE NOCASE) AS parent_column_id, t_objid({L}, f.`table`) AS referenced_object_id, (SELECT cid + 1 FROM pragma_table_info(f.`table`, {L}) WHERE name = f.`to` COLLATE NOCASE) AS referenced_column_id FROM {fks} 1";
            // This always gives no rows, while SQL Server lists the properties added with
            // sp_addextendedproperty.
            case "extended_properties": return "SELECT 0 AS major_id, 0 AS minor_id, 0 AS class, '' AS name, '' AS value WHERE 0";
            case "indexes": case "sysindexes":
                // Every index gets index_id 2 and is_primary_key 0 here, and indexes with no SQL
                // text are left out. SQL Server gives index_id 0 for a heap and 1 for a clustered
                // index, and flags the primary key.
                return $"SELECT t_objid({L}, tbl_name) AS object_id, t_objid({L}, tbl_name) AS id, substr(name, instr(name, '.') + 1) COLLATE NOCASE AS name, 2 AS index_id, 2 AS indid, 2 AS type, 0 AS is_primary_key, sql LIKE 'CREATE UNIQUE%' AS is_unique, 0 AS is_disabled FROM {D}.sqlite_master WHERE type = 'index' AND sql IS NOT NULL";
            case "sysprocesses": case "dm_exec_sessions":
                // Every session is shown with login sa and status runnable here, while SQL Server
                // reports each session's own login and state.
                return string.Join(" UNION ALL ", e.Sessions.Select(x => $"SELECT {x.Spid} AS spid, {x.Spid} AS session_id, {Lit(x.Host ?? "")} AS hostname, {Lit(x.Host ?? "")} AS host_name, {Lit(x.AppName ?? "")} AS program_name, {e.Databases().ToList().IndexOf(x.Db.ToLowerInvariant()) + 1} AS dbid, 'sa' AS loginame, 'sa' AS login_name, 'runnable' AS status")) is var sp && sp != "" ? sp : "SELECT 0 AS spid WHERE 0";
            case "is.tables":
                return $"SELECT {L} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE NOCASE AS TABLE_NAME, CASE xtype WHEN 'V' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM ({objects}) WHERE xtype IN ('U', 'V')";
            case "is.columns":
                return $"SELECT {L} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, CASE p.`notnull` WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, t_typepart(p.type, 0) AS DATA_TYPE, t_typepart(p.type, 1) AS CHARACTER_MAXIMUM_LENGTH, t_typepart(p.type, 2) AS NUMERIC_PRECISION, t_typepart(p.type, 3) AS NUMERIC_SCALE FROM {D}.sqlite_master m JOIN pragma_table_info(m.name, {L}) p WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' AND m.name NOT IN ('__modules', '__ident')";
            case "is.routines":
                return $"SELECT {L} AS ROUTINE_CATALOG, 'dbo' AS ROUTINE_SCHEMA, name COLLATE NOCASE AS ROUTINE_NAME, CASE type WHEN 'P' THEN 'PROCEDURE' ELSE 'FUNCTION' END AS ROUTINE_TYPE FROM {D}.__modules WHERE type <> 'V'";
        }
        return null;
    }
}
