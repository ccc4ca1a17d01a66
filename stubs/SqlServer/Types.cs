// Stand-in for the ERP database server (Microsoft SQL Server): the SQL types, how SQLite stores them and how they go back to the client.
using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    enum Wire { Int, Bit, Float, Money, DateTime, Date, Decimal, Ansi, Unicode, Binary }

    // A SQL Server type; Len is the length of strings and binaries (-1 for max), Prec/Scale of decimals.
    sealed record TType(string Name, int Len = 0, int Prec = 0, int Scale = 0)
    {
        public static readonly TType Int = new("int"), BigInt = new("bigint"), SmallInt = new("smallint"), TinyInt = new("tinyint"),
            Bit = new("bit"), Float = new("float"), Real = new("real"), Money = new("money"), DateTime = new("datetime"), Date = new("date");
        public static TType Decimal(int p, int s) => new("decimal", 0, Math.Min(p, 38), Math.Min(s, 28));
        public static TType VarChar(int n) => new("varchar", n);
        public static TType NVarChar(int n) => new("nvarchar", n);
        public static TType Char(int n) => new("char", n);
        public static TType NChar(int n) => new("nchar", n);
        public static TType VarBinary(int n) => new("varbinary", n);

        public bool IsString => Name is "varchar" or "nvarchar" or "char" or "nchar";
        public bool IsDate => Name is "datetime" or "date";
        public bool IsInteger => Name is "int" or "bigint" or "smallint" or "tinyint" or "bit";
        public bool IsNumeric => IsInteger || Name is "decimal" or "float" or "real" or "money";

        public Wire Wire => Name switch
        {
            "int" or "bigint" or "smallint" or "tinyint" => Wire.Int,
            "bit" => Wire.Bit,
            "float" or "real" => Wire.Float,
            "money" => Wire.Money,
            "datetime" => Wire.DateTime,
            "date" => Wire.Date,
            "decimal" => Wire.Decimal,
            "varchar" or "char" => Wire.Ansi,
            "varbinary" => Wire.Binary,
            _ => Wire.Unicode,
        };

        // SQL Server's data type precedence: the operand of higher rank decides the type of an expression.
        public int Rank => Name switch
        {
            "datetime" => 20, "date" => 19, "float" => 18, "real" => 17, "decimal" => 16, "money" => 15, "bigint" => 14, "int" => 13,
            "smallint" => 12, "tinyint" => 11, "bit" => 10, "nvarchar" => 8, "nchar" => 7, "varchar" => 6, "char" => 5, _ => 1,
        };

        public static TType Higher(TType a, TType b) => a == null ? b : b == null ? a : b.Rank > a.Rank ? b : a;

        // The column type of a CREATE TABLE in SQLite: the T-SQL name, with REAL_ before exact decimals so that SQLite keeps
        // them as REAL (its NUMERIC affinity would store 7.0 as the integer 7 and divide it as an integer).
        public string SqliteDecl => Name switch
        {
            "decimal" => $"REAL_DECIMAL({Prec},{Scale})",
            "money" => "REAL_MONEY",
            _ => Len != 0 ? $"{Name}({(Len < 0 ? "max" : Len.ToString())})" : Name,
        };

        // From a SQL Server type name with its arguments, or from a column type that SQLite reports.
        public static TType Parse(string decl)
        {
            if (string.IsNullOrEmpty(decl)) return null;
            var m = Regex.Match(decl.Trim(), @"^(?:REAL_)?\[?([A-Za-z0-9_ ]+?)\]?\s*(?:\(\s*(max|\d+)\s*(?:,\s*(\d+)\s*)?\))?$", RegexOptions.IgnoreCase);
            if (!m.Success) return null;
            string name = m.Groups[1].Value.Trim().ToLowerInvariant();
            int a = m.Groups[2].Success ? (m.Groups[2].Value.Equals("max", StringComparison.OrdinalIgnoreCase) ? -1 : int.Parse(m.Groups[2].Value)) : 0;
            int b = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 0;
            return name switch
            {
                "int" or "integer" => Int,
                "bigint" => BigInt,
                "smallint" => SmallInt,
                "tinyint" => TinyInt,
                "bit" => Bit,
                "float" or "double" => Float,
                "real" => Real,
                "money" or "smallmoney" => Money,
                "decimal" or "numeric" => Decimal(m.Groups[2].Success ? a : 18, b),
                "datetime" or "smalldatetime" or "datetime2" or "datetimeoffset" => DateTime,
                "date" => Date,
                "varchar" => VarChar(m.Groups[2].Success ? a : 1),
                "char" => Char(m.Groups[2].Success ? a : 1),
                "nvarchar" or "sysname" => NVarChar(name == "sysname" ? 128 : m.Groups[2].Success ? a : 1),
                "nchar" => NChar(m.Groups[2].Success ? a : 1),
                "text" => VarChar(-1),
                "ntext" or "xml" => NVarChar(-1),
                "time" => NVarChar(16),
                "uniqueidentifier" => NVarChar(36),
                "varbinary" or "binary" => VarBinary(m.Groups[2].Success ? a : 1),
                "image" or "timestamp" or "rowversion" => VarBinary(-1),
                _ => null,
            };
        }

        // The value SQLite stores for a value of this type: integers, REALs, canonical date texts, texts and blobs.
        public object ToStore(object v)
        {
            if (v == null || v is DBNull) return null;
            if (IsDate) return Dates.Store(v, Name == "date");
            if (IsString) return Convert.ToString(v is double d ? (object)(decimal)d : v, CultureInfo.InvariantCulture);
            if (Name == "varbinary") return v as byte[] ?? throw Conversion(v);
            if (Name == "bit") return v is string s0 ? (s0.Equals("true", StringComparison.OrdinalIgnoreCase) ? 1L : s0.Equals("false", StringComparison.OrdinalIgnoreCase) ? 0L : (ParseNumber(s0) != 0 ? 1L : 0L)) : Convert.ToDouble(v, CultureInfo.InvariantCulture) != 0 ? 1L : 0L;
            double n = v is string s ? ParseNumber(s) : v is DateTime dt ? (dt - new System.DateTime(1900, 1, 1)).TotalDays : Convert.ToDouble(v, CultureInfo.InvariantCulture);
            if (IsInteger) return (long)Math.Truncate(n);
            if (Name == "decimal") return Math.Round(n, Scale, MidpointRounding.AwayFromZero);
            return n;
        }

        static double ParseNumber(string s)
        {
            if (double.TryParse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out var n)) return n;
            throw new TdsException($"Conversion failed when converting the varchar value '{s}' to a numeric data type.", 245);
        }

        TdsException Conversion(object v) => new TdsException($"Conversion failed when converting the value '{v}' to data type {Name}.", 245);

        // The .NET value sent for a value that SQLite returned, or null when it does not fit this type.
        public bool TryFromStore(object v, out object result)
        {
            result = null;
            if (v == null || v is DBNull) return true;
            switch (Wire)
            {
                case Wire.Int:
                    if (v is long l) { result = l; return true; }
                    if (v is double d0 && !double.IsNaN(d0) && Math.Abs(d0) < 9.2e18) { result = (long)Math.Truncate(d0); return true; }
                    if (v is string s0 && long.TryParse(s0.Trim(), out var l0)) { result = l0; return true; }
                    return false;
                case Wire.Bit:
                    if (v is long l1) { result = l1 != 0; return true; }
                    if (v is double d1) { result = d1 != 0; return true; }
                    if (v is string s1 && (s1 == "0" || s1 == "1")) { result = s1 == "1"; return true; }
                    return false;
                case Wire.Float:
                    if (v is long or double) { result = Convert.ToDouble(v); return true; }
                    if (v is string s2 && double.TryParse(s2, NumberStyles.Float, CultureInfo.InvariantCulture, out var d2)) { result = d2; return true; }
                    return false;
                case Wire.Money: case Wire.Decimal:
                    try
                    {
                        if (v is long l3) { result = (decimal)l3; return true; }
                        if (v is double d3) { result = (decimal)d3; return true; }
                        if (v is string s3 && decimal.TryParse(s3, NumberStyles.Float, CultureInfo.InvariantCulture, out var m3)) { result = m3; return true; }
                    }
                    catch (OverflowException) { }
                    return false;
                case Wire.DateTime: case Wire.Date:
                    if (v is string s4 && Dates.TryParse(s4, out var dt)) { result = dt; return true; }
                    return false;
                case Wire.Ansi: case Wire.Unicode:
                    {
                        var s = v switch { string x => x, double d5 => ((decimal)d5).ToString(CultureInfo.InvariantCulture), byte[] => null, _ => Convert.ToString(v, CultureInfo.InvariantCulture) };
                        if (s == null) return false;
                        if ((Name == "char" || Name == "nchar") && Len > 0 && s.Length < Len) s = s.PadRight(Len);
                        result = s; return true;
                    }
                case Wire.Binary:
                    if (v is byte[] b) { result = b; return true; }
                    return false;
            }
            return false;
        }
    }

    // Dates are kept as texts 'yyyy-MM-dd HH:mm:ss.fff', which sort and compare as the dates do.
    static class Dates
    {
        public const string Format = "yyyy-MM-dd HH:mm:ss.fff";
        static readonly string[] Formats = { Format, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.fff", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF" };

        // SQL Server keeps datetime in 1/300 seconds: values are rounded so, and so compare equal after a round trip.
        public static string Text(DateTime d)
        {
            long t300 = (long)Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond);
            return new DateTime(d.Date.Ticks + (long)Math.Round(t300 * (double)TimeSpan.TicksPerSecond / 300)).ToString(Format, CultureInfo.InvariantCulture);
        }

        // Texts as SQL Server reads them with its us_english settings (month first), and ISO forms.
        public static bool TryParse(string s, out DateTime d)
        {
            s = s.Trim();
            return DateTime.TryParseExact(s, Formats, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)
                || DateTime.TryParse(s, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces | DateTimeStyles.NoCurrentDateDefault, out d);
        }

        public static string Store(object v, bool dateOnly)
        {
            DateTime d = v switch
            {
                DateTime x => x,
                DateTimeOffset o => o.DateTime,
                string s => TryParse(s, out var p) ? p : throw new TdsException($"Conversion failed when converting date and/or time from character string '{s}'.", 241),
                long or int or double or decimal => new DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v)),
                _ => throw new TdsException($"Conversion failed when converting '{v}' to datetime.", 241),
            };
            return Text(dateOnly ? d.Date : d);
        }
    }
}
