#region Using directives
using System.Collections.Generic;
using Infragistics.Win.UltraWinGrid;
#endregion
namespace Infragistics.Win.UltraWinGanttView.Grid
{
    /// <summary>
    /// A simple comparer for sorting <see cref="UltraGridColumn"/> instances by their OriginX.
    /// </summary>
    internal class GridColumnOriginXComparer : IComparer<UltraGridColumn>
    {
        /// <summary>
        /// Compares the specified objects.
        /// </summary>
        /// <param name="x">The first object.</param>
        /// <param name="y">The second object.</param>
        /// <returns>A 32-bit signed integer that indicates the relative order of x and y,
        /// as defined in the <see cref="IComparer{T}"/> interface.
        /// </returns>
        public int Compare(UltraGridColumn x, UltraGridColumn y)
        {
            // Null and hidden columns count as equal to each other and sort after every visible
            // column, so a sort puts them at the end.
            if (y == null || y.HiddenResolved)
            {
                if (x == null || x.HiddenResolved)
                    return 0;

                return -1;
            }

            if (x == null || x.HiddenResolved)
                return 1;

            // Visible columns are ordered by their resolved row-layout X origin, so they follow
            // the left-to-right layout order.
            return x.RowLayoutColumnInfo.OriginXResolved.CompareTo(y.RowLayoutColumnInfo.OriginXResolved);
        }
    }

    /// <summary>
    /// A simple comparer for sorting <see cref="UltraGridColumn"/> instances by new calculated VisiblePosition stored in a dictionary.
    /// </summary>
    internal class GridColumnNewVisiblePositionComparer : IComparer<UltraGridColumn>
    {
        /// <summary>
        /// Every non-null column passed to Compare must be a key here, or the lookup throws
        /// KeyNotFoundException.
        /// </summary>
        System.Collections.Generic.Dictionary<UltraGridColumn, int> newVisiblePositions;

        /// <summary>
        /// Constructor
        /// </summary>
        public GridColumnNewVisiblePositionComparer(System.Collections.Generic.Dictionary<UltraGridColumn, int> newVisiblePositions)
        {
            // The dictionary is kept by reference, so later changes to it affect the ordering of
            // later comparisons.
            this.newVisiblePositions = newVisiblePositions;
        }
		
        /// <summary>
        /// Compares two columns.
        /// </summary>
        /// <param name="x">First column</param>
        /// <param name="y">Second column</param>
        public int Compare(UltraGridColumn x, UltraGridColumn y)
        {
            // Null columns sort after non-null ones, and two nulls compare as equal.
            if (y == null)
            {
                if (x == null)
                    return 0;

                return -1;
            }

            if (x == null)
            {
                return 1;
            }

            int xVisiblePosition = this.newVisiblePositions[x];
            int yVisiblePosition = this.newVisiblePositions[y];

            return xVisiblePosition.CompareTo(yVisiblePosition);
        }
    }

	/// <summary>
	/// A comparer for sorting visible <see cref="TaskColumnSettings"/> instances by their VisiblePositions.
	/// </summary>
    internal class TaskColumnSettingsVisiblePositionComparer : IComparer<TaskColumnSettings>
    {		
        /// <summary>
        /// Compares the specified objects.
        /// </summary>
        /// <param name="x">The first object.</param>
        /// <param name="y">The second object.</param>
        /// <returns>A 32-bit signed integer that indicates the relative order of x and y,
        /// as defined in the <see cref="IComparer{T}"/> interface.
        /// </returns>
        public int Compare(TaskColumnSettings x, TaskColumnSettings y)
        {
            // Null and invisible settings sort last and compare as equal to each other, so visible
            // settings come first and are ordered by VisiblePosition.
            if (y == null || !y.VisibleResolved)
            {
                if (x == null || !x.VisibleResolved)
                    return 0;
                
				return -1; //take hidden columns to the end
            }

            if (x == null || !x.VisibleResolved)
                return 1;
           
			return x.VisiblePosition.CompareTo(y.VisiblePosition);
        }
    }
}
