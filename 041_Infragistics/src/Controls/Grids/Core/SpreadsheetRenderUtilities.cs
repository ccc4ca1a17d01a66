/*
 * Static rendering helpers for spreadsheet headers and panes: one fills header cells with
 * backgrounds chosen by hover and selection state, one draws guide lines while a row or column is
 * being resized, and one circles cells flagged as invalid. Each turns scroll-region positions into
 * device coordinates by snapping with SnapUp and subtracting the element's DPI offset.
 */
using System;
using System.Linq;
using Infragistics.Documents.Excel;
using Infragistics.Collections;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	// Shared utility methods used to render similar scenarios.
	//
	internal static class SpreadsheetRenderUtilities
	{
		/// <summary>
		/// Item positions are boundaries, so n + 1 values give n headers; header i spans array[i]
		/// to array[i + 1] minus one pixel, e.g. [0, 20, 45] at factor 1 gives 0 to 19 and 20 to 44
		/// before the rect offset and the 1-unit border shift.
		/// </summary>
		internal static void DrawHeaderBackground(SpreadsheetScrollRegion rowOrColumn, ISpreadsheetGraphics g, 
			PixelConverter dpi, Rect rect, Point elementDpiOffset)
		{
			var array = rowOrColumn.GetRelativeItemPositions(true, true);
			int count = array.Length - 1;

			double zoomLevel = rowOrColumn.ZoomLevel;

            ISpreadsheetResourceProvider resourceProvider = rowOrColumn.ResourceProvider;
			SpreadsheetResourceId resourceId;
			
			SpreadsheetResourceId headerWithSelectedCellsBackgroundResourceId, headerSelectedBackgroundResourceId, hotTrackResourceId;
			// Four background resources are chosen per axis: normal, has selected cells, selected
			// and hot-tracked.
			if (rowOrColumn.IsRowHeader)
			{
				resourceId = SpreadsheetResourceId.RowHeaderBackground;
				headerWithSelectedCellsBackgroundResourceId = SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground;
				headerSelectedBackgroundResourceId = SpreadsheetResourceId.RowHeaderSelectedBackground;
				hotTrackResourceId = SpreadsheetResourceId.RowHeaderHotTrackBackground;
			}
			else
			{
				resourceId = SpreadsheetResourceId.ColumnHeaderBackground;
				headerWithSelectedCellsBackgroundResourceId = SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground;
				headerSelectedBackgroundResourceId = SpreadsheetResourceId.ColumnHeaderSelectedBackground;
				hotTrackResourceId = SpreadsheetResourceId.ColumnHeaderHotTrackBackground;
			}

			double pixelSize = dpi.LogicalToDevicePixelFactor;
			double x = -elementDpiOffset.X;
			double y = -elementDpiOffset.Y;

			bool isRowHeader = rowOrColumn.IsRowHeader;
			double left = rect.Left;
			double top = rect.Top;
			// account for the border of the element
			double right = rect.Right - pixelSize / 2;
			double bottom = rect.Bottom - pixelSize / 2;

			// Determine if there are any selections visible right now. Otherwise
			// we don't need to do as much processing.
			//
			bool hasAnyVisibleSelection = rowOrColumn.HasAnyVisibleSelection();

			ObservableCollectionExtended<WorksheetItemPosition> positions = rowOrColumn.ActualItemPositions;
			int? hotTrackedIndex = rowOrColumn.HotTrackedIndex;

			double headerBorderThickness = 1;

			// The 1-unit header border offset applies only along the axis the headers run on.
			if (isRowHeader)
				top += headerBorderThickness;
			else
				left += headerBorderThickness;

			// The cross-axis extent is snapped once here; the along-axis bounds are replaced for
			// every item in the loop.
			left = dpi.SnapUp(left) - x;
			right = dpi.SnapUp(right) - x;
			top = dpi.SnapUp(top) - y;
			bottom = dpi.SnapUp(bottom) - y;

			for (int i = 0; i < count; i++)
			{
				double nativePosition1 = array[i];
				double nativePosition2 = array[i + 1] - pixelSize;

				if (isRowHeader)
				{
					nativePosition1 += rect.Y + headerBorderThickness;
					nativePosition2 += rect.Y + headerBorderThickness;

					top = dpi.SnapUp(nativePosition1) - y;
					bottom = dpi.SnapUp(nativePosition2) - y;
				}
				else
				{
					nativePosition1 += rect.X + headerBorderThickness;
					nativePosition2 += rect.X + headerBorderThickness;

					left = dpi.SnapUp(nativePosition1) - x;
					right = dpi.SnapUp(nativePosition2) - x;
				}

                SpreadsheetResourceId itemResourceId = resourceId;

                // The header state is looked up only when a selection is visible or an item is
                // hot-tracked; otherwise every header keeps the normal background, and
                // positions[i] is read as the item matching array[i].
                if (hasAnyVisibleSelection || hotTrackedIndex != null)
                {
					switch (rowOrColumn.GetHeaderState(positions[i].Index))
					{
						// Hot tracking wins over selection, and states not listed keep the normal
						// background.
						case SpreadsheetHeaderState.IsHotTracked:
						case SpreadsheetHeaderState.IsHotTrackedSelected:
							itemResourceId = hotTrackResourceId;
							break;

						case SpreadsheetHeaderState.HasCellsWithSelection:
							itemResourceId = headerWithSelectedCellsBackgroundResourceId;
							break;

						case SpreadsheetHeaderState.IsSelected:
							itemResourceId = headerSelectedBackgroundResourceId;
							break;
					}
                }

				// Clamping keeps very small items from producing negative sizes.
				double width = Math.Max(right - left, 0);
				double height = Math.Max(bottom - top, 0);
				g.FillRectangle(itemResourceId, left, top, width, height);
			}
		}

		/// <summary>
		/// Returns true when either scroll region has an item being resized, checking the column
		/// region first; it then draws a line across the whole render rect at that item's start
		/// and, unless the relative edge is NaN, a second line at that edge.
		/// </summary>
		internal static bool DrawPaneInteractionOverlay(SpreadsheetPane pane, ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
		{
			// We need to support rendering for both row and column regions.
			//
			SpreadsheetColumnScrollRegion colScrollRegion = pane.ColumnScrollRegion;
			SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;
			var scrollRegion = colScrollRegion.ItemBeingResized.HasValue
				? (SpreadsheetScrollRegion)colScrollRegion
				: rowScrollRegion.ItemBeingResized.HasValue
					? rowScrollRegion
					: null;

            if ( null != scrollRegion )
            {
                double pixelSize = dpi.LogicalToDevicePixelFactor;
                double elementDpiOffsetX = -elementDpiOffset.X;
                double elementDpiOffsetY = -elementDpiOffset.Y;
                bool isRowHeader = scrollRegion.IsRowHeader;

                double zoomLevel = scrollRegion.ZoomLevel;
                // The offset of the resized item's start, scaled by zoom.
                double nativeItemLeft = scrollRegion.GetRelativeOffset(scrollRegion.ItemBeingResized.Value, true, true) * zoomLevel;

                double x1 = renderRect.X;
                double y1 = renderRect.Y;
                double x2 = renderRect.Right;
                double y2 = renderRect.Bottom;

                double normalPixelSize = scrollRegion.PixelSizeX;

                // The full render rect is snapped first; one coordinate pair is then overwritten
                // so the line runs across the pane.
                x1 = dpi.SnapUp(x1) - elementDpiOffsetX;
                y1 = dpi.SnapUp(y1) - elementDpiOffsetY;
                x2 = dpi.SnapUp(x2) - elementDpiOffsetX;
                y2 = dpi.SnapUp(y2) - elementDpiOffsetY;

                SpreadsheetResourceId resourceId = isRowHeader ? SpreadsheetResourceId.RowHeaderSizeLine : SpreadsheetResourceId.ColumnHeaderSizeLine;
                CellBorderPen borderPen = CellBorderPen.Thin;
                // Half the thin pen's thickness is subtracted so the stroke centers on the snapped
                // position.
                double penThickness = SpreadsheetUtilities.GetPenThickness(borderPen, normalPixelSize) / 2;

                if (isRowHeader)
                    y1 = y2 = dpi.SnapUp(nativeItemLeft + renderRect.Y) - elementDpiOffsetY - penThickness;
                else
                    x1 = x2 = dpi.SnapUp(nativeItemLeft + renderRect.X) - elementDpiOffsetX - penThickness;

                g.DrawLine(borderPen, resourceId, normalPixelSize, x1, y1, x2, y2);

                // also draw the position of the edge so the user can gauge the bounds of the adjacent cell
                double edgePosition = scrollRegion.ItemBeingResizedRelativeEdge;

                // NaN means there is no edge position to mark.
                if (false == double.IsNaN(edgePosition))
                {
                    edgePosition *= zoomLevel;

                    if (isRowHeader)
                        y1 = y2 = dpi.SnapUp(edgePosition + renderRect.Y) - elementDpiOffsetY - penThickness;
                    else
                        x1 = x2 = dpi.SnapUp(edgePosition + renderRect.X) - elementDpiOffsetX - penThickness;

                    g.DrawLine(borderPen, resourceId, normalPixelSize, x1, y1, x2, y2);
                }
            }

			return null != scrollRegion;
		}

		/// <summary>
		/// Loops over the visible rows and columns by position index, where cell r, c spans
		/// positions r - 1 to r and c - 1 to c, and draws an ellipse around each cell set in the
		/// invalid cell array, once per merged region.
		/// </summary>
		internal static void DrawPaneInvalidData(SpreadsheetPane pane, ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
		{
			// draw a border around invalid value
			MDBitArray invalidValues = pane.InvalidCellArray;
			MDList<SpreadsheetCellValueInfo> cellValues = pane.CellValueArray;
			SpreadsheetColumnScrollRegion colScrollRegion = pane.ColumnScrollRegion;
			SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;

			var rowPositions = rowScrollRegion.GetRelativeItemPositions(true, false);
			var colPositions = colScrollRegion.GetRelativeItemPositions(true, false);
			int rows = rowPositions.Length - 1;
			int cols = colPositions.Length - 1;

			double zoomLevel = rowScrollRegion.ZoomLevel;
			double scaledZoom = Math.Max(zoomLevel, 1);

			// No need to do anything if the pane has no range.
			//
			if (rows <= 0 || cols <= 0)
				return;

			SpreadsheetResourceId resourceId = SpreadsheetResourceId.InvalidDataBorder;

			double pixelSize = dpi.LogicalToDevicePixelFactor;
			double x = -elementDpiOffset.X;
			double y = -elementDpiOffset.Y;

			// The Medium pen thickness for the column pixel size, scaled by zoom.
			double penWidth = SpreadsheetUtilities.GetPenThickness(CellBorderPen.Medium, colScrollRegion.PixelSizeX) * zoomLevel;

			// iterate the position caches instead of the scroll index to prevent the mdbitarray from invalidating
			// the underlying array.
			for (int r = 1; r <= rows; r++)
			{
				// Rows with no invalid bits are skipped without checking their columns.
				if (!invalidValues.HasRow(r))
					continue;

				// Cell values exist only for some rows, so a missing row yields a null value
				// rather than a lookup.
				bool hasRow = cellValues.HasRow(r);

				for (int c = 1; c <= cols; c++)
				{
					if (!invalidValues[r, c])
						continue;

					double x1, x2, y1, y2;

					// if the cell is merged, try to draw a better border around it

					// We cannot create the cell value on demand so we need to detect cells for which there were not values.
					//
					SpreadsheetCellValueInfo cellValue = hasRow ? cellValues[r, c] : null;

					if (null != cellValue && cellValue.IsMergedCell)
					{
						// If non of the cells to the left or above the current cell are part
						// of the merge region, the current cell is the top-left most cell in that 
						// merge region. So we only want to render the border for the merged region 
						// when the current cell is the top-left most cell.
						if (r > 1 && cellValues[r - 1, c] == cellValue ||
							c > 1 && cellValues[r, c - 1] == cellValue)
						{
							continue;
						}

						// A merged region's box comes from its start and end indices rather than
						// the single cell's positions.
						x1 = colScrollRegion.GetRelativeOffset(cellValue.StartColumnIndex, true, true) * zoomLevel + renderRect.X;
						x2 = colScrollRegion.GetRelativeOffset(cellValue.EndColumnIndex, false, true) * zoomLevel + renderRect.X;
						y1 = rowScrollRegion.GetRelativeOffset(cellValue.StartRowIndex, true, true) * zoomLevel + renderRect.Y;
						y2 = rowScrollRegion.GetRelativeOffset(cellValue.EndRowIndex, false, true) * zoomLevel + renderRect.Y;
					}
					else
					{
						x1 = colPositions[c - 1] + renderRect.X;
						x2 = colPositions[c] + renderRect.X;
						y1 = rowPositions[r - 1] + renderRect.Y;
						y2 = rowPositions[r] + renderRect.Y;
					}

					// The start edges are moved back one unit before snapping.
					x1 = dpi.SnapUp(x1 - 1) - x;
					y1 = dpi.SnapUp(y1 - 1) - y;
					x2 = dpi.SnapUp(x2) - x;
					y2 = dpi.SnapUp(y2) - y;

					// The ellipse extends 5 units past each side and 2 above and below, e.g. x1 =
					// 10, x2 = 60 gives x = 5 and width 60.
					g.DrawEllipse(penWidth, resourceId, colScrollRegion.PixelSizeX, x1 - 5, y1 - 2, (x2 - x1 + 10), (y2 - y1 + 4));
				}
			}
        }
	}
}
