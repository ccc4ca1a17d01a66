/*
 * Grid column that draws each row's sparkline in a cell of its own. It takes a pooled cell, or
 * makes one, and hands it this row's value from the helper's table. It then applies the theme and
 * delegate again on every call.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics 
{
    public class SparklineGridColumn : GridVisualizationColumn
    {
        public SparklineGridColumn(string contextId, GridVisualizationSettings gridSettings, DashboardDataType dataType,
            string colName, bool canExpandRow, int numOfAdhocFields, bool canSort, bool canMultiSort,
            bool isInEditorView, bool mustEnableCellForFixedLeftCols)
            : base(contextId, gridSettings, dataType, colName, canExpandRow, numOfAdhocFields, canSort, canMultiSort,
                   isInEditorView, mustEnableCellForFixedLeftCols)
        {
        }

       
        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            string identifier = "sparklineCell";
            // Cells are recycled under one shared identifier, and a new cell is built only when
            // the pool is empty. That is why Data, theme and Delegate are set on every call below.
            SparklineCell cell = (SparklineCell)gridView.DequeueReusableCellWithIdentifier(identifier);
            if (cell == null)
                cell = new SparklineCell(ContextId, identifier, false);

            // The helper must be a SparklinesDataSourceHelper; any other type makes this cast
            // throw InvalidCastException.
            SparklinesDataSourceHelper sh = (SparklinesDataSourceHelper)dsh;
            // The path's column index is shifted by the number of fixed left columns to reach the
            // table column. When the table is a SparklinesVirtualTable, this value is the row's
            // SparklineData or null.
            cell.Data = sh.GetDataTable().Table.GetValue(path.RowIndex, path.ColumnIndex + sh.GetNumberOfFixedLeftColumnsInGrid());
            cell.SetItem(_theme, false, 0);
            cell.Delegate = CellDelegate;

            return cell;
        }
    }
}
