// Stand-in for the ERP database server (Microsoft SQL Server): TDS 7.4 packets, the tokens it sends and the values it reads.
using System;
using System.Collections.Generic;
using System.IO;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn
{
    // One client message: its packet type, the status of its first packet and its payload.
    sealed class TdsMessage
    {
        public byte Type, Status;
        public byte[] Data;
    }

    static class TdsPackets
    {
        public static TdsMessage Read(Stream s)
        {
            var msg = new TdsMessage();
            var data = new MemoryStream();
            var header = new byte[8];
            bool first = true;
            while (true)
            {
                if (!Fill(s, header)) return null;
                int len = header[2] << 8 | header[3];
                var body = new byte[len - 8];
                if (!Fill(s, body)) return null;
                if (first) { msg.Type = header[0]; msg.Status = header[1]; first = false; }
                data.Write(body);
                if ((header[1] & 0x01) != 0) break;
            }
            msg.Data = data.ToArray();
            return msg;
        }

        static bool Fill(Stream s, byte[] b)
        {
            int n = 0;
            while (n < b.Length)
            {
                int r = s.Read(b, n, b.Length - n);
                if (r <= 0) return false;
                n += r;
            }
            return true;
        }

        public static void Write(Stream s, byte type, byte[] data, int packetSize)
        {
            int chunk = packetSize - 8, off = 0;
            byte id = 1;
            do
            {
                int n = Math.Min(chunk, data.Length - off);
                bool last = off + n >= data.Length;
                var p = new byte[n + 8];
                p[0] = type; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
                Buffer.BlockCopy(data, off, p, 8, n);
                s.Write(p, 0, p.Length);
                off += n;
            } while (off < data.Length);
            s.Flush();
        }
    }

    // Reads the little-endian fields of a client message.
    sealed class TdsReader
    {
        readonly byte[] b;
        public int Pos;
        public TdsReader(byte[] data, int pos = 0) { b = data; Pos = pos; }
        public bool More => Pos < b.Length;
        public byte Byte() => b[Pos++];
        public ushort UShort() { var v = BitConverter.ToUInt16(b, Pos); Pos += 2; return v; }
        public int Int() { var v = BitConverter.ToInt32(b, Pos); Pos += 4; return v; }
        public long Long() { var v = BitConverter.ToInt64(b, Pos); Pos += 8; return v; }
        public byte[] Bytes(int n) { var v = new byte[n]; Buffer.BlockCopy(b, Pos, v, 0, n); Pos += n; return v; }
        public string Unicode(int chars) { var v = Encoding.Unicode.GetString(b, Pos, chars * 2); Pos += chars * 2; return v; }
        public string BVarChar() => Unicode(Byte());

        public void SkipAllHeaders() { int len = BitConverter.ToInt32(b, Pos); Pos += len; }

        // A parameter value of an RPC request, as its SQL type and a .NET value.
        public (TType type, object value) TypedValue()
        {
            byte t = Byte();
            switch (t)
            {
                case 0x26: { int max = Byte(); int n = Byte(); var ty = max switch { 1 => TType.TinyInt, 2 => TType.SmallInt, 8 => TType.BigInt, _ => TType.Int }; return (ty, n == 0 ? null : n switch { 1 => (object)(long)Byte(), 2 => (long)(short)UShort(), 4 => (long)Int(), _ => Long() }); }
                case 0x30: return (TType.TinyInt, (long)Byte());
                case 0x34: return (TType.SmallInt, (long)(short)UShort());
                case 0x38: return (TType.Int, (long)Int());
                case 0x7F: return (TType.BigInt, Long());
                case 0x32: return (TType.Bit, (long)Byte());
                case 0x68: { Byte(); int n = Byte(); return (TType.Bit, n == 0 ? null : (object)(long)Byte()); }
                case 0x3E: return (TType.Float, BitConverter.Int64BitsToDouble(Long()));
                case 0x3B: return (TType.Real, (double)BitConverter.Int32BitsToSingle(Int()));
                case 0x6D: { Byte(); int n = Byte(); return (n == 4 ? TType.Real : TType.Float, n == 0 ? null : n == 4 ? (double)BitConverter.Int32BitsToSingle(Int()) : (object)BitConverter.Int64BitsToDouble(Long())); }
                case 0x3C: return (TType.Money, Money(8));
                case 0x7A: return (TType.Money, Money(4));
                case 0x6E: { Byte(); int n = Byte(); return (TType.Money, n == 0 ? null : Money(n)); }
                case 0x3D: return (TType.DateTime, DateTimeValue(8));
                case 0x3A: return (TType.DateTime, DateTimeValue(4));
                case 0x6F: { Byte(); int n = Byte(); return (TType.DateTime, n == 0 ? null : DateTimeValue(n)); }
                case 0x28: { int n = Byte(); return (TType.Date, n == 0 ? null : (object)new DateTime(1, 1, 1).AddDays(Byte() | Byte() << 8 | Byte() << 16)); }
                case 0x2A: { int scale = Byte(); int n = Byte(); if (n == 0) return (TType.DateTime, null); var time = Time(n - 3, scale); var day = Byte() | Byte() << 8 | Byte() << 16; return (TType.DateTime, new DateTime(1, 1, 1).AddDays(day).Add(time)); }
                case 0x29: { int scale = Byte(); int n = Byte(); return (TType.NVarChar(16), n == 0 ? null : Time(n, scale).ToString()); }
                case 0x2B: { int scale = Byte(); int n = Byte(); if (n == 0) return (TType.DateTime, null); var time = Time(n - 5, scale); var day = Byte() | Byte() << 8 | Byte() << 16; UShort(); return (TType.DateTime, new DateTime(1, 1, 1).AddDays(day).Add(time)); }
                case 0x6A: case 0x6C:
                    {
                        Byte(); int prec = Byte(), scale = Byte(); int n = Byte();
                        if (n == 0) return (TType.Decimal(prec, scale), null);
                        bool pos = Byte() == 1;
                        var mag = new BigInteger(Bytes(n - 1), isUnsigned: true);
                        var d = (decimal)mag / (decimal)BigInteger.Pow(10, scale);
                        return (TType.Decimal(prec, scale), pos ? d : -d);
                    }
                case 0x24: { Byte(); int n = Byte(); return (TType.NVarChar(36), n == 0 ? null : new Guid(Bytes(16)).ToString().ToUpperInvariant()); }
                case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                    {
                        int max = UShort(); var coll = Bytes(5);
                        bool uni = t == 0xE7 || t == 0xEF;
                        var bytes = max == 0xFFFF ? Plp() : VarBytes();
                        var ty = uni ? (t == 0xEF ? TType.NChar(max / 2) : TType.NVarChar(max == 0xFFFF ? -1 : max / 2)) : (t == 0xAF ? TType.Char(max) : TType.VarChar(max == 0xFFFF ? -1 : max));
                        return (ty, bytes == null ? null : uni ? Encoding.Unicode.GetString(bytes) : Tds.Ansi.GetString(bytes));
                    }
                case 0xA5: case 0xAD:
                    {
                        int max = UShort();
                        return (TType.VarBinary(max == 0xFFFF ? -1 : max), max == 0xFFFF ? Plp() : VarBytes());
                    }
                case 0x23: case 0x63: case 0x22:
                    {
                        Int(); if (t != 0x22) Bytes(5);
                        int n = Int();
                        var bytes = n < 0 ? null : Bytes(n);
                        var ty = t == 0x22 ? TType.VarBinary(-1) : TType.NVarChar(-1);
                        return (ty, bytes == null ? null : t == 0x22 ? bytes : t == 0x63 ? Encoding.Unicode.GetString(bytes) : (object)Tds.Ansi.GetString(bytes));
                    }
                default: throw new TdsException($"The SQL Server stand-in can't read a parameter of TDS type 0x{t:X2}.");
            }
        }

        byte[] VarBytes() { int n = UShort(); return n == 0xFFFF ? null : Bytes(n); }

        byte[] Plp()
        {
            long total = Long();
            if (total == -1) return null;
            var ms = new MemoryStream();
            for (int n = Int(); n > 0; n = Int()) ms.Write(Bytes(n));
            return ms.ToArray();
        }

        object Money(int n)
        {
            long v = n == 4 ? Int() : ((long)Int() << 32) | (uint)Int();
            return v / 10000m;
        }

        object DateTimeValue(int n)
        {
            if (n == 4) { int days = UShort(), mins = UShort(); return new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); }
            int d = Int(); uint ticks = (uint)Int();
            return new DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(ticks * 10 / 3.0));
        }

        TimeSpan Time(int n, int scale)
        {
            long v = 0;
            for (int i = 0; i < n; i++) v |= (long)Byte() << (8 * i);
            for (int i = scale; i < 7; i++) v *= 10;
            return new TimeSpan(v);
        }
    }

    class TdsException : Exception
    {
        public int Number;
        public TdsException(string message, int number = 50000) : base(message) { Number = number; }
    }

    // Writes the tokens of one server response.
    sealed class Tds
    {
        public static readonly Encoding Ansi;
        static Tds()
        {
            Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
            Ansi = Encoding.GetEncoding(1252);
        }

        // SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, case-insensitive, sort id 52 (code page 1252).
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        public readonly MemoryStream Out = new MemoryStream();

        public void Byte(int v) => Out.WriteByte((byte)v);
        public void UShort(int v) { Byte(v); Byte(v >> 8); }
        public void Int(int v) => Out.Write(BitConverter.GetBytes(v));
        public void Long(long v) => Out.Write(BitConverter.GetBytes(v));
        public void Bytes(byte[] b) => Out.Write(b);
        public void BVarChar(string s) { s ??= ""; Byte(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { s ??= ""; UShort(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

        public byte[] Take() { var b = Out.ToArray(); Out.SetLength(0); return b; }

        public void EnvChange(int type, string newValue, string oldValue)
        {
            var nb = Encoding.Unicode.GetBytes(newValue); var ob = Encoding.Unicode.GetBytes(oldValue);
            Byte(0xE3); UShort(3 + nb.Length + ob.Length); Byte(type);
            BVarChar(newValue); BVarChar(oldValue);
        }

        public void EnvChangeBytes(int type, byte[] newValue, byte[] oldValue)
        {
            Byte(0xE3); UShort(3 + newValue.Length + oldValue.Length); Byte(type);
            Byte(newValue.Length); Bytes(newValue); Byte(oldValue.Length); Bytes(oldValue);
        }

        public void LoginAck()
        {
            const string prog = "Microsoft SQL Server";
            Byte(0xAD); UShort(1 + 4 + 1 + prog.Length * 2 + 4);
            Byte(1); Byte(0x74); Byte(0); Byte(0); Byte(4);
            BVarChar(prog);
            Byte(15); Byte(0); Byte(0x07); Byte(0xD0);
        }

        public void Message(bool error, int number, string text, string server, int line)
        {
            var tb = Encoding.Unicode.GetBytes(text);
            Byte(error ? 0xAA : 0xAB);
            UShort(4 + 1 + 1 + 2 + tb.Length + 1 + server.Length * 2 + 1 + 4);
            Int(number); Byte(1); Byte(error ? 16 : 0);
            UsVarChar(text); BVarChar(server); BVarChar(""); Int(line);
        }

        public const int DoneMore = 0x1, DoneError = 0x2, DoneInXact = 0x4, DoneCount = 0x10, DoneAttn = 0x20;
        public void Done(int token, int status, int curCmd, long count)
        {
            Byte(token); UShort(status); UShort(curCmd); Long(count);
        }

        public void ReturnStatus(int v) { Byte(0x79); Int(v); }

        // Column metadata: the TYPE_INFO of each column type the stand-in sends.
        public void TypeInfo(TType t)
        {
            switch (t.Wire)
            {
                case Wire.Int: Byte(0x26); Byte(t.Name switch { "tinyint" => 1, "smallint" => 2, "bigint" => 8, _ => 4 }); break;
                case Wire.Bit: Byte(0x68); Byte(1); break;
                case Wire.Float: Byte(0x6D); Byte(t.Name == "real" ? 4 : 8); break;
                case Wire.Money: Byte(0x6E); Byte(8); break;
                case Wire.DateTime: Byte(0x6F); Byte(8); break;
                case Wire.Date: Byte(0x28); break;
                case Wire.Decimal: Byte(0x6A); Byte(17); Byte(38); Byte(t.Scale); break;
                case Wire.Ansi: Byte(t.Name == "char" ? 0xAF : 0xA7); UShort(t.Len < 0 ? 0xFFFF : t.Len); Bytes(Collation); break;
                case Wire.Unicode: Byte(t.Name == "nchar" ? 0xEF : 0xE7); UShort(t.Len < 0 ? 0xFFFF : t.Len * 2); Bytes(Collation); break;
                case Wire.Binary: Byte(0xA5); UShort(t.Len < 0 ? 0xFFFF : t.Len); break;
            }
        }

        // One value of a row, already converted to the column's .NET type (or null).
        public void Value(TType t, object v)
        {
            switch (t.Wire)
            {
                case Wire.Int:
                    {
                        int n = t.Name switch { "tinyint" => 1, "smallint" => 2, "bigint" => 8, _ => 4 };
                        if (v == null) { Byte(0); break; }
                        long l = (long)v; Byte(n);
                        for (int i = 0; i < n; i++) Byte((int)(l >> (8 * i)));
                        break;
                    }
                case Wire.Bit: if (v == null) Byte(0); else { Byte(1); Byte((bool)v ? 1 : 0); } break;
                case Wire.Float:
                    if (v == null) Byte(0);
                    else if (t.Name == "real") { Byte(4); Int(BitConverter.SingleToInt32Bits((float)(double)v)); }
                    else { Byte(8); Long(BitConverter.DoubleToInt64Bits((double)v)); }
                    break;
                case Wire.Money:
                    if (v == null) Byte(0);
                    else { long m = (long)decimal.Round((decimal)v * 10000m); Byte(8); Int((int)(m >> 32)); Int((int)m); }
                    break;
                case Wire.DateTime:
                    {
                        if (v == null) { Byte(0); break; }
                        var d = (DateTime)v; var day = d.Date;
                        Byte(8); Int((int)(day - new DateTime(1900, 1, 1)).TotalDays);
                        Int((int)Math.Round((d - day).Ticks * 300.0 / TimeSpan.TicksPerSecond));
                        break;
                    }
                case Wire.Date:
                    {
                        if (v == null) { Byte(0); break; }
                        int days = (int)(((DateTime)v).Date - DateTime.MinValue).TotalDays;
                        Byte(3); Byte(days); Byte(days >> 8); Byte(days >> 16);
                        break;
                    }
                case Wire.Decimal:
                    {
                        if (v == null) { Byte(0); break; }
                        var d = decimal.Round((decimal)v, t.Scale, MidpointRounding.AwayFromZero);
                        var mag = BigInteger.Abs(new BigInteger(d * 1m) * BigInteger.Pow(10, t.Scale) + Fraction(d, t.Scale));
                        Byte(17); Byte(d < 0 ? 0 : 1);
                        var bytes = mag.ToByteArray(isUnsigned: true);
                        Bytes(bytes); for (int i = bytes.Length; i < 16; i++) Byte(0);
                        break;
                    }
                case Wire.Ansi: case Wire.Unicode: case Wire.Binary:
                    {
                        byte[] b = v == null ? null : t.Wire == Wire.Binary ? (byte[])v : t.Wire == Wire.Ansi ? Ansi.GetBytes((string)v) : Encoding.Unicode.GetBytes((string)v);
                        if (t.Len < 0)
                        {
                            if (b == null) { Long(-1); break; }
                            Long(b.Length); if (b.Length > 0) { Int(b.Length); Bytes(b); } Int(0);
                        }
                        else if (b == null) UShort(0xFFFF);
                        else { UShort(b.Length); Bytes(b); }
                        break;
                    }
            }
        }

        // The digits of d below the decimal point, as an integer of the given scale.
        static BigInteger Fraction(decimal d, int scale)
        {
            var frac = Math.Abs(d - decimal.Truncate(d));
            for (int i = 0; i < scale; i++) frac *= 10;
            return new BigInteger(decimal.Round(frac)) * (d < 0 ? -1 : 1);
        }
    }
}
