/*
 * Paints the cell fills and conditional-format data bars for one spreadsheet pane as a background
 * render layer. The constructor subscribes one property-change listener to the pane and to the row
 * and column scroll infos, and unloading removes that same listener from the same three sources.
 * When one of those sources reports a scroll offset change or a new cell fill array, the layer
 * invalidates itself. Render then walks the visible grid, turns each cell's bounds into snapped
 * device coordinates, fills the background and draws any data bar with its axis and border.
 */
using System;
using Infragistics;
using Infragistics.Controls.Primitives;
using Infragistics.Portable;
using Infragistics.Documents.Excel;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Util;
using Infragistics.Documents.Excel.ConditionalFormatting;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// The pane is the view model; its scroll regions supply the offsets and its fill and value
    /// arrays supply what to draw.
    /// </summary>
    internal class SpreadsheetPaneCellBackgroundLayer : SpreadsheetRendererElementLayer<SpreadsheetPane>
    {
        /// <summary>
        /// A single listener instance is kept so that exactly the object added in the constructor
        /// can be removed in OnUnloadedOverride.
        /// </summary>
        private IPropertyChangeListener _listener;

        public SpreadsheetPaneCellBackgroundLayer(SpreadsheetPane pane, IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view)
            : base(pane, view, PredefinedSpreadsheetLayers.CellBackgrounds)
        {
            _listener = new PropertyChangeListener<SpreadsheetPaneCellBackgroundLayer>(this, OnSubObjectPropertyChanged, false);
            SpreadsheetUtilities.AddListener(pane, _listener, true);
            SpreadsheetUtilities.AddListener(pane.ColumnScrollRegion.ScrollInfo, _listener, true);
            SpreadsheetUtilities.AddListener(pane.RowScrollRegion.ScrollInfo, _listener, true);

        }

        internal override RenderLayerType LayerType { get { return RenderLayerType.Background; } }

        /// <summary>
        /// The pane can be null by this point, so the listener removal is guarded.
        /// </summary>
        protected override void OnUnloadedOverride()
        {
            base.OnUnloadedOverride();

            if (this.ViewModel != null)
            {
                SpreadsheetUtilities.RemoveListener(this.ViewModel, _listener);
                SpreadsheetUtilities.RemoveListener(this.ViewModel.ColumnScrollRegion.ScrollInfo, _listener);
                SpreadsheetUtilities.RemoveListener(this.ViewModel.RowScrollRegion.ScrollInfo, _listener);
            }
        }

        /// <summary>
        /// The cache comes from the pane's owner, so it is shared with whatever else that owner
        /// renders, not held per layer.
        /// </summary>
        internal override SpreadsheetRenderCache RenderCache { get { return this.ViewModel.Owner.RenderCache; } }

        /// <summary>
        /// Draws one fill rectangle per visible cell, or per merged range, that has a background,
        /// and one data bar per cell that has bar info. Nothing is drawn when there are no visible
        /// rows or columns or no cell value array.
        /// </summary>
        internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
        {
            SpreadsheetPane pane = this.ViewModel;

            SpreadsheetCellRenderInfoArray cellFillArray = pane.CellFillArray;
            MDList<SpreadsheetCellValueInfo> cellValueArray = pane.CellValueArray;

            SpreadsheetColumnScrollRegion columnScrollRegion = pane.ColumnScrollRegion;
            SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;
            // The arrays hold item boundaries, so N visible items give N+1 entries; the counts
            // below subtract one. For example, boundaries {0, 20, 40} give two rows.
            double[] rowOffsets = rowScrollRegion.GetRelativeItemPositions(true, false);
            double[] columnOffsets = columnScrollRegion.GetRelativeItemPositions(true, false);
            int rowCount = rowOffsets.Length - 1;
            int columnCount = columnOffsets.Length - 1;
            double zoomLevel = rowScrollRegion.ZoomLevel;

            if (rowCount > 0 && columnCount > 0 && cellValueArray != null)
            {
                double logicalDpi = dpi.LogicalToDevicePixelFactor;
                double logicalDpiHalf = logicalDpi / 2;

                // The element's device offset is negated here and subtracted after each snap,
                // which in effect adds the offset to every snapped coordinate.
                double incrementXAdjust = -elementDpiOffset.X;
                double incrementYAdjust = -elementDpiOffset.Y;

                double pixelSizeX = rowScrollRegion.PixelSizeX;

                // Cells are addressed from 1 to the visible count in both arrays; boundary y-1 is
                // a cell's top edge and boundary y is its bottom edge.
                for (int y = 1; y <= rowCount; y++)
                {
                    bool rowHasCell = cellValueArray.HasRow(y);
                    for (int x = 1; x <= columnCount; x++)
                    {
                        SpreadsheetCellRenderInfo cell = cellFillArray[y, x];
                        CellFill fill = cell.Background;
                        CellDataBarInfo dataBarInfo = cell.DataBarInfo;
                        if (fill != null || dataBarInfo != null)
                        {
                            double left;
                            double right;
                            double top;
                            double bottom;
                            SpreadsheetCellValueInfo cellValue = rowHasCell ? cellValueArray[y, x] : null;
                            if (cellValue != null && cellValue.IsMergedCell)
                            {
                                // A merged range is painted once, from the cell that has neither
                                // its upper nor its left neighbour in the same range. Every other
                                // covered cell is skipped so the range's fill is not painted
                                // repeatedly.
                                if (y > 1 && cellValueArray[y - 1, x] == cellValue
                                    || x > 1 && cellValueArray[y, x - 1] == cellValue)
                                {
                                    continue;
                                }

                                // Merged bounds come from the whole range's start and end indexes
                                // scaled by zoom, so the fill still covers parts of the range that
                                // lie outside the visible boundary arrays.
                                left = columnScrollRegion.GetRelativeOffset(cellValue.StartColumnIndex, true, true) * zoomLevel + renderRect.X;
                                right = columnScrollRegion.GetRelativeOffset(cellValue.EndColumnIndex, false, true) * zoomLevel + renderRect.X;
                                top = rowScrollRegion.GetRelativeOffset(cellValue.StartRowIndex, true, true) * zoomLevel + renderRect.Y;
                                bottom = rowScrollRegion.GetRelativeOffset(cellValue.EndRowIndex, false, true) * zoomLevel + renderRect.Y;
                            }
                            else
                            {
                                left = columnOffsets[x - 1] + renderRect.X;
                                right = columnOffsets[x] + renderRect.X;
                                top = rowOffsets[y - 1] + renderRect.Y;
                                bottom = rowOffsets[y] + renderRect.Y;
                            }

                            // Unsnapped bounds are kept because data bars measure their positions
                            // from them, not from the fill rectangle adjusted below.
                            double originalLeft = left;
                            double originalRight = right;
                            double originalTop = top;
                            double originalBottom = bottom;

                            left = dpi.SnapUp(left) - incrementXAdjust;
                            right = dpi.SnapUp(right) - incrementXAdjust;
                            top = dpi.SnapUp(top) - incrementYAdjust;
                            bottom = dpi.SnapUp(bottom) - incrementYAdjust;


                            // Each fill reaches one device pixel up and left past its boundary so
                            // that it covers the grid line position.
                            left -= logicalDpi;
                            top -= logicalDpi;

                            // For ordinary cells the bottom or right edge is pulled back a pixel
                            // when the neighbouring cell also has a fill. That neighbour's top or
                            // left edge reaches back by a pixel, so the two fills meet instead of
                            // overlapping.
                            if (cellValue == null || cellValue.IsMergedCell == false)
                            {
                                if (y != rowCount - 1)
                                {
                                    bool hasEntryInBelowCell = cellFillArray[y + 1, x].Background != null;
                                    if (hasEntryInBelowCell)
                                    {
                                        bottom -= logicalDpi;
                                    }
                                }

                                if (x != columnCount - 1)
                                {
                                    bool hasEntryInRightCell = cellFillArray[y, x + 1].Background != null;
                                    if (hasEntryInRightCell)
                                    {
                                        right -= logicalDpi;
                                    }
                                }
                            }

                            if (fill != null)
                            {
                                // Width and height are clamped at zero in case the pixel
                                // adjustments cross the edges of a very narrow cell.
                                g.FillRectangle(fill, left, top, Math.Max(right - left, 0), Math.Max(bottom - top, 0));
                            }

                            if (dataBarInfo != null)
                            {
                                // Data bars start again from the raw cell bounds, inset by two
                                // device pixels on each side; a cell narrower than that inset gets
                                // no bar.
                                left = originalLeft;
                                right = originalRight;
                                top = originalTop;
                                bottom = originalBottom;

                                // Enough space for data bars?
                                left += logicalDpi * 2;
                                right -= logicalDpi * 2;
                                if (left < right)
                                {
                                    bool hasBarAxis = dataBarInfo.AxisColor != null;
                                    double barAxisDevicePosition = 0;

                                    bool invertNegativeBars = dataBarInfo.Direction == CellDataBarDirection.RightToLeft;

                                    if (hasBarAxis)
                                    {
                                        // AxisPosition is a fraction of the inset width, measured
                                        // from the right edge when the direction is right to left.
                                        // With a width of 100 and an axis position of 0.25, the
                                        // axis sits 25 from the left edge, or 25 from the right
                                        // edge in the right-to-left case.
                                        double barAxisPosition = (right - left) * dataBarInfo.AxisPosition;
                                        barAxisDevicePosition = dpi.SnapUp(
                                            invertNegativeBars ? right - barAxisPosition : left + barAxisPosition) - incrementXAdjust;
                                        // The dashed axis is shifted half a device pixel so it is
                                        // centred on the snapped position and spans the full inset
                                        // cell height.
                                        g.DrawLine(CellBorderPen.Dashed, dataBarInfo.AxisColor, pixelSizeX, barAxisDevicePosition - logicalDpiHalf,
                                            dpi.SnapUp(top) - incrementYAdjust, barAxisDevicePosition - logicalDpiHalf, dpi.SnapUp(bottom) - incrementYAdjust);
                                    }

                                    // The bar itself is inset one pixel at the top and three at
                                    // the bottom, and is skipped when the cell is too short for
                                    // that.
                                    top += logicalDpi;
                                    bottom -= logicalDpi * 3;
                                    if (top < bottom)
                                    {
                                        // Get the snapped top/bottom positions
                                        top = dpi.SnapUp(top) - incrementYAdjust;
                                        bottom = dpi.SnapUp(bottom) - incrementYAdjust;

                                        // Only show the axis lines if we are drawing both the in-positive and 
                                        // in-negative data bars
                                        bool showBarAxisPosition = hasBarAxis && dataBarInfo.BarPositionTo > dataBarInfo.BarPositionFrom;

                                        double barPositionToDevicePosition, barPositionFromDevicePosition;
                                        // The "To" variable receives the bar's left device edge
                                        // and the "From" variable its right edge. Left to right,
                                        // the bar runs from left+width*BarPositionFrom to
                                        // left+width*BarPositionTo. Right to left, it runs from
                                        // right-width*BarPositionTo to
                                        // right-width*BarPositionFrom. With left 10, right 110,
                                        // From 0.2 and To 0.7, that gives 30 to 80 left to right,
                                        // or 40 to 90 right to left, before snapping. An end lying
                                        // on a drawn axis is placed one pixel off the axis so the
                                        // bar stays clear of the line.
                                        barPositionToDevicePosition = invertNegativeBars
                                            ? (showBarAxisPosition && dataBarInfo.BarPositionTo == dataBarInfo.AxisPosition)
                                                ? barAxisDevicePosition + logicalDpi
                                                : dpi.SnapUp(right - (right - left) * dataBarInfo.BarPositionTo) - incrementXAdjust
                                            : (showBarAxisPosition && dataBarInfo.BarPositionFrom == dataBarInfo.AxisPosition)
                                                ? barAxisDevicePosition + logicalDpi
                                                : dpi.SnapUp(left + (right - left) * dataBarInfo.BarPositionFrom) - incrementXAdjust;
                                        barPositionFromDevicePosition
                                            = invertNegativeBars
                                            ? (showBarAxisPosition && dataBarInfo.BarPositionFrom == dataBarInfo.AxisPosition)
                                                ? barAxisDevicePosition - logicalDpi
                                                : dpi.SnapUp(right - (right - left) * dataBarInfo.BarPositionFrom) - incrementXAdjust
                                            : (showBarAxisPosition && dataBarInfo.BarPositionTo == dataBarInfo.AxisPosition)
                                                ? barAxisDevicePosition - logicalDpi
                                                : dpi.SnapUp(left + (right - left) * dataBarInfo.BarPositionTo) - incrementXAdjust;

                                        // Bars narrower than one device pixel are not drawn at
                                        // all, neither fill nor border.
                                        if (barPositionFromDevicePosition - barPositionToDevicePosition >= logicalDpi)
                                        {
                                            if (dataBarInfo.BarColor != null)
                                            {
                                                WorkbookColorInfo gradientStartColor;
                                                WorkbookColorInfo gradientEndColor;
                                                // With a gradient, the usual order is bar colour at
                                                // the start and white at the end. When the bar's end
                                                // touching the axis is the one that would get white,
                                                // the two colours are swapped so the bar colour sits
                                                // against the axis. For a right-to-left bar the same
                                                // rule is tested on BarPositionFrom and applied in
                                                // reverse order.
                                                if (dataBarInfo.BarFillType == DataBarFillType.Gradient)
                                                {
                                                    if (invertNegativeBars)
                                                    {
                                                        gradientEndColor = showBarAxisPosition && dataBarInfo.BarPositionFrom == dataBarInfo.AxisPosition
                                                            ? WhiteColor
                                                            : dataBarInfo.BarColor;

                                                        gradientStartColor = showBarAxisPosition && dataBarInfo.BarPositionFrom == dataBarInfo.AxisPosition
                                                            ? dataBarInfo.BarColor
                                                            : WhiteColor;
                                                    }
                                                    else
                                                    {
                                                        gradientStartColor = showBarAxisPosition && dataBarInfo.BarPositionTo == dataBarInfo.AxisPosition
                                                            ? WhiteColor
                                                            : dataBarInfo.BarColor;

                                                        gradientEndColor = showBarAxisPosition && dataBarInfo.BarPositionTo == dataBarInfo.AxisPosition
                                                            ? dataBarInfo.BarColor
                                                            : WhiteColor;
                                                    }
                                                }
                                                else
                                                {
                                                    // A solid fill simply uses the bar colour for both
                                                    // ends of the gradient call.
                                                    gradientEndColor = gradientStartColor = dataBarInfo.BarColor;
                                                }

                                                g.FillRectangle(gradientStartColor, gradientEndColor, true,
                                                    barPositionToDevicePosition, top, barPositionFromDevicePosition - barPositionToDevicePosition, bottom - top);
                                            }

                                            if (dataBarInfo.BarBorder != null)
                                            {
                                                // The border is offset half a pixel inward from the
                                                // top and left and made one pixel shorter, so a thin
                                                // line at that position stays within the filled bar
                                                // area.
                                                g.DrawRectangle(CellBorderPen.Thin, dataBarInfo.BarBorder, pixelSizeX,
                                                    barPositionToDevicePosition - logicalDpiHalf, top + logicalDpiHalf,
                                                    barPositionFromDevicePosition - barPositionToDevicePosition, bottom - top - logicalDpi);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Opaque white, the colour that gradient data bars fade to or from.
        /// </summary>
        static readonly WorkbookColorInfo WhiteColor = new WorkbookColorInfo(System.Drawing.Color.FromArgb(255, 255, 255, 255));

        /// <summary>
        /// Only row or column scroll offset changes and cell fill array changes lead to a redraw;
        /// any other property is ignored. A null or empty property name counts as an offset change,
        /// but only when it comes from a scroll info.
        /// </summary>
        private void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            bool invalidateRender = false;
            switch (property)
            {
                case null:
                case "":
                case "Offset":
                    if (sender == ViewModel.RowScrollRegion.ScrollInfo || sender == ViewModel.ColumnScrollRegion.ScrollInfo)
                    {
                        invalidateRender = true;
                    }
                    break;

                // A new cell fill array counts only when the pane itself raises it.
                case "CellFillArray":
                    if (sender == ViewModel)
                        invalidateRender = true;
                    break;
            }

            if (invalidateRender)
                InvalidateRender();
        }

        /// <summary>
        /// Static overload that receives the layer as its first argument and forwards to the
        /// instance handler.
        /// </summary>
        private static void OnSubObjectPropertyChanged(SpreadsheetPaneCellBackgroundLayer panel, object sender, string property, object extraInfo) { panel.OnSubObjectPropertyChanged(sender, property, extraInfo); }
    }
}
