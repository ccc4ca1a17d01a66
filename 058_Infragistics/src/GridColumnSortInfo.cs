/*
 * Holds one column's sort setting for a grid: the sorting type, the sort order index, and the
 * column's index and name.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class GridColumnSortInfo
	{
		public DashboardSortingType SortType;
		public int SortIndex;
		public int ColumnIndex;
		public string ColumnName;
		public GridColumnSortInfo(DashboardSortingType sortingType, int sortingIndex, int colIndex, string colName)
		{
			SortType = sortingType;
			SortIndex = sortingIndex;
			ColumnIndex = colIndex;
			ColumnName = colName;
		}
	}
}
