/*
 * Holds the border, fill, cell style and cell format lists for a workbook, together with the
 * document manager passed in, so they travel as one value.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;

namespace Infragistics.Reveal.Documents.Excel.Serialization
{
	/// <summary>
	/// Copies of this struct share the same list objects, so items added through one copy appear in
	/// all; a default instance has null lists.
	/// </summary>
	internal struct WorkbookSerializationDataExcel2007
	{
		public readonly List<BorderInfo> Borders;
		public readonly List<StyleInfo> CellStyles;
		public readonly List<FormatInfo> CellStyleXfs;
		public readonly List<FormatInfo> CellXfs;
		public readonly ObjectModelExcelDocumentManager DocumentManager;
		public readonly List<FillInfo> Fills;

		public WorkbookSerializationDataExcel2007(ObjectModelExcelDocumentManager documentManager)
		{
			this.Borders = new List<BorderInfo>();
			this.CellStyles = new List<StyleInfo>();
			this.CellStyleXfs = new List<FormatInfo>();
			this.CellXfs = new List<FormatInfo>();
			this.DocumentManager = documentManager;
			this.Fills = new List<FillInfo>();
		}
	}	
}
