using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Grids.Core;

namespace Infragistics
{
	/// <summary>
	/// Extension methods for converting to/from spreadsheet types.
	/// </summary>
    internal static class SpreadsheetExtensions
	{
		#region ToPublic methods

		/// <summary>
		/// Converts spreadsheet portable object into UltraSpreadsheet
		/// </summary>
		/// <param name="inner">The workbook.</param>
		/// <returns>UltraSpreadsheet wrapper.</returns>
		public static Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet ToPublic(this Spreadsheet inner)
		{
			// These ToPublic methods return null for null input. Otherwise they return the wrapper
			// already stored as ExternalObject, so repeated calls give the same public object. The
			// cast throws InvalidCastException if a different type was stored there.
			return inner == null ? null : (Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet)((IWidgetInternalObject)inner).ExternalObject;
		}

		/// <summary>
		/// Converts spreadsheet selection portable object into SpreadsheetSelection.
		/// </summary>
		/// <param name="region">Selection object.</param>
		/// <returns>SpreadsheetSelection wrapper.</returns>
		public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection ToPublic(this SpreadsheetSelection region)
		{
			return region == null ? null : (Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection)((IWidgetInternalObject)region).ExternalObject;
		}

        /// <summary>
        /// Converts portable pane object into SpreadsheetPane.
        /// </summary>
        /// <param name="inner">Pane.</param>
        /// <returns>SpreadsheetPane wrapper.</returns>
        public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane ToPublic(this Infragistics.Controls.Grids.Core.SpreadsheetPane inner)
        {
            return inner == null ? null : (Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane)((IWidgetInternalObject)inner).ExternalObject;
        }

        /// <summary>
        /// Converts portable scroll region object into SpreadsheetScrollRegion.
        /// </summary>
        /// <param name="region">Scroll region.</param>
        /// <returns>SpreadsheetScrollRegion wrapper.</returns>
        public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetScrollRegion ToPublic(this Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion region)
        {
            return region == null ? null : (Infragistics.Win.UltraWinSpreadsheet.SpreadsheetScrollRegion)((IWidgetInternalObject)region).ExternalObject;
        }

        /// <summary>
        /// Converts portable row scroll region object into SpreadsheetRowScrollRegion.
        /// </summary>
        /// <param name="region">Row scroll region.</param>
        /// <returns>SpreadsheetRowScrollRegion wrapper.</returns>
        public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetRowScrollRegion ToPublic(this Infragistics.Controls.Grids.Core.SpreadsheetRowScrollRegion region)
        {
            return region == null ? null : (Infragistics.Win.UltraWinSpreadsheet.SpreadsheetRowScrollRegion)((IWidgetInternalObject)region).ExternalObject;
        }

        /// <summary>
        /// Converts portable column scroll region object into SpreadsheetColumnScrollRegion.
        /// </summary>
        /// <param name="region">Column scroll region.</param>
        /// <returns>SpreadsheetColumnScrollRegion wrapper.</returns>
        public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetColumnScrollRegion ToPublic(this Infragistics.Controls.Grids.Core.SpreadsheetColumnScrollRegion region)
        {
            return region == null ? null : (Infragistics.Win.UltraWinSpreadsheet.SpreadsheetColumnScrollRegion)((IWidgetInternalObject)region).ExternalObject;
        }

        /// <summary>
        /// Converts portable cell object into SpreadsheetCell.
        /// </summary>
        /// <param name="cell">Cell.</param>
        /// <returns>SpreadsheetCell wrapper.</returns>
        public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell ToPublic(this SpreadsheetCell cell)
        {
            // A new wrapper is built on every call, so two calls for the same cell never return
            // the same object. Compare the wrappers by value, not by reference.
            return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(cell);
        }

        /// <summary>
        /// Converts portable cell range object into SpreadsheetCellRange.
        /// </summary>
        /// <param name="range">Cell range.</param>
        /// <returns>SpreadsheetCellRange wrapper.</returns>
        public static Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCellRange ToPublic(this SpreadsheetCellRange range)
        {
            // A new wrapper is built on every call, as with the cell wrapper above.
            return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCellRange(range);
        }

		#endregion ToPublic methods
	}
}
