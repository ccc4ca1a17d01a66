/*
 * Formats a DateTime with the given format and culture, then converts its numerals for that
 * culture.
 */
using System;
using System.Globalization;

namespace Infragistics.ReportPlus.DataLayer
{
    public static class TypeHelperTime
    {
        public static string ToString(DateTime value, string format, CultureInfo culture)
        {
            return value.ToString(format, culture).ConvertNumerals(culture);
        }
    }
}
