/*
 * Data source for a one-column grid: every column index resolves to the one definition and width
 * passed in, and the row count is whatever SetNumberOfRows last set (0 before any call). Each
 * row's data object is its own cell path, which cells cast back to find their row.
 */
using System;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
	public class SingleRowDataSourceHelper: CPGridViewDatasourceHelper
    {
		CPGridViewColumnDefinition _column;
		Int32 _rowCount;

		public SingleRowDataSourceHelper (String contextId, CPGridViewColumnDefinition columnDefinition) : base(contextId)
		{
            _column = columnDefinition;
        }

		public override CPColumnWidth GetWidthForColumn (Int32 columnIndex)
		{
			return _column.Width;
		}

		public override object ResolveDataObjectForRow (CPCellPath path)
		{
			return path;
		}

		public void SetNumberOfRows (Int32 rowCount)
		{
			_rowCount = rowCount;
		}

        protected override CPGridViewColumnDefinition ResolveColumnForIndex(int index)
        {
            return _column;
        }

		public override Int32 GetNumberOfRowsInSection (Int32 section)
		{
			return _rowCount;
		}

		public override Int32 GetNumberOfColumnsInGrid ()
		{
			return 1;
		}
	}
}
