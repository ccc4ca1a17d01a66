using Infragistics.Olap.Core;

namespace Infragistics.Win.UltraWinPivotGrid.Data
{
    /// <summary>
    /// A collection of cells the row contains
    /// </summary>
    public class PivotGridCellsCollection : ImmutableIndexedCollectionBase<PivotGridCell>
	{
		#region Private Fields

		private PivotGridRow row;

		#endregion // Private Fields

		#region Constructor

		internal PivotGridCellsCollection(PivotGridRow row, int count)
            : base( count )
        {
            this.row = row;
        }

        #endregion Constructor

        #region Methods

        #region Protected Methods

        #region CreateItem

        /// <summary>
        /// When overriden by a concrete type, creates an item at the specified index.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <param name="forceCreate"></param>
        /// <returns></returns>
        protected override PivotGridCell CreateItem( int index, bool forceCreate )
        {
            // The column is created if needed so its key is available for the cache lookup below.
            var columns = this.row.Collection.Data.Columns;
            var column = columns[index, true];
            PivotGridCell cell = PivotGridCell.Create( this.row, column );

            // Populate the cell based on any updated through the public API.
            var view = columns.Data.View;
            var cache = view.PivotGrid.AxisItemCache;

			PivotGridCell cached = null;

            // Settings that were applied through the public API before this cell existed are kept
            // in the axis item cache by row and column key; they are copied in once and then
            // removed from the cache so the new cell becomes the sole owner.
            if ( null != cache &&
					cache.TryGetCell(row.Key, column.Key, out cached) )
            {
                cell.InitializeFrom(cached);
				cache.RemoveCell(row.Key, column.Key);
            }

			// Subscribing makes changes to any cell surface as a change on the collection.
			if ( null != cell )
				cell.SubObjectPropChanged += this.SubObjectPropChangeHandler;

            return cell;
        }

        #endregion //CreateItem

        #endregion Protected Methods

        #region Public Methods
        #endregion Public Methods

        #endregion Methods
    }
}
