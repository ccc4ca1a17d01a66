// Stand-in for the ERP database server (Microsoft SQL Server): the T-SQL functions, LIKE and the case-insensitive collation, registered in SQLite.
using System;
using System.Collections.Concurrent;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    static class Functions
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture, En = CultureInfo.GetCultureInfo("en-US");

        // SQL_Latin1_General_CP1_CI_AS compares without case and without trailing spaces.
        public static int Compare(string a, string b) => string.Compare(a.TrimEnd(' '), b.TrimEnd(' '), StringComparison.OrdinalIgnoreCase);

        public static void Register(SqliteConnection c)
        {
            c.CreateCollation("TSQL", Compare);
            c.CreateFunction("like", (string p, string v) => Like(p, v, null));
            c.CreateFunction("like", (string p, string v, string e) => Like(p, v, e));
            c.CreateFunction("upper", (string s) => s?.ToUpperInvariant(), true);
            c.CreateFunction("lower", (string s) => s?.ToLowerInvariant(), true);
            c.CreateFunction("tsql_dt", (object v) => N(v) == null ? null : Dates.Store(v, false), true);
            c.CreateFunction("tsql_date", (object v) => N(v) == null ? null : Dates.Store(v, true), true);
            c.CreateFunction("tsql_todt", (object v, long style) => N(v) == null ? null : Dates.Store(v is string s ? ParseStyled(s, style) : v, false), true);
            c.CreateFunction("tsql_getdate", () => Dates.Text(DateTime.Now));
            c.CreateFunction("tsql_dateadd", (string part, object n, object d) => N(n) == null || N(d) == null ? null : Dates.Text(DateAdd(part, Convert.ToDouble(n, Inv), D(d))), true);
            c.CreateFunction("tsql_datediff", (string part, object a, object b) => N(a) == null || N(b) == null ? null : (object)DateDiff(part, D(a), D(b)), true);
            c.CreateFunction("tsql_datepart", (string part, object d) => N(d) == null ? null : (object)DatePart(part, D(d)), true);
            c.CreateFunction("tsql_datename", (string part, object d) => N(d) == null ? null : DateName(part, D(d)), true);
            c.CreateFunction("tsql_add", (object a, object b) => Add(N(a), N(b)), true);
            c.CreateFunction("tsql_len", (object s) => N(s) == null ? null : (object)(long)Str(s).TrimEnd(' ').Length, true);
            c.CreateFunction("tsql_charindex", (object f, object s, long start) => N(f) == null || N(s) == null ? null : (object)(long)(Str(s).IndexOf(Str(f), (int)Math.Clamp(start - 1, 0, Str(s).Length), StringComparison.OrdinalIgnoreCase) + 1), true);
            c.CreateFunction("tsql_replace", (object s, object a, object b) => N(s) == null || N(a) == null || N(b) == null ? null : Str(a).Length == 0 ? Str(s) : Regex.Replace(Str(s), Regex.Escape(Str(a)), Str(b).Replace("$", "$$"), RegexOptions.IgnoreCase), true);
            c.CreateFunction("tsql_left", (object s, long n) => N(s) == null ? null : Str(s).Substring(0, (int)Math.Clamp(n, 0, Str(s).Length)), true);
            c.CreateFunction("tsql_right", (object s, long n) => N(s) == null ? null : Str(s).Substring(Str(s).Length - (int)Math.Clamp(n, 0, Str(s).Length)), true);
            c.CreateFunction("tsql_replicate", (object s, long n) => N(s) == null || n < 0 ? null : string.Concat(Enumerable.Repeat(Str(s), (int)n)), true);
            c.CreateFunction("tsql_round", (object x, long n, long trunc) => Round(N(x), n, trunc != 0), true);
            c.CreateFunction("tsql_tostr", (object v, string src, long len, long style) => ToStr(N(v), src, (int)len, (int)style), true);
            c.CreateFunction("tsql_quotename", (object s) => N(s) == null ? null : "[" + Str(s).Replace("]", "]]") + "]", true);
            c.CreateFunction("tsql_objname", (object s) => N(s) == null ? null : Regex.Replace(Str(s), @"^.*\.|[\[\]]", "").Trim(), true);
            c.CreateAggregate("tsql_stdev", (n: 0L, s: 0.0, q: 0.0), ((long n, double s, double q) a, double? x) => x == null ? a : (a.n + 1, a.s + x.Value, a.q + x.Value * x.Value),
                ((long n, double s, double q) a) => a.n < 2 ? null : (double?)Math.Sqrt(Math.Max(0, (a.q - a.s * a.s / a.n) / (a.n - 1))), true);
        }

        static object N(object v) => v is DBNull ? null : v;
        static string Str(object v) => v switch { string s => s, double d => ((decimal)d).ToString(Inv), byte[] b => Encoding.Unicode.GetString(b), _ => Convert.ToString(v, Inv) };
        static DateTime D(object v)
        {
            if (v is string s) return Dates.TryParse(s, out var d) ? d : throw new SqliteException($"Conversion failed when converting date and/or time from character string '{s}'.", 241);
            return new DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v, Inv));
        }

        // + on values whose type the query does not show: texts are joined, numbers added, a date moves by days.
        static object Add(object a, object b)
        {
            if (a == null || b == null) return null;
            bool sa = a is string, sb = b is string;
            if (sa && sb) return (string)a + (string)b;
            if (sa && Dates.TryParse((string)a, out var da) && Regex.IsMatch((string)a, @"^\d{4}-\d\d-\d\d \d\d:")) return Dates.Text(da.AddDays(Convert.ToDouble(b, Inv)));
            if (sb && Dates.TryParse((string)b, out var db) && Regex.IsMatch((string)b, @"^\d{4}-\d\d-\d\d \d\d:")) return Dates.Text(db.AddDays(Convert.ToDouble(a, Inv)));
            double x = sa ? double.Parse((string)a, Inv) : Convert.ToDouble(a, Inv), y = sb ? double.Parse((string)b, Inv) : Convert.ToDouble(b, Inv);
            if (a is long && b is long || a is long && sb && !((string)b).Contains('.') || b is long && sa && !((string)a).Contains('.')) return (long)(x + y);
            return x + y;
        }

        static object Round(object x, long n, bool truncate)
        {
            if (x == null) return null;
            if (x is long l && n >= 0) return l;
            var d = Convert.ToDecimal(x, Inv);
            decimal f = 1;
            for (long i = 0; i < Math.Abs(n); i++) f *= 10;
            var r = n >= 0
                ? (truncate ? decimal.Truncate(d * f) / f : decimal.Round(d, (int)n, MidpointRounding.AwayFromZero))
                : (truncate ? decimal.Truncate(d / f) * f : decimal.Round(d / f, MidpointRounding.AwayFromZero) * f);
            return x is long ? (object)(long)r : (double)r;
        }

        static string Part(string p) => p.ToLowerInvariant() switch
        {
            "year" or "yy" or "yyyy" => "year", "quarter" or "qq" or "q" => "quarter", "month" or "mm" or "m" => "month",
            "dayofyear" or "dy" or "y" => "dayofyear", "day" or "dd" or "d" => "day", "week" or "wk" or "ww" => "week",
            "weekday" or "dw" or "w" => "weekday", "hour" or "hh" => "hour", "minute" or "mi" or "n" => "minute",
            "second" or "ss" or "s" => "second", "millisecond" or "ms" => "millisecond",
            _ => throw new SqliteException($"'{p}' is not a recognized datepart option.", 155),
        };

        static DateTime DateAdd(string part, double n, DateTime d)
        {
            int i = (int)Math.Truncate(n);
            return Part(part) switch
            {
                "year" => d.AddYears(i), "quarter" => d.AddMonths(3 * i), "month" => d.AddMonths(i),
                "dayofyear" or "day" or "weekday" => d.AddDays(i), "week" => d.AddDays(7 * i), "hour" => d.AddHours(i),
                "minute" => d.AddMinutes(i), "second" => d.AddSeconds(i), _ => d.AddMilliseconds(i),
            };
        }

        // DATEDIFF counts the boundaries of the part crossed between the two dates.
        static long DateDiff(string part, DateTime a, DateTime b) => Part(part) switch
        {
            "year" => b.Year - a.Year,
            "quarter" => (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3,
            "month" => (b.Year - a.Year) * 12 + b.Month - a.Month,
            "dayofyear" or "day" or "weekday" => (long)(b.Date - a.Date).TotalDays,
            "week" => (long)((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7),
            "hour" => (long)(Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)) / TimeSpan.TicksPerHour,
            "minute" => (long)(Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)) / TimeSpan.TicksPerMinute,
            "second" => (long)(Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)) / TimeSpan.TicksPerSecond,
            _ => (long)(b - a).TotalMilliseconds,
        };

        static long Trunc(DateTime d, long unit) => d.Ticks / unit * unit;

        static long DatePart(string part, DateTime d) => Part(part) switch
        {
            "year" => d.Year, "quarter" => (d.Month - 1) / 3 + 1, "month" => d.Month, "dayofyear" => d.DayOfYear, "day" => d.Day,
            "week" => (d.DayOfYear + (int)new DateTime(d.Year, 1, 1).DayOfWeek - 1) / 7 + 1, "weekday" => (int)d.DayOfWeek + 1,
            "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, _ => d.Millisecond,
        };

        static string DateName(string part, DateTime d) => Part(part) switch
        {
            "month" => d.ToString("MMMM", En), "weekday" => d.ToString("dddd", En), var p => DatePart(p, d).ToString(Inv),
        };

        // CONVERT(datetime, text, style) for the day-first styles; the others read as SQL Server's default (month first).
        static object ParseStyled(string s, long style)
        {
            string f = (style % 100) switch { 3 => "d/M/yyyy", 4 => "d.M.yyyy", 5 => "d-M-yyyy", _ => null };
            if (f != null && style < 100) f = f.Replace("yyyy", "yy");
            return f != null && DateTime.TryParseExact(s.Trim(), f, Inv, DateTimeStyles.None, out var d) ? d : s;
        }

        // CAST/CONVERT to a character type: src is the source's SQL type ("datetime", "decimal(p,s)", "float", …).
        static string ToStr(object v, string src, int len, int style)
        {
            if (v == null) return null;
            var t = TType.Parse(src);
            string s;
            if (t != null && t.IsDate && v is string ds && Dates.TryParse(ds, out var d)) s = DateStyle(d, style);
            else if (v is double x) s = t?.Name == "decimal" ? ((decimal)x).ToString("F" + t.Scale, Inv) : t?.Name == "money" ? ((decimal)x).ToString("F2", Inv) : ((decimal)x).ToString(Inv);
            else if (v is long l && t?.Name == "decimal") s = ((decimal)l).ToString("F" + t.Scale, Inv);
            else s = Str(v);
            return len > 0 && s.Length > len ? s.Substring(0, len) : s;
        }

        static string DateStyle(DateTime d, int style) => style switch
        {
            1 => d.ToString("MM/dd/yy", Inv), 101 => d.ToString("MM/dd/yyyy", Inv), 2 => d.ToString("yy.MM.dd", Inv), 102 => d.ToString("yyyy.MM.dd", Inv),
            3 => d.ToString("dd/MM/yy", Inv), 103 => d.ToString("dd/MM/yyyy", Inv), 4 => d.ToString("dd.MM.yy", Inv), 104 => d.ToString("dd.MM.yyyy", Inv),
            5 => d.ToString("dd-MM-yy", Inv), 105 => d.ToString("dd-MM-yyyy", Inv), 106 => d.ToString("dd MMM yyyy", En), 107 => d.ToString("MMM dd, yyyy", En),
            8 or 108 => d.ToString("HH:mm:ss", Inv), 10 => d.ToString("MM-dd-yy", Inv), 110 => d.ToString("MM-dd-yyyy", Inv), 11 => d.ToString("yy/MM/dd", Inv),
            111 => d.ToString("yyyy/MM/dd", Inv), 12 => d.ToString("yyMMdd", Inv), 112 => d.ToString("yyyyMMdd", Inv), 20 or 120 => d.ToString("yyyy-MM-dd HH:mm:ss", Inv),
            21 or 25 or 121 => d.ToString(Dates.Format, Inv), 23 => d.ToString("yyyy-MM-dd", Inv), 126 or 127 => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv),
            _ => d.ToString("MMM", En) + " " + d.Day.ToString(Inv).PadLeft(2) + " " + d.Year + " " + d.ToString("h:mmtt", En).PadLeft(7),
        };

        // LIKE with T-SQL patterns: %, _, [set], [^set] and an ESCAPE character; without case.
        static readonly ConcurrentDictionary<(string, string), Regex> Patterns = new();
        static bool? Like(string pattern, string value, string escape)
        {
            if (pattern == null || value == null) return null;
            var rx = Patterns.GetOrAdd((pattern, escape), k =>
            {
                var sb = new StringBuilder("^");
                string p = k.Item1; char? esc = string.IsNullOrEmpty(k.Item2) ? null : k.Item2[0];
                for (int i = 0; i < p.Length; i++)
                {
                    char ch = p[i];
                    if (esc == ch && i + 1 < p.Length) sb.Append(Regex.Escape(p[++i].ToString()));
                    else if (ch == '%') sb.Append(".*");
                    else if (ch == '_') sb.Append('.');
                    else if (ch == '[' && p.IndexOf(']', i + 1) is int end && end > i)
                    {
                        var set = p.Substring(i + 1, end - i - 1);
                        bool neg = set.StartsWith("^");
                        if (neg) set = set.Substring(1);
                        sb.Append('[').Append(neg ? "^" : "").Append(set.Replace("\\", "\\\\").Replace("[", "\\[")).Append(']');
                        i = end;
                    }
                    else sb.Append(Regex.Escape(ch.ToString()));
                }
                return new Regex(sb.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
            });
            return rx.IsMatch(value);
        }
    }
}
