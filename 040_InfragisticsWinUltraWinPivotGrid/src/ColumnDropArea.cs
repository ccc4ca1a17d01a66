/*
 * Drop area for the column axis. A drop is accepted only for a hierarchy that is neither on the
 * column axis nor in the filters. Removing an item asks the data source to take the hierarchy off
 * the column axis asynchronously. Syncing rebuilds the items from the data source's column axis.
 */
using System;
using System.Collections.Generic;
using Infragistics.Shared;
using System.Windows.Forms;
using Infragistics.Olap.Core;
using System.Collections;
using Infragistics.Olap.Core.Meta;
using Infragistics.Olap.Data;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap;

namespace Infragistics.Win.UltraWinPivotGrid
{
	public class ColumnDropArea : PivotGridFilterableDropAreaBase
	{
		#region Constructor

		internal ColumnDropArea(UltraPivotGrid control)
			: base(control)
		{
		}

		#endregion //Constructor

		#region Base Class Overrides

		protected override string DefaultText
		{
			get { return SR.GetString("DropAreaText_Column"); }
		}

		internal override PropertyIds PropId { get { return PropertyIds.ColumnDropArea; } }
		public override bool AcceptsDrop(Infragistics.Olap.Core.Data.ICoreOlapElement element)
		{
			// Checks run in order: drop allowed, element is a Hierarchy, element not already
			// placed.
			if (!this.AllowDrop)
				return false;

			Hierarchy hierarchy = element as Hierarchy;
			if (hierarchy == null)
				return false;

			if (this.IsOnAxis(element, AxisType.Column) ||
				this.IsInFiltersCollection(element))
				return false;

			return true;
		}

		internal override bool RemoveItem(PivotGridDropAreaItem item)
		{
			UltraPivotGrid grid = this.PivotGrid;
			// A missing grid or a locked UI leaves everything unchanged and reports false.
			if (grid == null || grid.IsUILocked)
				return false;

			OlapDataSource dataSource = grid.OlapData;
			if (dataSource == null)
				return false;

			var hier = item.OlapElement as Hierarchy;
			
			// The result is whatever the data source returns for the removal request.
			return dataSource.AxisRemoveHierarchyAsync(AxisType.Column, hier, true, grid);
		}

		internal override Type ElementType
		{
			get { return typeof(Hierarchy); }
		}

		internal override void SyncWithDataSource(OlapDataSource dataSource)
		{
			// Items are cleared first, so a null or empty column axis leaves the area with no
			// items.
			this.Items.Clear(false);

			OlapDataSourceInternal ds = dataSource != null ? dataSource.dataSource : null;
			IList<ICoreOlapElement> columnAxes = ds != null ? ds.ColumnAxis : null;
			if (columnAxes == null || columnAxes.Count == 0)
				return;

			foreach (ICoreOlapElement el in columnAxes)
			{
				// This is an exact type comparison, so elements whose type derives from Hierarchy
				// are skipped too.
				if (el.GetType() != this.ElementType)
					continue;

				this.InsertItem(el);
			}

			// Items is rebuilt from ItemCache only after every InsertItem call has run.
			this.Items.InitializeFromCache(this.ItemCache);
		}

		internal override UltraPivotGrid.StockImages ImageID
		{
			get { return UltraPivotGrid.StockImages.Hierarchy; }
		}
		
		#endregion // Base Class Overrides
	}
}
