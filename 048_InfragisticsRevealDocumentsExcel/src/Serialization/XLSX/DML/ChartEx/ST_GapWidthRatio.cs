/*
 * Parses a gap-width attribute into an ST_GapWidthRatio through the shared helper. Both auto and
 * unreadable text leave Value null, so the value writes back as auto.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class ST_GapWidthRatio : DoubleOrAutoBase
    {    
        internal static ST_GapWidthRatio Parse(string attributeValue)
        {
            Nullable<double> value = null;

            DoubleOrAutoBase.ParseHelper(attributeValue, out value);

            return new ST_GapWidthRatio()
            {
                Value = value
            };
        }        
    }
}
