/*
 * Translates Excel number-format codes into .NET custom format strings, and uses the result to
 * parse text into DateTime or TimeSpan with the invariant culture. Both TryParse methods run the
 * conversion first, so they take the raw Excel format.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;

namespace Infragistics.ReportPlus.DataLayer.Providers.Excel
{
    internal static class ExcelDateTimeHelper
    {
        #region Patterns used for date/time formats

        /// <summary>
        /// Matches one or two m's that follow an h or s, or that are followed by an s; in Excel
        /// these mean minutes rather than months. The matches are turned into n placeholders before
        /// month letters are uppercased.
        /// </summary>
        private const string MINUTES_PATTERN = "(([hs]{1,2}.*?)((?<!m)m{1,2}(?!m)))|(((?<!m)m{1,2}(?!m))(\\s*\\W*s{1,2}))";

        #endregion

        public static bool TryParseDate(string value, string excelFormatString, out DateTime dateTime)
        {
            // With AssumeUniversal and AdjustToUniversal, text without a zone is read as UTC and
            // the result has Kind Utc.
            return DateTime.TryParseExact(value, ConvertToPlatformFormat(excelFormatString), CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal | DateTimeStyles.AssumeUniversal, out dateTime);
        }

        public static bool TryParseTime(string value, string excelFormatString, out TimeSpan dateTime)
        {
            // TimeSpan custom formats use h for hours and need literal colons escaped, so "H:mm"
            // becomes "h\:mm" before parsing.
            return TimeSpan.TryParseExact(value, ConvertToPlatformFormat(excelFormatString).Replace('H', 'h').Replace(":", "\\:"), CultureInfo.InvariantCulture, out dateTime);
        }

        public static string ConvertToPlatformFormat(string excelFormatString)
        {
            // Example: "h:mm" becomes "h:nn", then "H:nn", and finally "H:mm". In "mm/dd/yyyy" no
            // hour or second is next to the m's, so they are left alone and become "MM/dd/yyyy".
            string format = Regex.Replace(excelFormatString, MINUTES_PATTERN, m => m.ToString().Replace('m', 'n'));
            format = format.Split(';').First(); // positive value format in a xlFormat = Positive;Negative;Zero;Text

            // bracketed elapsed-time parts such as "[h]" keep their letters; other bracketed
            // prefixes such as locale identifiers are ignored
            format = Regex.Replace(format, "\\[([hns]+)\\]", "$1");
            format = format.Split(']').Last();

            // convert excel formatting characters to our formatting characters
            format = format.Contains("AM/PM")
                ? format.Replace("hh", "h").Replace("AM/PM", PlatformDateTime.AMPM)
                : format.Replace('h', 'H');

            format = format.Replace("\\", ""); // remove escape backslashes
            format = format.Replace('m', 'M');
            format = format.Replace('n', 'm');

            return format;
        }
    }

    public static class PlatformDateTime
    {
        /// <summary>
        /// .NET custom format tokens substituted for Excel's AM/PM marker and related parts.
        /// </summary>
        public static string AMPM => "tt";
        public static string AP => "t";
        public static string PartOfSecond => "f";
        public static string DateTimeOffset => "z";
    }
}
