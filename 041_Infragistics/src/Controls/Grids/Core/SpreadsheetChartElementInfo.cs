/*
 * Abstract base for the UI of one worksheet chart. Subclasses fill the protected fields with the
 * chart data, the root UI element and a title factory, which read-only properties expose.
 * Subclasses also implement the update hook and the hooks run before and after removal from the
 * UI.
 */
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.ConditionalFormatting;

namespace Infragistics.Controls.Grids.Core
{
    internal abstract class SpreadsheetChartElementInfo
    {
        protected WorksheetChart _chartData;
        protected object _rootContainerElement;
        protected CreateChartTitleUI _createChartTitle;

        protected SpreadsheetChartElementInfo()
        {

        }

        internal abstract void AfterElementRemovedFromUI();
        internal abstract void BeforeElementRemovedFromUI();
        internal abstract bool UpdateChartUI(WorksheetChart chartData, bool isStructureChanged, bool isDataChanged);

        internal WorksheetChart ChartData { get { return _chartData; } }
        internal CreateChartTitleUI CreateChartTitle { get { return _createChartTitle; } }
        internal object RootContainerElement { get { return _rootContainerElement; } }
    }
}
