/*
 * Wraps a bool that is written to XML as "t" or "f", with implicit conversions both ways so it can
 * be used wherever a bool is expected.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal struct ST_TrueFalse
    {
        internal static readonly ST_TrueFalse False = new ST_TrueFalse(false);
        internal static readonly ST_TrueFalse True = new ST_TrueFalse(true);

        private readonly bool _value;

        public ST_TrueFalse(bool value)
        {
            _value = value;
        }

        public static ST_TrueFalse Parse(string value)
        {
            switch (value)
            {
                case "t":
                    return true;
                case "f":
                    return false;
                default:
                    // Anything other than the exact strings "t" and "f" goes to bool.Parse, which
                    // accepts "true" or "false" in any case and throws a FormatException for other
                    // text.
                    return bool.Parse(value);
            }
        }

        public override string ToString()
        {
            // Writing always uses the short form, so a parsed "true" is written back as "t".
            return _value ? "t" : "f";
        }

        public static string ToString(ST_TrueFalse value)
        {
            return value.ToString();
        }

        public static implicit operator bool(ST_TrueFalse value)
        {
            return value._value;
        }

        public static implicit operator ST_TrueFalse(bool value)
        {
            return new ST_TrueFalse(value);
        }
    }
}
