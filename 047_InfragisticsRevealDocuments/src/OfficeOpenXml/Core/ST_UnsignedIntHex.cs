/*
 * Wraps a uint written as exactly eight uppercase hex digits, with implicit conversions to and
 * from uint.
 */
using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal struct ST_UnsignedIntHex
    {
        internal static readonly ST_UnsignedIntHex Empty;

        private readonly uint _value;

        public ST_UnsignedIntHex(uint value)
        {
            _value = value;
        }

        public static ST_UnsignedIntHex Parse(string value)
        {
            // Reads hex digits without a 0x prefix; nine significant digits such as "100000000"
            // overflow and throw.
            return uint.Parse(value, NumberStyles.HexNumber, CultureInfo.InvariantCulture);
        }

        public override string ToString()
        {
            // Always eight digits, so 255 is written as "000000FF".
            return _value.ToString("X8", CultureInfo.InvariantCulture);
        }

        public static implicit operator ST_UnsignedIntHex(uint value)
        {
            return new ST_UnsignedIntHex(value);
        }

        public static implicit operator uint(ST_UnsignedIntHex value)
        {
            return value._value;
        }
    }
}
