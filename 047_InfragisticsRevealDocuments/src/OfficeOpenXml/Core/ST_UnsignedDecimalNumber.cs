/*
 * Wraps a ulong written as a plain invariant-culture decimal, with implicit conversions both ways
 * and a parse that does not throw.
 */
using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal struct ST_UnsignedDecimalNumber
    {
        internal static readonly ST_UnsignedDecimalNumber Empty;

        private readonly ulong _value;

        public ST_UnsignedDecimalNumber(ulong value)
        {
            _value = value;
        }

        public static ST_UnsignedDecimalNumber? TryParse(string value)
        {
            ulong value2;
            // NumberStyles.Integer allows surrounding whitespace and a sign, but text such as "-1"
            // or "1.5", a value beyond ulong.MaxValue, or null makes TryParse fail, and the method
            // then returns null instead of throwing.
            if (ulong.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out value2))
                return (ST_UnsignedDecimalNumber)value2;
            return null;
        }

        public override string ToString()
        {
            return _value.ToString(CultureInfo.InvariantCulture);
        }

        public static implicit operator ulong(ST_UnsignedDecimalNumber value)
        {
            return value._value;
        }

        public static implicit operator ST_UnsignedDecimalNumber(ulong value)
        {
            return new ST_UnsignedDecimalNumber(value);
        }
    }
}
