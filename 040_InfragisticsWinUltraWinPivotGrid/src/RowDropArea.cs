using Infragistics.Olap.Core.Data;
using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinPivotGrid
{
	#region RowDropArea class

	/// <summary>
	/// Drop area representing the <see cref="Infragistics.Olap.AxisType.Row"/> axis.
	/// </summary>
	public class RowDropArea : PivotGridFilterableDropAreaBase
	{
		#region Constructor

		internal RowDropArea(UltraPivotGrid control)
			: base(control)
		{
		}

		#endregion Constructor

		#region Base Class Overrides

		#region DefaultText

		/// <exclude/>
		protected override string DefaultText
		{
			get { return SR.GetString("DropAreaText_Row"); }
		}

		#endregion //DefaultText

		#region PropId

		internal override PropertyIds PropId
		{
			get { return PropertyIds.RowDropArea; }
		}

		#endregion //PropId

		#region AcceptsDrop

		/// <summary>
		/// Determines if an element can be dropped into the drop area.
		/// </summary>
		/// <param name="element">The element to drop</param>
		/// <returns>True if drop is allowed, false otherwise</returns>
		public override bool AcceptsDrop(ICoreOlapElement element)
		{
			if (!this.AllowDrop)
				return false;

			Hierarchy hier = element as Hierarchy;

			if (hier == null)
				return false;

			if (this.IsOnAxis(element, Infragistics.Olap.AxisType.Column) || this.IsInFiltersCollection(element))
				return false;

			return true;
		}

		#endregion //AcceptsDrop

		#region ElementType

		internal override Type ElementType
		{
			get
			{
				return typeof(Hierarchy);
			}
		}

		#endregion //ElementType

		#region SyncWithDataSource

		internal override void SyncWithDataSource(Infragistics.Olap.OlapDataSource dataSource)
		{
			// The list is rebuilt from scratch on every sync, so items not on the data source's
			// row axis disappear.
			this.Items.Clear(false);

			Infragistics.Olap.OlapDataSourceInternal coreDataSource = dataSource != null ? dataSource.dataSource : null;
			IList<ICoreOlapElement> rows = coreDataSource != null ? coreDataSource.RowAxis : null;

			if (rows == null || rows.Count == 0)
				return;

			foreach (var row in rows)
			{
				// Make sure we can add the element. Right now only Hierarchies are supported on this axis.
				if (row.GetType() != this.ElementType)
					continue;

				this.InsertItem(row, null);
			}

			// We use direct initialization here as a performance optimization. This prevents creating a PivotGridDropAreaItem instance for every item we want to add.
			this.Items.InitializeFromCache(this.ItemCache);
		}
		#endregion //SyncWithDataSource

		#region RemoveItem
		/// <summary>
		/// Removal is requested asynchronously from the data source's row axis rather than taken
		/// from Items, so the item leaves the area only after a later sync. Returns false while the
		/// UI is locked or no data source is present.
		/// </summary>
		internal override bool RemoveItem(PivotGridDropAreaItem item)
		{
			UltraPivotGrid grid = this.PivotGrid;
			if (grid == null || grid.IsUILocked)
				return false;

			Infragistics.Olap.OlapDataSource dataSource = grid.OlapData;
			if (dataSource == null)
				return false;
            
			return dataSource.AxisRemoveHierarchyAsync(Infragistics.Olap.AxisType.Row, item.OlapElement as Hierarchy, true, grid);
		}
		#endregion //RemoveItem

		#region ImageID
		internal override UltraPivotGrid.StockImages ImageID
		{
			get { return UltraPivotGrid.StockImages.Hierarchy; }
		}
		#endregion //ImageID

		#endregion //Base Class Overrides
	}
	#endregion //RowDropArea class
}
