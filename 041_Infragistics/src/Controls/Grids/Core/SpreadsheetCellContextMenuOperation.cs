/*
 * Handles a mouse press over a pane's cells that opens the cell context menu. It leaves edit mode,
 * maps the press point to a cell, makes sure that cell is in the active selection, and then asks
 * the resolved view to show the menu for the area the selection falls into. The operation never
 * scrolls, and the release does nothing.
 */
using System;
using System.Linq;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Core;
using Infragistics.Documents.Excel;
using System.Drawing;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetCellContextMenuOperation : SpreadsheetPaneMouseOperation
	{
		protected override bool AllowScrollColumns
		{
			get
			{
				return false;
			}
		}
		protected override bool AllowScrollRows
		{
			get
			{
				return false;
			}
		}
		public override SpreadsheetCursor Cursor
		{
			get
			{
				return SpreadsheetCursor.SelectMode;
			}
		}
		protected override bool OnMouseDownOverride(InputProxy input)
		{
			SpreadsheetSelection activeSelection = this.View.ActiveSelection;
			Spreadsheet spreadsheet = activeSelection.Spreadsheet;
            if (spreadsheet != null && activeSelection != null)
			{
				PointF relativePoint = input.GetRelativePoint();
				if (spreadsheet.TryExitEditMode(true))
				{
					SpreadsheetPane view = this.View;
					double zoomLevel = view.RowScrollRegion.ZoomLevel;
					// Both offsets are divided by the row region's zoom level, so the lookups work
					// in unzoomed units. At zoom 2, a press at Y 100 looks up offset 50.
					WorksheetItemPosition itemFromRelativeOffset = view.RowScrollRegion.GetItemFromRelativeOffset(relativePoint.Y / zoomLevel);
					WorksheetItemPosition itemFromRelativeOffset2 = view.ColumnScrollRegion.GetItemFromRelativeOffset(relativePoint.X / zoomLevel);
					SpreadsheetCell cell = new SpreadsheetCell(itemFromRelativeOffset.Index, itemFromRelativeOffset2.Index);
					// A press inside the current selection keeps it. Otherwise the selection is
					// reset to that one cell, and if the reset is refused no menu is shown. Every
					// path returns false.
					if (!activeSelection.Contains(cell) && !activeSelection.ResetSelection(cell))
					{
						return false;
					}
					SpreadsheetSelectionContextMenuArea cellContextMenuArea = SpreadsheetUtilities.GetCellContextMenuArea(activeSelection);
					spreadsheet.ViewResolved.ShowContextMenu(this.View, cellContextMenuArea, relativePoint);
				}
			}
			return false;
		}
		protected override void OnMouseUpOverride(InputProxy input)
		{
		}
	}
}
