/*
 * Formats DateTime and TimeSpan values as text. A caller's preferred pattern is used only when it
 * appears in one of two whitelists; otherwise a fixed default is used. Date and date-time values
 * are checked against DateTimeFormats, and time values against TimeFormats.
 */
using System;
using System.Linq;


namespace Infragistics.ReportPlus.DataLayer.Providers.Excel
{
    public static class DateTimeFormatter
    {
        public const string DefaultDateTimeFormat = "dd-MMM-yyyy HH:mm:ss";
        public const string DefaultDateFormat = "dd-MMM-yyyy";
        public const string DefaultTimeFormat = "HH:mm";

        /// <summary>
        /// Whitelist for ToDateString and ToDateTimeString. The match is ordinal and
        /// case-sensitive, so "mm/dd/yyyy" is not accepted and falls back to the default.
        /// </summary>
        public static string[] DateTimeFormats =
        {
            "MM/dd/yyyy",
            "M/d/yyyy",
            "MM/dd/yy",
            "M/d/yy",
            "dd/MM/yyyy",
            "d/M/yyyy",
            "yyyyMMdd",
            "yyyy-MM-dd",
            "yyyy-M-d",
            "dd-MMM-yyyy hh:mm:ss tt",
            "d-MMM-yyyy h:m:s tt",
            "MM/dd/yy HH:mm", "M/d/yy H:m",
            "MM/dd/yyyy HH:mm", "M/d/yyyy H:m",
            "dd/MM/yyyy HH:mm", "d/M/yyyy H:m",
            "yyyy-MM-dd HH:mm:ss z",
            "yyyy-M-d H:m:s z",
            "yyyy-MM-dd HH:mm:ss",
            "yyyy-M-d H:m:s",
            "MM/dd/yyyy hh:mm:ss tt",
            "M/d/yyyy h:m:s tt",
            "yyyy-MM-dd HH:mm:ss.fff",
            "yyyy-M-d H:m:s.fff",
            "yyyy-MM-dd HH:mm:ss.fff zzz",
            "yyyy-M-d H:m:s.fff zzz",
        };

        /// <summary>
        /// Whitelist consulted only by ToTimeString.
        /// </summary>
        public static string[] TimeFormats =
        {
            "HH:mm",
            "H:m",
            "hh:mm tt",
            "h:mm tt",
            "h:m tt",
            "hh:mm:ss.fff",
            "h:m:s.fff",
        };

        /// <summary>
        /// No culture is passed, so the month names from the MMM default follow the current thread
        /// culture.
        /// </summary>
        public static string ToDateString(DateTime dateTime, string preferredFormat = null)
        {
            return preferredFormat != null
                ? dateTime.ToString(DateTimeFormats.Any(f => f.Equals(preferredFormat)) ? preferredFormat : DefaultDateFormat)
                : dateTime.ToString(DefaultDateFormat);
        }

        public static string ToDateTimeString(DateTime dateTime, string preferredFormat = null)
        {
            return preferredFormat != null
                ? dateTime.ToString(DateTimeFormats.Any(f => f.Equals(preferredFormat)) ? preferredFormat : DefaultDateTimeFormat)
                : dateTime.ToString(DefaultDateTimeFormat);
        }

        public static string ToTimeString(TimeSpan time, string preferredFormat = null)
        {
            // The span's ticks become a DateTime counted from year 1, so only the clock part is
            // printed: a 25-hour span formatted with HH:mm gives 01:00. Negative spans cannot
            // become a DateTime and throw.
            DateTime dateTime = new DateTime(time.Ticks);

            return preferredFormat != null
                ? dateTime.ToString(TimeFormats.Any(f => f.Equals(preferredFormat)) ? preferredFormat : DefaultTimeFormat)
                : dateTime.ToString(DefaultTimeFormat);
        }
    }
}
