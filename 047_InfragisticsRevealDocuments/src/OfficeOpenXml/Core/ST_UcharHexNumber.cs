/*
 * Wraps a byte written as exactly two uppercase hex digits, with implicit conversions to and from
 * byte.
 */
using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal struct ST_UcharHexNumber
    {
        internal static readonly ST_UcharHexNumber Empty;

        private readonly byte _value;

        public ST_UcharHexNumber(byte value)
        {
            _value = value;
        }

        public static ST_UcharHexNumber Parse(string value)
        {
            // Text is read as hex digits without a 0x prefix; a value above FF does not fit a byte
            // and throws an overflow exception.
            return byte.Parse(value, NumberStyles.HexNumber, CultureInfo.InvariantCulture);
        }

        public override string ToString()
        {
            // Pads to two digits, so 10 is written as "0A".
            return _value.ToString("X2", CultureInfo.InvariantCulture);
        }

        public static implicit operator ST_UcharHexNumber(byte value)
        {
            return new ST_UcharHexNumber(value);
        }

        public static implicit operator byte(ST_UcharHexNumber value)
        {
            return value._value;
        }
    }
}
