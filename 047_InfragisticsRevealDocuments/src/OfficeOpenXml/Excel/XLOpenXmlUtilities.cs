/*
 * Extension that maps a cell type to its attribute text through a switch instead of a general
 * enum-to-string conversion.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
	static class XLOpenXmlUtilities
	{
        #region ToStringFast
		public static string ToStringFast( this ST_CellType cellType )
		{
			switch ( cellType )
			{
				case ST_CellType.b: return "b";
				case ST_CellType.d: return "d";
				case ST_CellType.n: return "n";
				case ST_CellType.e: return "e";
				case ST_CellType.inlineStr: return "inlineStr";
				case ST_CellType.s: return "s";
				
				// Every value outside the six listed cases becomes "str".
				default: return "str";
			}
		}
        #endregion // ToStringFast
	}
}
