/*
 * Draws a spreadsheet pane's cell borders in two passes: first the top and left borders of every
 * laid-out cell, then the diagonal borders, which land on top of them. At construction the layer
 * attaches one property-change listener to the pane and to the row and column scroll infos, and it
 * detaches that listener on unload. A change in scroll offset, or a new cell fill array on the
 * pane, makes the layer invalidate itself. Render reads border styles, colours and offsets from
 * the pane's CellFillArray and merged-cell identity from CellValueArray, turns relative item
 * positions into snapped device-pixel coordinates, and sends every stroke through
 * ISpreadsheetGraphics.DrawLine. No right or bottom border is drawn as such; each one comes out as
 * the left or top border of the next cell, so the first pass runs one step past the last visible
 * row and column.
 */
using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Collections;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Primitives;
using Infragistics.Portable;
using System.Drawing;
using Point = Infragistics.Portable.Point;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Border layer for a SpreadsheetPane view model. It is registered with the base under the
    /// PredefinedSpreadsheetLayers.CellBorders key and draws through an ISpreadsheetGraphics view.
    /// </summary>
    internal class SpreadsheetPaneCellBorderLayer : SpreadsheetRendererElementLayer<SpreadsheetPane>
    {
        /// <summary>
        /// One listener instance serves all three subscriptions. OnUnloadedOverride removes this
        /// same instance from the same three sources, so it is kept in a field rather than created
        /// again.
        /// </summary>
        private IPropertyChangeListener _listener;

        public SpreadsheetPaneCellBorderLayer(SpreadsheetPane pane, IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view)
            :
            base(pane, view, PredefinedSpreadsheetLayers.CellBorders)
        {
            // The listener is bound to this layer and passes each notification to
            // OnSubObjectPropertyChanged. That handler filters by sender and property name before
            // it invalidates.
            _listener = new PropertyChangeListener<SpreadsheetPaneCellBorderLayer>(this, OnSubObjectPropertyChanged);
            SpreadsheetUtilities.AddListener(pane, _listener);

            // Both scroll infos are watched, so a change in either the horizontal or the vertical
            // offset can trigger a redraw of the borders.
            SpreadsheetUtilities.AddListener(pane.ColumnScrollRegion.ScrollInfo, _listener);
            SpreadsheetUtilities.AddListener(pane.RowScrollRegion.ScrollInfo, _listener);
        }

        #region Base Class Overrides

        #region LayerType

        /// <summary>
        /// Tells the renderer this layer is a borders layer. The value does not depend on the layer
        /// key given to the base constructor.
        /// </summary>
        internal override RenderLayerType LayerType
        {
            get { return RenderLayerType.Borders; }
        }

        #endregion LayerType

        #region OnUnloadedOverride
        
        /// <summary>
        /// Undoes the three subscriptions made in the constructor, after the base unload logic has
        /// run. When ViewModel is null, nothing is removed.
        /// </summary>
        protected override void OnUnloadedOverride()
        {
            base.OnUnloadedOverride();

            if (null != this.ViewModel)
            {
                SpreadsheetUtilities.RemoveListener(this.ViewModel, _listener);
                SpreadsheetUtilities.RemoveListener(this.ViewModel.ColumnScrollRegion.ScrollInfo, _listener);
                SpreadsheetUtilities.RemoveListener(this.ViewModel.RowScrollRegion.ScrollInfo, _listener);
            }
        }

        #endregion OnUnloadedOverride

        #region RenderCache

        /// <summary>
        /// The layer keeps no cache of its own; it hands back the one owned by the pane's owner.
        /// ViewModel must already be set when this property is read.
        /// </summary>
        internal override SpreadsheetRenderCache RenderCache
        {
            get { return this.ViewModel.Owner.RenderCache; }
        }

        #endregion // RenderCache

        #region Render

        /// <summary>
        /// Paints the borders of the cells the pane currently lays out. renderRect.X and Y are
        /// added to every relative position. In the first pass elementDpiOffset is added to the
        /// coordinates through the negated scroll offsets. If either region has fewer than two item
        /// positions, nothing is drawn at all.
        /// </summary>
        internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
        {
            SpreadsheetPane pane = this.ViewModel;
            SpreadsheetCellRenderInfoArray cellFillArray = pane.CellFillArray;
            MDList<SpreadsheetCellValueInfo> cellValueArray = pane.CellValueArray;
            SpreadsheetColumnScrollRegion columnScrollRegion = pane.ColumnScrollRegion;
            SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;

            // The code reads these arrays as item edges. Entry i - 1 is the near edge of visible
            // item i (1-based), and entry i is its far edge, so there is one more entry than there
            // are fully bounded items.
            double[] rowPositions = rowScrollRegion.GetRelativeItemPositions(true);
            double[] columnPositions = columnScrollRegion.GetRelativeItemPositions(true);

            // Number of items that have both edges. Example: 3 visible rows give 4 positions, so
            // rowPositionsLength is 3.
            int rowPositionsLength = rowPositions.Length - 1;
            int columnPositionsLength = columnPositions.Length - 1;

            // zoomLevel only scales GetRelativeOffset results in the diagonal pass.
            // columnPixelSize sets the pen thickness of vertical and diagonal strokes, and
            // rowPixelSize that of horizontal ones.
            double zoomLevel = rowScrollRegion.ZoomLevel;
            double columnPixelSize = columnScrollRegion.PixelSizeX;
            double rowPixelSize = rowScrollRegion.PixelSizeY;

            // A region with one position or none has no complete item, so the whole render is
            // skipped.
            if (0 < rowPositionsLength && 0 < columnPositionsLength)
            {
                // One logical pixel in device units. Every fixed nudge below (one, two, three or
                // four pixels) is a multiple of it, so the corner joins scale with DPI. Example:
                // at a factor of 1.5, twoPixels is 3 and fourPixels is 6.
                double devicePerLogicalFactor = dpi.LogicalToDevicePixelFactor;
                // Taken off the far end of each top and left border, so the stroke stops short of
                // the next edge by whatever amount the graphics object reports for this DPI.
                double farPixelAdjust = g.GetFarPixelAdjustment(dpi);
                double twoPixels = devicePerLogicalFactor * 2;
                double threePixels = devicePerLogicalFactor * 3;
                double fourPixels = devicePerLogicalFactor * 4;

                // These are negated here and subtracted again below, so the net effect on
                // first-pass coordinates is to add elementDpiOffset.
                double scrollOffsetX = -elementDpiOffset.X;
                double scrollOffsetY = -elementDpiOffset.Y;

                Point pt1 = new Point();
                Point pt2 = new Point();

                // Used only in the single-stroke default styles: when half a pen is thicker than
                // one pixel step, the line is moved one step toward the cell.
                double pixelSizeX = columnScrollRegion.PixelSizeX;
                double pixelSizeY = columnScrollRegion.PixelSizeY;

                #region Vars used to optimize layer render
                double renderRectTop = renderRect.Y;
                double renderRectLeft = renderRect.X;

                // Equals the number of positions, one more than the number of bounded items. The
                // first pass runs up to this value inclusive. Its last row and last column lie
                // just past the visible area and carry the bottom border of the last row and the
                // right border of the last column as their own top and left borders.
                int countOfRowPerLogical = rowPositionsLength + 1;
                int countOfColumnPerLogical = columnPositionsLength + 1;
                #endregion

                // Set during the first pass when any visited cell has a diagonal. When none does,
                // the whole second pass is skipped.
                bool hasDiagonalBorders = false;

                // Each of the two strokes of a Double top or left border uses the Thin pen, and
                // half its thickness positions each stroke around the edge.
                double thinPenthickness = SpreadsheetUtilities.GetPenThickness(CellBorderPen.Thin, rowPixelSize);
                // Draw top and left borders first
                for (int rowIndex = 1; rowIndex <= countOfRowPerLogical; rowIndex++)
                {
                    // cellFillArray indices are 1-based and positions are 0-based, so position
                    // rowIndex - 1 is this row's top edge. SnapUp places the result on a device
                    // pixel.
                    double posOfThisTopRowInDevPixel = dpi.SnapUp(rowPositions[rowIndex - 1] + renderRectTop);
                    // The extra final row has no next position, so its top edge is reused. Its
                    // left borders are skipped anyway by the rowPositionsLength check below.
                    double posOfNextTopRowInDevPixel = rowIndex <= rowPositionsLength ? dpi.SnapUp(rowPositions[rowIndex] + renderRectTop) : posOfThisTopRowInDevPixel;


                    for (int columnIndex = 1; columnIndex <= countOfColumnPerLogical; columnIndex++)
                    {
                        // Left edge of this column, snapped the same way. For the extra final
                        // column this is the far edge of the last visible column.
                        double posOfThisLeftColumnInDevPixel = dpi.SnapUp(columnPositions[columnIndex - 1] + renderRectLeft);

                        // Neighbours are read at indices from 0 up to countOfRowPerLogical and
                        // countOfColumnPerLogical. The array must therefore hold one ring of
                        // entries around the visible cells.
                        SpreadsheetCellRenderInfo cell = cellFillArray[rowIndex, columnIndex];

                        // Only the fact is recorded here; diagonals are drawn after all the
                        // straight borders.
                        if (CellDiagonalBorder.None != cell.DiagonalBorders)
                        {
                            hasDiagonalBorders = true;
                        }

                        // Always draw the top border for the lower row.
                        if (CellBorderLineStyle.None != cell.TopBorderStyle && countOfColumnPerLogical > columnIndex)
                        {
                            double posOfNextLeftColumnInDevPixel = dpi.SnapUp(columnPositions[columnIndex] + renderRectLeft);
                            CellBorderLineStyle style = cell.TopBorderStyle;
                            
                            // Double needs corner joins and room around diagonals. SlantedDashDot
                            // is two strokes offset from each other. Every other style is one
                            // stroke with the mapped pen.
                            switch (style)
                            {
                                // Two thin strokes, two pixels apart, with the upper one a pixel
                                // plus half a pen above the row edge. Example at factor 1 with
                                // thin thickness 1, top 100 and no offsets: the upper stroke is
                                // centred at 98.5 and the lower at 100.5.
                                case CellBorderLineStyle.Double:
                                    {
                                        // Cell at [rowIndex - 1, columnIndex], directly above. Its
                                        // left border and diagonal decide how the upper stroke
                                        // ends.
                                        SpreadsheetCellRenderInfo thisRowPrevColumnCell = cellFillArray[rowIndex - 1, columnIndex];
                                        Color color = cell.TopBorderColor;
                                        double halfPenThickness = thinPenthickness / 2;

                                        pt1.X = posOfThisLeftColumnInDevPixel - scrollOffsetX + cell.LeftOffset * devicePerLogicalFactor;
                                        pt2.X = posOfNextLeftColumnInDevPixel - farPixelAdjust - scrollOffsetX - cell.RightOffset * devicePerLogicalFactor;

                                        pt1.Y = pt2.Y = posOfThisTopRowInDevPixel - (devicePerLogicalFactor + halfPenThickness + scrollOffsetY);

                                        // Top left corner
                                        bool topOfCellLeft = CellBorderLineStyle.Double == cellFillArray[rowIndex, columnIndex - 1].TopBorderStyle;
                                        // leftOfCell checks the cell above, leftOfCellBelow this
                                        // cell, leftOfCellAbove the cell above and to the right,
                                        // and leftOfCellAboveCurrent the right neighbour. Each one
                                        // asks whether that cell's left border is Double.
                                        bool leftOfCell = CellBorderLineStyle.Double == thisRowPrevColumnCell.LeftBorderStyle;
                                        bool leftOfCellBelow = CellBorderLineStyle.Double == cell.LeftBorderStyle;
                                        bool topOfCellBelow = CellBorderLineStyle.Double == cellFillArray[rowIndex, columnIndex + 1].TopBorderStyle;
                                        bool leftOfCellAbove = CellBorderLineStyle.Double == cellFillArray[rowIndex - 1, columnIndex + 1].LeftBorderStyle;
                                        bool leftOfCellAboveCurrent = CellBorderLineStyle.Double == cellFillArray[rowIndex, columnIndex + 1].LeftBorderStyle;

                                        // Start of the upper stroke: it moves one pixel left when
                                        // the cell above has a double left border. If only this
                                        // cell has one, it moves three pixels left, reaching out
                                        // to that vertical pair.
                                        if (leftOfCell)
                                        {
                                            pt1.X -= devicePerLogicalFactor;
                                        }
                                        else if (leftOfCellBelow)
                                        {
                                            pt1.X -= threePixels;
                                        }

                                        // The upper stroke's end is pulled back two pixels when
                                        // the cell above-right has a double left border.
                                        if (leftOfCellAbove)
                                        {
                                            pt2.X -= twoPixels;
                                        }


                                        // There's a diagnol border here. We need to prevent walking through the diagnol border
                                        if (CellBorderLineStyle.Double == thisRowPrevColumnCell.DiagonalBorderStyle)
                                        {
                                            // Cells of one merged region share a value info
                                            // object. A reference mismatch, or a null on either
                                            // side, means the two cells do not belong to one
                                            // merged cell, and only then is the stroke kept four
                                            // pixels clear of the diagonal in the cell above. Max
                                            // and Min can only shorten the stroke.
                                            bool topOfCellDiff = pane.CellValueArray[rowIndex - 1, columnIndex - 1] != pane.CellValueArray[rowIndex - 1, columnIndex]
                                                || pane.CellValueArray[rowIndex - 1, columnIndex - 1] == null
                                                || pane.CellValueArray[rowIndex - 1, columnIndex] == null;

                                            // The mask test matches any DiagonalBorders value that
                                            // contains the BottomLeftToTopRight bit, not just that
                                            // exact value.
                                            if (topOfCellDiff && CellDiagonalBorder.BottomLeftToTopRight == (thisRowPrevColumnCell.DiagonalBorders & CellDiagonalBorder.BottomLeftToTopRight))
                                            {
                                                pt1.X = System.Math.Max(pt1.X, posOfThisLeftColumnInDevPixel - scrollOffsetX + fourPixels);
                                            }

                                            bool topOfCellAboveDiff = pane.CellValueArray[rowIndex - 1, columnIndex + 1] != pane.CellValueArray[rowIndex - 1, columnIndex]
                                                || pane.CellValueArray[rowIndex - 1, columnIndex + 1] == null
                                                || pane.CellValueArray[rowIndex - 1, columnIndex] == null;

                                            if (topOfCellAboveDiff && CellDiagonalBorder.TopLeftToBottomRight == (thisRowPrevColumnCell.DiagonalBorders & CellDiagonalBorder.TopLeftToBottomRight))
                                            {
                                                pt2.X = System.Math.Min(pt2.X, posOfNextLeftColumnInDevPixel - scrollOffsetX - fourPixels);
                                            }
                                        }


                                        // Like every horizontal stroke here, this one takes its
                                        // pen thickness from rowPixelSize.
                                        g.DrawLine(CellBorderPen.Thin, color, rowPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);

                                        // X is reset for the lower stroke. pt1.Y still holds the
                                        // upper stroke's value and moves two pixels down.
                                        pt1.X = posOfThisLeftColumnInDevPixel - scrollOffsetX + cell.LeftOffset * devicePerLogicalFactor;
                                        pt2.X = posOfNextLeftColumnInDevPixel - farPixelAdjust - scrollOffsetX - cell.RightOffset * devicePerLogicalFactor;

                                        pt1.Y = pt2.Y = pt1.Y + twoPixels;


                                        // Start of the lower stroke: it moves one pixel left when
                                        // this cell has a double left border. Otherwise it moves
                                        // three pixels left when the cell above has one and the
                                        // left neighbour has no double top to join.
                                        if (leftOfCellBelow)
                                        {
                                            pt1.X -= devicePerLogicalFactor;
                                        }
                                        else if (!topOfCellLeft)
                                        {
                                            if (leftOfCell)
                                            {
                                                pt1.X -= threePixels;
                                            }
                                        }


                                        // The lower stroke's end is pulled back two pixels when
                                        // the right neighbour has a double left border.
                                        if (leftOfCellAboveCurrent)
                                        {
                                            pt2.X -= twoPixels;
                                        }


                                        // There's a diagnol border here. 
                                        if (CellBorderLineStyle.Double == cell.DiagonalBorderStyle)
                                        {
                                            // Same four-pixel clearance as for the upper stroke,
                                            // but measured against this cell's own Double diagonal
                                            // and comparing value infos within this row.
                                            bool topOfCellDiff = pane.CellValueArray[rowIndex, columnIndex - 1] != pane.CellValueArray[rowIndex, columnIndex]
                                                || pane.CellValueArray[rowIndex, columnIndex - 1] == null
                                                || pane.CellValueArray[rowIndex, columnIndex] == null;

                                            if (topOfCellDiff && CellDiagonalBorder.BottomLeftToTopRight == (cell.DiagonalBorders & CellDiagonalBorder.BottomLeftToTopRight))
                                            {
                                                pt1.X = System.Math.Max(pt1.X, posOfThisLeftColumnInDevPixel - scrollOffsetX + fourPixels);
                                            }

                                            bool topOfCellAboveDiff = pane.CellValueArray[rowIndex, columnIndex + 1] != pane.CellValueArray[rowIndex, columnIndex]
                                                || pane.CellValueArray[rowIndex, columnIndex + 1] == null
                                                || pane.CellValueArray[rowIndex, columnIndex] == null;

                                            if (topOfCellAboveDiff && CellDiagonalBorder.TopLeftToBottomRight == (cell.DiagonalBorders & CellDiagonalBorder.TopLeftToBottomRight))
                                            {
                                                pt2.X = System.Math.Min(pt2.X, posOfNextLeftColumnInDevPixel - scrollOffsetX - fourPixels);
                                            }
                                        }

                                        g.DrawLine(CellBorderPen.Thin, color, rowPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);
                                    }
                                    break;
                                // The outer pen stroke sits one pixel above the inner pen stroke.
                                // Both are placed using half the outer pen's thickness.
                                case CellBorderLineStyle.SlantedDashDot:
                                    {
                                        Color color = cell.TopBorderColor;
                                        double halfPenThickness = SpreadsheetUtilities.GetPenThickness(CellBorderPen.SlantedDashDotOuter, rowPixelSize) / 2;

                                        pt1.X = posOfThisLeftColumnInDevPixel - scrollOffsetX + cell.LeftOffset * devicePerLogicalFactor;
                                        pt2.X = posOfNextLeftColumnInDevPixel - farPixelAdjust - scrollOffsetX - cell.RightOffset * devicePerLogicalFactor;

                                        pt1.Y = pt2.Y = posOfThisTopRowInDevPixel - (halfPenThickness + scrollOffsetY) - devicePerLogicalFactor;

                                        g.DrawLine(CellBorderPen.SlantedDashDotOuter, color, rowPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);

                                        pt1.Y = pt2.Y = posOfThisTopRowInDevPixel - (halfPenThickness + scrollOffsetY);

                                        g.DrawLine(CellBorderPen.SlantedDashDotInner, color, rowPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);
                                    }
                                    break;
                                // The style is mapped to one pen and the line is centred half a
                                // pen above the row edge, so its lower side lies on that edge.
                                default:
                                    {
                                        CellBorderPen pen = SpreadsheetUtilities.ToCellBorderPen(cell.TopBorderStyle);
                                        Color color = cell.TopBorderColor;
                                        double halfPenThickness = SpreadsheetUtilities.GetPenThickness(pen, rowPixelSize) / 2;

                                        pt1.X = posOfThisLeftColumnInDevPixel - scrollOffsetX + cell.LeftOffset * devicePerLogicalFactor;
                                        pt2.X = posOfNextLeftColumnInDevPixel - farPixelAdjust - scrollOffsetX - cell.RightOffset * devicePerLogicalFactor;

                                        pt1.Y = pt2.Y = posOfThisTopRowInDevPixel - (halfPenThickness + scrollOffsetY);

                                        // When half the pen is wider than one vertical pixel step,
                                        // the line moves down by that step.
                                        if (halfPenThickness > pixelSizeY)
                                        {
                                            pt2.Y = pt1.Y = pt1.Y + pixelSizeY;
                                        }

                                        g.DrawLine(pen, color, rowPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);
                                    }
                                    break;
                            }
                        }


                        // Even merged cells have left borders.
                        if (CellBorderLineStyle.None != cell.LeftBorderStyle && rowIndex <= rowPositionsLength)
                        {
                            CellBorderLineStyle style = cell.LeftBorderStyle;
                            switch (style)
                            {
                                // Vertical counterpart of the double top: two thin strokes two
                                // pixels apart, the left one a pixel plus half a pen left of the
                                // column edge. The first stroke only gets clearance from
                                // diagonals; all corner adjustments are applied to the second.
                                case CellBorderLineStyle.Double:
                                    {
                                        // Cell at [rowIndex, columnIndex - 1], the left neighbour.
                                        // Its top border and diagonal shape both strokes.
                                        SpreadsheetCellRenderInfo thisColumnPrevRowCell = cellFillArray[rowIndex, columnIndex - 1];
                                        Color color = cell.LeftBorderColor;
                                        double halfPenThickness = thinPenthickness / 2;
                                        bool topOfCell = CellBorderLineStyle.Double == cell.TopBorderStyle;
                                        // leftOfCell checks the cell above. topOfThisPrevColumn
                                        // checks the left neighbour's top. The three Below flags
                                        // check the cell below (its top and its left) and the cell
                                        // below-left (its top).
                                        bool leftOfCell = CellBorderLineStyle.Double == cellFillArray[rowIndex - 1, columnIndex].LeftBorderStyle;

                                        bool topOfThisPrevColumn = CellBorderLineStyle.Double == thisColumnPrevRowCell.TopBorderStyle;
                                        bool topOfThisPrevColumnBelow = CellBorderLineStyle.Double == cellFillArray[rowIndex + 1, columnIndex].TopBorderStyle;
                                        bool leftOfCellBelow = CellBorderLineStyle.Double == cellFillArray[rowIndex + 1, columnIndex].LeftBorderStyle;
                                        bool topOfThisPrevColumnBelowL = CellBorderLineStyle.Double == cellFillArray[rowIndex + 1, columnIndex - 1].TopBorderStyle;


                                        pt1.X = pt2.X = posOfThisLeftColumnInDevPixel - (devicePerLogicalFactor + halfPenThickness + scrollOffsetX);

                                        pt2.Y = posOfNextTopRowInDevPixel - farPixelAdjust - scrollOffsetY - cell.BottomOffset * devicePerLogicalFactor;
                                        pt1.Y = posOfThisTopRowInDevPixel - scrollOffsetY + cell.TopOffset * devicePerLogicalFactor;
                                        // The span before any clamping is saved, so the second
                                        // stroke starts from it and not from the first stroke's
                                        // clamped ends.
                                        double startMaxTop = pt1.Y;
                                        double startMaxBottom = pt2.Y;

                                        // Keeps the first stroke two pixels clear of the left
                                        // neighbour's Double diagonal, at the top for
                                        // BottomLeftToTopRight and at the bottom for
                                        // TopLeftToBottomRight, when the two cells hold different
                                        // value infos.
                                        if (CellBorderLineStyle.Double == thisColumnPrevRowCell.DiagonalBorderStyle)
                                        {
                                            bool leftOfCellDiff = pane.CellValueArray[rowIndex, columnIndex - 1] != pane.CellValueArray[rowIndex, columnIndex]
                                                || pane.CellValueArray[rowIndex, columnIndex - 1] == null
                                                || pane.CellValueArray[rowIndex, columnIndex] == null;

                                            if (leftOfCellDiff && CellDiagonalBorder.BottomLeftToTopRight == (thisColumnPrevRowCell.DiagonalBorders & CellDiagonalBorder.BottomLeftToTopRight))
                                            {
                                                pt1.Y = System.Math.Max(pt1.Y, posOfThisTopRowInDevPixel + scrollOffsetY + twoPixels);
                                            }

                                            bool leftOfCellAboveDiff = pane.CellValueArray[rowIndex, columnIndex - 1] != pane.CellValueArray[rowIndex, columnIndex]
                                                || pane.CellValueArray[rowIndex, columnIndex - 1] == null
                                                || pane.CellValueArray[rowIndex, columnIndex] == null;

                                            if (leftOfCellAboveDiff && CellDiagonalBorder.TopLeftToBottomRight == (thisColumnPrevRowCell.DiagonalBorders & CellDiagonalBorder.TopLeftToBottomRight))
                                            {
                                                pt2.Y = System.Math.Min(pt2.Y, posOfNextTopRowInDevPixel - scrollOffsetY - twoPixels);
                                            }
                                        }

                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);

                                        // The second stroke sits two pixels to the right and goes
                                        // back to the saved span.
                                        pt1.X = pt2.X = pt2.X + twoPixels;
                                        pt1.Y = startMaxTop;
                                        pt2.Y = startMaxBottom;

                                        // Top end: with a double top on this cell and a negative
                                        // TopOffset, the stroke starts two pixels lower.
                                        // Otherwise, a double left on the cell above together with
                                        // a double top on the left neighbour starts it one pixel
                                        // higher. Otherwise, a double top on the left neighbour
                                        // with TopOffset not negative starts it two pixels higher.
                                        if (topOfCell)
                                        {
                                            // expand a pixel here
                                            if (cell.TopOffset < 0)
                                            {
                                                pt1.Y += twoPixels;
                                            }
                                        }
                                        else if (leftOfCell)
                                        {
                                            if (topOfThisPrevColumn)
                                            {
                                                pt1.Y -= devicePerLogicalFactor;
                                            }
                                        }
                                        else if (topOfThisPrevColumn && cell.TopOffset >= 0)
                                        {
                                            pt1.Y -= twoPixels;
                                        }
                                        
                                        
                                        // Bottom end: a double top on the cell below with a
                                        // negative BottomOffset ends the stroke two pixels higher.
                                        // When the cell below has no double top, a double top on
                                        // the cell below-left extends it two pixels down.
                                        if (topOfThisPrevColumnBelow)
                                        {
                                            // expand a pixel here
                                            if (cell.BottomOffset < 0)
                                            {
                                                pt2.Y -= twoPixels;
                                            }
                                        }
                                        else if (leftOfCellBelow)
                                        {
                                            if (topOfThisPrevColumnBelowL)
                                            {
                                                pt2.Y += twoPixels;
                                            }
                                        }
                                        else if (topOfThisPrevColumnBelowL)
                                        {
                                            pt2.Y += twoPixels;
                                        }


                                        // Clearance from this cell's own Double diagonal. It
                                        // applies only when a right neighbour exists within the
                                        // loop and that neighbour holds a different value info.
                                        if (CellBorderLineStyle.Double == cell.DiagonalBorderStyle)
                                        {
                                            if (columnIndex < countOfColumnPerLogical)
                                            {
                                                bool leftOfCellBelowDiff = pane.CellValueArray[rowIndex, columnIndex + 1] != pane.CellValueArray[rowIndex, columnIndex]
                                                || pane.CellValueArray[rowIndex, columnIndex + 1] == null
                                                || pane.CellValueArray[rowIndex, columnIndex] == null;

                                                if (leftOfCellBelowDiff && CellDiagonalBorder.TopLeftToBottomRight == (cell.DiagonalBorders & CellDiagonalBorder.TopLeftToBottomRight))
                                                {
                                                    pt1.Y = System.Math.Max(pt1.Y, posOfThisTopRowInDevPixel + scrollOffsetY + twoPixels);
                                                }

                                                bool leftOfCellAboveBelowDiff = pane.CellValueArray[rowIndex, columnIndex + 1] != pane.CellValueArray[rowIndex, columnIndex]
                                                || pane.CellValueArray[rowIndex, columnIndex + 1] == null
                                                || pane.CellValueArray[rowIndex, columnIndex] == null;

                                                if (leftOfCellAboveBelowDiff && CellDiagonalBorder.BottomLeftToTopRight == (cell.DiagonalBorders & CellDiagonalBorder.BottomLeftToTopRight))
                                                {
                                                    pt2.Y = System.Math.Min(pt2.Y, posOfNextTopRowInDevPixel - scrollOffsetY - twoPixels);
                                                }
                                            }
                                        }

                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);
                                    }
                                    break;
                                // Vertical counterpart of the slanted top border: the outer stroke
                                // lies one pixel left of the inner stroke, and both span the same
                                // height.
                                case CellBorderLineStyle.SlantedDashDot:
                                    {
                                        Color color = cell.LeftBorderColor;
                                        double halfPenThickness = SpreadsheetUtilities.GetPenThickness(CellBorderPen.SlantedDashDotOuter, columnPixelSize) / 2;

                                        pt1.X = pt2.X = posOfThisLeftColumnInDevPixel - (halfPenThickness + scrollOffsetX) - devicePerLogicalFactor;

                                        pt2.Y = posOfNextTopRowInDevPixel - farPixelAdjust - scrollOffsetY - cell.BottomOffset * devicePerLogicalFactor;
                                        pt1.Y = posOfThisTopRowInDevPixel - scrollOffsetY + cell.TopOffset * devicePerLogicalFactor;

                                        g.DrawLine(CellBorderPen.SlantedDashDotOuter, color, columnPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);

                                        pt1.X = pt2.X = posOfThisLeftColumnInDevPixel - (halfPenThickness + scrollOffsetX);

                                        g.DrawLine(CellBorderPen.SlantedDashDotInner, color, columnPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);
                                    }
                                    break;
                                // The style is mapped to one pen, centred half a pen left of the
                                // column edge so that its right side lies on the edge.
                                default:
                                    {
                                        CellBorderPen pen = SpreadsheetUtilities.ToCellBorderPen(cell.LeftBorderStyle);
                                        Color color = cell.LeftBorderColor;
                                        double halfPenThickness = SpreadsheetUtilities.GetPenThickness(pen, columnPixelSize) / 2;

                                        pt1.X = pt2.X = posOfThisLeftColumnInDevPixel - (halfPenThickness + scrollOffsetX);

                                        pt2.Y = posOfNextTopRowInDevPixel - farPixelAdjust - scrollOffsetY - cell.BottomOffset * devicePerLogicalFactor;
                                        pt1.Y = posOfThisTopRowInDevPixel - scrollOffsetY + cell.TopOffset * devicePerLogicalFactor;

                                        // When half the pen is wider than one horizontal pixel
                                        // step, the line moves right by that step.
                                        if (halfPenThickness > pixelSizeX)
                                        {
                                            pt2.X = pt1.X = pt1.X + pixelSizeX;
                                        }

                                        g.DrawLine(pen, color, columnPixelSize, pt1.X, pt1.Y, pt2.X, pt2.Y);
                                    }
                                    break;
                            }
                        }
                    }
                }

                // Draw the diagnonal borders in the second pass to make sure 
                // they are drawn on top of the top and left borders.
                if (hasDiagonalBorders)
                {
                    // Strict bounds: only visible cells with both edges are visited, so the extra
                    // row and column of the first pass are left out here.
                    for (int rowIndex = 1; rowIndex < countOfRowPerLogical; rowIndex++)
                    {
                        double posOfPreviousRowInDevPixel = dpi.SnapUp(rowPositions[rowIndex - 1] + renderRectTop);

                        for (int columnIndex = 1; columnIndex < countOfColumnPerLogical; columnIndex++)
                        {
                            SpreadsheetCellRenderInfo cell = cellFillArray[rowIndex, columnIndex];

                            if (CellDiagonalBorder.None != cell.DiagonalBorders)
                            {
                                // The condition below passes every cell with no value info or with
                                // a value that is not merged. A merged cell passes only at its
                                // first visible piece: the top-left visible cell, a top-row or
                                // first-column cell whose left or upper neighbour differs, or a
                                // cell whose upper and left neighbours both hold other values.
                                // Each merged region therefore draws its diagonal once.
                                SpreadsheetCellValueInfo cellValue = cellValueArray[rowIndex, columnIndex];
                                // Special case, when diagonal border crosses row or column boundaries.
                                if (cellValue == null || cellValue.IsMergedCell == false ||
                                    // cell in the top left corner 
                                    ((rowIndex == 1 && columnIndex == 1) ||
                                        // cell is in the top row of the merged cell
                                        (rowIndex == 1 && cellValueArray[rowIndex, columnIndex - 1] != cellValue) ||
                                        // cell is in the first column of the merged cell
                                        (columnIndex == 1 && cellValueArray[rowIndex - 1, columnIndex] != cellValue) ||
                                        // the left/top is not the same merged cell
                                        ((cellValueArray[rowIndex - 1, columnIndex] != cellValue) && (cellValueArray[rowIndex, columnIndex - 1] != cellValue))))
                                {
                                    // Starts one pixel lower when the top border is thicker than
                                    // one.
                                    double posMinY = posOfPreviousRowInDevPixel;
                                    if (1 < SpreadsheetUtilities.GetBorderThickness(cell.TopBorderStyle))
                                    {
                                        posMinY += devicePerLogicalFactor;
                                    }

                                    double posMinX = dpi.SnapUp(columnPositions[columnIndex - 1] + renderRectLeft);

                                    // This is a merged cell
                                    double posMaxX;
                                    double posMaxY;

                                    // For a merged cell the diagonal spans the whole merged
                                    // region. When the region continues above or to the left, its
                                    // start comes from the start row or column's GetRelativeOffset
                                    // scaled by zoomLevel, and the top-border adjustment is not
                                    // applied.
                                    if (null != cellValue && cellValue.IsMergedCell)
                                    {
                                        if (cellValueArray[rowIndex - 1, columnIndex] == cellValue)
                                        {
                                            // Top left corner cell.
                                            posMinY = dpi.SnapUp(rowScrollRegion.GetRelativeOffset(cellValue.StartRowIndex, true, true) * zoomLevel + renderRectTop);
                                        }

                                        if (cellValueArray[rowIndex, columnIndex - 1] == cellValue)
                                        {
                                            // Top left corner cell.
                                            posMinX = dpi.SnapUp(columnScrollRegion.GetRelativeOffset(cellValue.StartColumnIndex, true, true) * zoomLevel + renderRectLeft);
                                        }

                                        // An end column that is not among the visible positions
                                        // gives a negative index, and its far edge then comes from
                                        // GetRelativeOffset. Otherwise the far edge is position
                                        // index + 1, less at most two pixels for the left border
                                        // thickness of the cell after it.
                                        int endColItemRelativeIndex = columnScrollRegion.GetItemPositionIndexFromActualIndex(cellValue.EndColumnIndex);
                                        if (0 > endColItemRelativeIndex)
                                        {
                                            // If the merged cell is hidden then we use the columns relative position.
                                            posMaxX = columnScrollRegion.GetRelativeOffset(cellValue.EndColumnIndex, false, true) * zoomLevel + renderRectLeft;
                                        }
                                        else
                                        {
                                            posMaxX = columnPositions[endColItemRelativeIndex + 1] + renderRectLeft;
                                            posMaxX -= devicePerLogicalFactor * System.Math.Min(SpreadsheetUtilities.GetBorderThickness(
                                                cellFillArray[rowIndex, endColItemRelativeIndex + 1].LeftBorderStyle), 2);
                                        }

                                        // Rows work the same way, except that the following cell's
                                        // top border only takes off one pixel, and only when it is
                                        // thicker than one.
                                        int endRowItemRelativeIndex = rowScrollRegion.GetItemPositionIndexFromActualIndex(cellValue.EndRowIndex);
                                        if (0 > endRowItemRelativeIndex)
                                        {
                                            // If the merged cell is hidden then we use the columns relative pos
                                            posMaxY = rowScrollRegion.GetRelativeOffset(cellValue.EndRowIndex, false, true) * zoomLevel + renderRectTop;
                                        }
                                        else
                                        {
                                            posMaxY = rowPositions[endRowItemRelativeIndex + 1] + renderRectTop;
                                            if (1 < SpreadsheetUtilities.GetBorderThickness(cellFillArray[endRowItemRelativeIndex + 1, columnIndex].TopBorderStyle))
                                            {
                                                posMaxY -= devicePerLogicalFactor;
                                            }
                                        }
                                    }
                                    else
                                    {
                                        // Example at factor 1: with column edges 0, 64, 128,
                                        // columnIndex 1, and a right neighbour whose left border
                                        // has thickness 3, posMaxX = 64 - min(2, 3) = 62.
                                        posMaxX = columnPositions[columnIndex] + renderRectLeft;
                                        posMaxY = rowPositions[rowIndex] + renderRectTop;
                                        posMaxX -= devicePerLogicalFactor * System.Math.Min(2,
                                            SpreadsheetUtilities.GetBorderThickness(cellFillArray[rowIndex, columnIndex + 1].LeftBorderStyle));
                                        if (1 < SpreadsheetUtilities.GetBorderThickness(cellFillArray[rowIndex + 1, columnIndex].TopBorderStyle))
                                        {
                                            posMaxY -= devicePerLogicalFactor;
                                        }
                                    }

                                    // Convert the relative positions to absolute
                                    double maxX = dpi.SnapUp(posMaxX);
                                    // Both far ends are snapped here; posMinX and posMinY were
                                    // already snapped when they were computed.
                                    double maxY = dpi.SnapUp(posMaxY);

                                    // None draws nothing. Double is built from thin strokes. Every
                                    // other style draws one stroke for each diagonal direction.
                                    switch (cell.DiagonalBorderStyle)
                                    {
                                        case CellBorderLineStyle.None:
                                            break;
                                        // Each diagonal is a parallel pair of thin strokes, one
                                        // shifted four pixels in x at one end and the other
                                        // shifted one pixel in y at the other end.
                                        case CellBorderLineStyle.Double:
                                            {
                                                Color color = cell.DiagonalBorderColor;
                                                switch (cell.DiagonalBorders)
                                                {
                                                    case CellDiagonalBorder.TopLeftToBottomRight:
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + fourPixels, posMinY,
                                                            maxX, maxY - devicePerLogicalFactor);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX, posMinY + devicePerLogicalFactor,
                                                            maxX - fourPixels, maxY);
                                                        break;
                                                    case CellDiagonalBorder.BottomLeftToTopRight:
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX, maxY - devicePerLogicalFactor,
                                                            maxX - fourPixels - devicePerLogicalFactor, posMinY);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + fourPixels, maxY,
                                                            maxX, posMinY + devicePerLogicalFactor);
                                                        break;
                                                    // Both: each direction is split at the centre into
                                                    // segments that meet near the crossing, eight
                                                    // strokes in all. Example: a cell from 0,0 to 64,20
                                                    // at factor 1 has its centre at 32,10, and the first
                                                    // segment runs from 4,0 to 32,9.
                                                    case CellDiagonalBorder.Both:
                                                        // Top left to bottom right
                                                        double diffX = maxX - posMinX;
                                                        double diffY = maxY - posMinY;
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + fourPixels, posMinY,
                                                            posMinX + diffX / 2, posMinY + diffY / 2 - devicePerLogicalFactor);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + diffX / 2, posMinY + diffY / 2 - devicePerLogicalFactor,
                                                            maxX - fourPixels - devicePerLogicalFactor, posMinY);
                                                        // Bottom left to top right
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            maxX, posMinY + devicePerLogicalFactor,
                                                            posMinX + diffX / 2 + fourPixels, posMinY + diffY / 2);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + diffX / 2 + fourPixels, posMinY + diffY / 2,
                                                            maxX, maxY - devicePerLogicalFactor);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            maxX - fourPixels, maxY,
                                                            posMinX + diffX / 2, posMinY + diffY / 2 + devicePerLogicalFactor);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + diffX / 2, posMinY + diffY / 2 + devicePerLogicalFactor,
                                                            posMinX + fourPixels, maxY);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX, maxY - devicePerLogicalFactor,
                                                            posMinX + diffX / 2 - fourPixels, posMinY + diffY / 2);
                                                        g.DrawLine(CellBorderPen.Thin, color, columnPixelSize,
                                                            posMinX + diffX / 2 - fourPixels, posMinY + diffY / 2,
                                                            posMinX, posMinY + devicePerLogicalFactor);
                                                        break;
                                                    default:
                                                        break;
                                                }
                                            }
                                            break;
                                        default:
                                            {
                                                // SlantedDashDot uses a pen made for diagonals;
                                                // other styles map the same way as straight borders.
                                                // Each test below only excludes the other single
                                                // direction, so Both draws both lines.
                                                CellBorderPen pen = CellBorderLineStyle.SlantedDashDot == cell.DiagonalBorderStyle ? CellBorderPen.SlantedDashDotDiagonal : SpreadsheetUtilities.ToCellBorderPen(cell.DiagonalBorderStyle);
                                                Color color = cell.DiagonalBorderColor;
                                                if (CellDiagonalBorder.BottomLeftToTopRight != cell.DiagonalBorders)
                                                {
                                                    g.DrawLine(pen, color, columnPixelSize, posMinX, posMinY, maxX, maxY);
                                                }
                                                if (CellDiagonalBorder.TopLeftToBottomRight != cell.DiagonalBorders)
                                                {
                                                    g.DrawLine(pen, color, columnPixelSize, posMinX, maxY, maxX, posMinY);
                                                }
                                            }
                                            break;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        #endregion Render

        #endregion

        #region Methods

        #region OnSubObjectPropertyChanged

        /// <summary>
        /// Invalidates the render for two cases: an Offset change (or an unnamed one) reported by
        /// either scroll info, and a CellFillArray change reported by the pane itself. Every other
        /// notification, including those same names coming from other senders, is ignored.
        /// </summary>
        private void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            bool invalidateRender = false;

            // A null property name becomes the empty string, so it falls into the same case as
            // Offset.
            switch ( property ?? "" )
            {
                // Scroll position change - redraw
                case "":
                case "Offset":
                    {
                        if ( ( sender == this.ViewModel.RowScrollRegion.ScrollInfo ) || ( sender == this.ViewModel.ColumnScrollRegion.ScrollInfo ) )
                            invalidateRender = true;
                    }
                    break;

                // CellFill array changed - redraw
                case "CellFillArray":
                    {
                        if ( sender == this.ViewModel )
                            invalidateRender = true;
                    }
                    break;
            }

            if ( invalidateRender )
                this.InvalidateRender();
        }

        /// <summary>
        /// Takes the layer as its first argument and forwards to the instance handler. This
        /// signature suits a callback that is handed its owner instead of being bound to it.
        /// </summary>
        private static void OnSubObjectPropertyChanged(SpreadsheetPaneCellBorderLayer panel, object sender, string property, object extraInfo)
        {
            panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        #endregion // OnSubObjectPropertyChanged

        #endregion
    }
}
