/*
 * Mutable holder for a theme's major and minor font collections and its format scheme.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX
{
	internal class ThemePartInfo
	{
		public WorkbookLoadManagerExcel2007.FontCollection MajorFonts { get; set; }

		public WorkbookLoadManagerExcel2007.FontCollection MinorFonts { get; set; }

		public CT_StyleMatrix FormatScheme { get; set; }
	}
}
