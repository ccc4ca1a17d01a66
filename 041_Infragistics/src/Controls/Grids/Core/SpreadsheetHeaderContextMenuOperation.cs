/*
 * Handles a mouse press on a row or column header that opens the header context menu. After
 * leaving edit mode, it maps the press to a header item along the region's axis. A press just past
 * a hidden item's boundary picks the item before it. The whole row or column is selected if it is
 * not already selected, and then the menu is shown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Core;
using Infragistics.Documents.Excel;
using System.Drawing;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetHeaderContextMenuOperation : SpreadsheetHeaderMouseOperation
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
			if (spreadsheet != null)
			{
				PointF relativePoint = input.GetRelativePoint();
				if (spreadsheet.TryExitEditMode(true))
				{
					SpreadsheetScrollRegion view = this.View;
					// A row region works along Y and selects full rows; any other region works
					// along X and selects full columns.
					bool flag = view is SpreadsheetRowScrollRegion;
					SpreadsheetScrollRegion adjacentRowColumn = view.AdjacentRowColumn;
					double zoomLevel = view.ZoomLevel;
					float relativeValue = flag ? relativePoint.Y : relativePoint.X;
					WorksheetItemPosition itemFromRelativeOffset = view.GetItemFromRelativeOffset(relativeValue / zoomLevel);
					IList<IntRange> list = flag ? activeSelection.SelectedRows : activeSelection.SelectedColumns;
					// This checks for a press between 0 and 8 units past the hit item's offset,
					// that is, near its boundary with the previous item.
					if (relativeValue - itemFromRelativeOffset.Offset >= 0f && relativeValue - itemFromRelativeOffset.Offset <= 8.0)
					{
						int num = view.ItemPositions.IndexOf(itemFromRelativeOffset);
						if (view.IsPreviousItemHidden(num, false))
						{
	                        double val = 8.0;
	                        // When the previous item is hidden, the grab zone is sized from the
	                        // span between the two offsets the region reports for the item, scaled
	                        // by zoom. A span of 30 or more keeps 8; a span of 20 gives max(5, 1)
	                        // = 5; a span of 2 gives max(0.5, 1) = 1. A press inside the zone
	                        // targets the item at index minus one.
	                        double val2 = (view.GetRelativeOffset(itemFromRelativeOffset, false, true) - view.GetRelativeOffset(itemFromRelativeOffset, true, true)) * zoomLevel;
							if (30.0 > val2)
							{
								val = Math.Max(val2 * 0.25, 1.0);
							}
							if ((double)(relativeValue - itemFromRelativeOffset.Offset) <= val)
							{
	                            itemFromRelativeOffset = view.GetItemPosition(itemFromRelativeOffset.Index - 1);
							}
						}
					}
					// If the item is not already selected, the selection is reset to that full row
					// or column across the available range. The active cell is placed at the
					// adjacent region's start index, and a refused reset cancels the menu.
					if (!SpreadsheetUtilities.Contains(list, itemFromRelativeOffset.Index))
					{
						SpreadsheetCellRange range = flag ? new SpreadsheetCellRange(itemFromRelativeOffset.Index, activeSelection.AvailableColumnRange.Start, itemFromRelativeOffset.Index, activeSelection.AvailableColumnRange.End) : new SpreadsheetCellRange(activeSelection.AvailableRowRange.Start, itemFromRelativeOffset.Index, activeSelection.AvailableRowRange.End, itemFromRelativeOffset.Index);
						SpreadsheetCell rowColumn = flag ? new SpreadsheetCell(itemFromRelativeOffset.Index, adjacentRowColumn.StartIndex) : new SpreadsheetCell(adjacentRowColumn.StartIndex, itemFromRelativeOffset.Index);
						if (!activeSelection.ResetSelection(range, rowColumn, false))
						{
							return false;
						}
					}
					spreadsheet.ViewResolved.ShowContextMenu(this.View, relativePoint);
				}
			}
			return false;
		}
		protected override void OnMouseUpOverride(InputProxy input)
		{
		}
	}
}
