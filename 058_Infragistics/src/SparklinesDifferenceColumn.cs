/*
 * Grid column that styles the numeric difference cell of each row. The value's sign and the
 * PositiveIsRed setting choose the text colour and an up or down arrow icon.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class SparklinesDifferenceColumn : GridVisualizationColumn
	{
		public SparklinesDifferenceColumn(string contextId, GridVisualizationSettings gridSettings, DashboardDataType dataType, string colName,
            bool canExpandRow, int numOfAdhocFields, bool canSort, bool canMultiSort, bool inEditorView, bool mustEnableCellForFixedLeftCols)
            : base(contextId, gridSettings, dataType, colName, canExpandRow, numOfAdhocFields, canSort, canMultiSort, inEditorView, mustEnableCellForFixedLeftCols)
        {
		}

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            SparklineVisualizationSettings settings = (SparklineVisualizationSettings)_settings;

            GridVisualizationCell cell = (GridVisualizationCell) base.GetCell(gridView, path, dsh);
            SparklinesDataSourceHelper sh = (SparklinesDataSourceHelper)dsh;
            // The value is read from the helper's table, shifted by the fixed left columns, and
            // converted to a double. A missing difference arrives as NaN.
            double diffValue = NativeDataLayerUtility.ToDouble(sh.GetDataTable().Table.GetValue(path.RowIndex, path.ColumnIndex + sh.GetNumberOfFixedLeftColumnsInGrid()));
            bool positiveIsRed = settings.PositiveIsRed;
            // Negative values take CFLowColor unless PositiveIsRed flips the choice. With the flag
            // false, -0.05 gets CFLowColor and +0.05 gets CFHiColor, and with it true the two
            // swap. Zero and NaN fail the < 0 test, so they follow the positive branch.
            int color = (diffValue < 0 ? !positiveIsRed : positiveIsRed) ? _theme.CFLowColor : _theme.CFHiColor;
            cell.TextLabel.SetTextColor(ColorUtility.ConvertToNative(color));
            // Alignment falls back to right when the settings carry no style.
            cell.TextLabel.SetTextAlignment(VisualizationHelper.ResolveTextAlignment(_settings.Style == null ? DashboardTextAlignment.Right : _settings.Style.NumericAlignment));

            // NaN and zero have no direction, so the icon is cleared; any other value shows a down
            // arrow when negative and an up arrow otherwise.
            if (double.IsNaN(diffValue) || diffValue == 0)
                cell.SetIcon(null);
            else
            {
                cell.SetIcon(VisualizationHelper.ResolveConditionalFormattingShape(diffValue < 0 ? DashboardShapeType.ValueDown : DashboardShapeType.ValueUp));
                cell.SetIconColor(color);
            }
            // Refresh and layout run on both branches so that setting or clearing the icon takes
            // effect.
            cell.RefreshIcon();
            cell.LayoutCell();
            return cell;
        }
    }
}
