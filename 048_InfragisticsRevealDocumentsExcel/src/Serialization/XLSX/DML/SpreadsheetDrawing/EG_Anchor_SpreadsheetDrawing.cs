/*
 * Holds three anchor properties, two-cell, one-cell and absolute, as independent auto-properties
 * that all start null. Setting one does not clear or check the others.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.SpreadsheetDrawing
{
	internal class EG_Anchor_SpreadsheetDrawing
	{
        public EG_Anchor_SpreadsheetDrawing()
        {
        }

        public Infragistics.Reveal.Documents.OfficeOpenXml.Excel.CT_TwoCellAnchor TwoCellAnchor { get; set; }

        public Infragistics.Reveal.Documents.OfficeOpenXml.Excel.CT_OneCellAnchor OneCellAnchor { get; set; }

        public Infragistics.Reveal.Documents.OfficeOpenXml.Excel.CT_AbsoluteAnchor AbsoluteAnchor { get; set; }
	}
}
