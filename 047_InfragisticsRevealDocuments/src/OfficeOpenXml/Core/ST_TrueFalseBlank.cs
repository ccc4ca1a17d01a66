/*
 * Reads and writes a Boolean whose blank form means true. Parsing goes through ParseBool, which
 * returns a plain bool rather than this struct, and writing goes through the ToString overloads.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents a Boolean value with a default of "true".
    /// </summary>
    internal struct ST_TrueFalseBlank
    {
        public static readonly ST_TrueFalseBlank False = new ST_TrueFalseBlank(false);
        public static readonly ST_TrueFalseBlank True = new ST_TrueFalseBlank(true);

        private readonly bool _value;

        public ST_TrueFalseBlank(bool value)
        {
            _value = value;
        }

        public static bool ParseBool(string value)
        {
            // Null or empty text counts as true, matching the blank value that ToString writes for
            // true.
            if (string.IsNullOrEmpty(value))
                return true;
            
            switch (value)
            {
                case "t":
                case "true":
                case "True":
                    return true;
                case "f":
                case "false":
                case "False":
                    return false;
                default:
                    // Only the exact spellings above are accepted; any other value throws a
                    // format exception.
                    throw Utilities.CreateFormatException<ST_TrueFalseBlank>(value);
            }
        }

        public override string ToString()
        {
            // True is written as an empty string and false as "False", so ParseBool reads either
            // one back to the same value.
            return _value ? string.Empty : "False";
        }

        public static string ToString(ST_TrueFalseBlank value)
        {
            return value.ToString();
        }

        public static string ToString(bool value)
        {
            // Maps the bool onto one of the two shared instances and formats that, so true gives
            // an empty string.
            return (value ? True : False).ToString();
        }
    }
}
