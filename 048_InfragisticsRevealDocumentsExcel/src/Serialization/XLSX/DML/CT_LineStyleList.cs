using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// An extension to FormatScheme. has a series of lines..
    /// </summary>
    internal class CT_LineStyleList
    {
        public CT_LineStyleList()
        {
            // Ln starts as an empty list, never null, so callers can add to it right away.
            this.Ln = new List<CT_LineProperties_DML>();
        }
        public List<CT_LineProperties_DML> Ln { get; set; }
    }
}
