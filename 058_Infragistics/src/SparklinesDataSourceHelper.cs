/*
 * Restyles sparkline cells after the base helper creates them, using the theme held in Theme. Each
 * sparkline cell gets a right border and alternating row backgrounds. The last row of a section
 * also gets a bottom border.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class SparklinesDataSourceHelper : GridVisualizationDataSourceHelper
	{
		public SparklinesDataSourceHelper(string contextId)
            : base(contextId)
        {
		}

        public DashboardTheme Theme { get; set; }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            CPGridViewCellBase gridCell = base.GetCell(gridView, path);
            // With no theme set, and for every other cell type, the base cell is returned
            // unchanged.
            if (gridCell is SparklineCell && Theme != null)
            {
                gridCell.ShowRightBorder(GridVisualization.GetExternalBorderColorInt(Theme), false);
                // Striping is decided by GetRowRootIndex rather than path.RowIndex. An even result
                // gets the widget background and an odd one gets GridAltRowColor.
                bool isEven = GetRowRootIndex(path.RowIndex) % 2 == 0;
                if (isEven)
                    gridCell.SetBackgroundColor(ColorUtility.ConvertToNative(Theme.WidgetBackgroundColor));
                else
                    gridCell.SetBackgroundColor(ColorUtility.ConvertToNative(Theme.GridAltRowColor));

                SparklineCell sparklineCell = (SparklineCell)gridCell;
                // A row is last when its index plus one equals the section's row count, e.g. row 9
                // of 10.
                if (gridView.GetDataSource().GetNumberOfRowsInSection(path.SectionIndex) == path.RowIndex + 1)
                    gridCell.ShowBottomBorder(GridVisualization.GetExternalBorderColorInt(Theme), false);

                sparklineCell.UpdateCellBackgroundColor();                
            }

            return gridCell;
        }
    }
}
