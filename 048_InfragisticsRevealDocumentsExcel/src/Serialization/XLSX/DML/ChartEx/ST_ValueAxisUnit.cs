/*
 * Parses an axis unit attribute into an ST_ValueAxisUnit with the same auto-or-number rules as the
 * other DoubleOrAutoBase types.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{//ECMA\part4DMLChartDrawing\20.1.2.2.50 ST_AxisUnit

    internal class ST_ValueAxisUnit : DoubleOrAutoBase
    {
        internal static ST_ValueAxisUnit Parse(string attributeValue)
        {
            Nullable<double> value = null;

            // NumberStyles.Float accepts exponents, so "2.5e1" becomes 25, while "AUTO" leaves
            // Value null.
            DoubleOrAutoBase.ParseHelper(attributeValue, out value);

            return new ST_ValueAxisUnit()
            {
                Value = value
            };
        }        
    }

}
