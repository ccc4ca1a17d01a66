/*
 * Wraps a ushort written as four uppercase hex digits; unlike the byte and uint hex wrappers it
 * has no implicit conversions, so callers go through Parse or ParseUShort and ToUnsignedShort.
 */
using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal struct ST_UnsignedShortHex
    {
        internal static readonly ST_UnsignedShortHex Empty;

        private readonly ushort _value;

        public ST_UnsignedShortHex(ushort value)
        {
            _value = value;
        }

        public static ushort ParseUShort(string value)
        {
            // Values above FFFF throw an overflow exception.
            return ushort.Parse(value, NumberStyles.HexNumber, CultureInfo.InvariantCulture);
        }

        public static ST_UnsignedShortHex Parse(string value)
        {
            return new ST_UnsignedShortHex(ParseUShort(value));
        }

        public override string ToString()
        {
            // Pads to four digits, so 10 is written as "000A".
            return _value.ToString("X4", CultureInfo.InvariantCulture);
        }

        public ushort ToUnsignedShort()
        {
            return _value;
        }
    }
}
