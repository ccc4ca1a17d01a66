/*
 * Helpers that count a calendar's eras and read a culture's locale identifier.
 */
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    using System.Globalization;


    internal static class CalendarUtilities
    {
        public static int GetNumberOfEras(this Calendar calendar)
        {
            return calendar.Eras.Length;
        }

        public static int GetLocaleId(CultureInfo culture)
        {
            // A null culture yields 0 instead of throwing.
            return culture == null? 0 : culture.LCID;
        }
    }
}
