/*
 * Holds the "cd" prefix that the chart-drawing Write methods pass when they open an element.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	internal class DMLChartDrawingUtils
	{
		public const string NamespacePrefix = "cd";
	}
}
