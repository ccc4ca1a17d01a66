/*
 * Subclasses report through IsSupported whether they handle a given WorksheetChart, and through
 * CreateChartUI build the element info that shows that chart in a Spreadsheet.
 */
namespace Infragistics.Controls.Grids
{
    using Infragistics.Controls.Grids.Core;
    using Infragistics.Documents.Excel;

    /// <summary>
    /// An abstract factory for creating chart adapters.
    /// </summary>
    public abstract class SpreadsheetChartAdapterBase
    {
        #region Methods

        internal abstract SpreadsheetChartElementInfo CreateChartUI(WorksheetChart chartData, Spreadsheet spreadsheet);
        internal abstract bool IsSupported(WorksheetChart chartData);

        #endregion Methods
    }
}
