/*
 * Adds nothing to CT_ExternalData; it exists as a separate chartex type.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class CT_ExternalDataEx : CT_ExternalData
    {
    } 
}
