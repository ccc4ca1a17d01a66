// Stands in for the CP core's CPDateTime (no part holds it): a UTC time read from and written as an
// RFC 3339 string; written from GenericCloudFile.
using System;
using System.Globalization;

namespace Infragistics
{
    public class CPDateTime
    {
        private readonly DateTime _utc;

        private CPDateTime(DateTime utc)
        {
            _utc = utc;
        }

        public static string GetRFC3339FormatString()
        {
            return "yyyy-MM-dd'T'HH:mm:ss.FFFFFFFK";
        }

        // Null when the string doesn't fit the format.
        public static CPDateTime CreateFromUTCTimeString(string value, string format)
        {
            DateTime utc;
            if (value == null || !DateTime.TryParseExact(value, format, CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal | DateTimeStyles.AdjustToUniversal, out utc))
                return null;
            return new CPDateTime(utc);
        }

        public string RFC3339String
        {
            get { return _utc.ToString(GetRFC3339FormatString(), CultureInfo.InvariantCulture); }
        }
    }
}
