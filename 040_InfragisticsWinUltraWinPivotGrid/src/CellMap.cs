/*
 * Maps grid cell coordinates to pixel rectangles and works out the scroll positions that make a
 * cell fully visible. The constructor takes a snapshot of the row height and of each column's x
 * offset and width. The map therefore reflects the layout at the time it is built.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid
{
    namespace Internal
    {
        internal class CellMap
        {
            /// <summary>
            /// Every row gets the same height, taken from the metrics' RowHeaderHeight.
            /// </summary>
            int rowHeight;
            /// <summary>
            /// For each column, Item1 is the x offset and Item2 the width, as the indexer reads
            /// them.
            /// </summary>
            Tuple<int, int>[] columnWidths;

            // display properties
            Size gridSize = Size.Empty;

            internal CellMap(UltraPivotGrid control)
            {
                rowHeight = control.Metrics.RowHeaderHeight;
                columnWidths = Metrics.GetColumnWidths(control);

                // Width counts columns and Height counts rows; the indexer treats them as the
                // valid range.
                gridSize = new Size(columnWidths.Length, control.Rows.Count);
            }

            public Rectangle this[Data.PivotGridCell.SimpleCell cell]
            {
                get { return this[cell.Row, cell.Column]; }
            }

            public Rectangle this[int row, int col]
            {
                get 
                {
                    // Coordinates at or past the grid size return Rectangle.Empty instead of
                    // failing on the array index.
                    if (row >= gridSize.Height ||
                        col >= gridSize.Width)
                        return Rectangle.Empty;
                    Tuple<int, int> xWidth = columnWidths[col];
                    // Rows are stacked evenly: with a row height of 20, row 3 starts at y = 60.
                    int y = row * rowHeight;
                    int x = xWidth.Item1; 
                    int width = xWidth.Item2; 
                    int height = rowHeight; 
                    
                    return new Rectangle(x, y, width, height);
                }
            }

            private static Rectangle GetViewBounds(Size viewSize, Point scrollPos)
            {
                return new Rectangle(scrollPos.X, scrollPos.Y, viewSize.Width, viewSize.Height);
            }

            public bool IsInView(int row, int col, Size viewSize, Point scrollPos)
            {
                Rectangle bounds = this[row, col];
                return IsInView(bounds, viewSize, scrollPos);
            }

            /// <summary>
            /// A cell counts as in view only when it lies wholly inside the view rectangle at the
            /// scroll position. A partly visible cell returns false.
            /// </summary>
            public bool IsInView(Rectangle bounds, Size viewSize, Point scrollPos)
            {
                Rectangle viewBounds = GetViewBounds(viewSize, scrollPos);
                if (bounds.X < viewBounds.Left ||
                    bounds.Right > viewBounds.Right ||
                    bounds.Y < viewBounds.Top ||
                    bounds.Bottom > viewBounds.Bottom)
                {
                    return false;
                }
                return true;
            }

            /// <summary>
            /// Returns null when the cell is already fully visible, otherwise the scroll position
            /// to use. A cell that overflows left or top is aligned to the near edge; one that
            /// overflows right or bottom is aligned to the far edge.
            /// </summary>
            public Point? BringIntoView(int row, int col, Size viewSize, Point scrollPos, Orientation? orientation = null)
            {
                Rectangle bounds = this[row, col];
                if (IsInView(bounds, viewSize, scrollPos))
                {
                    return null;
                }

                // cell bounds are not in the scroll view
                Rectangle viewBounds = GetViewBounds(viewSize, scrollPos);

                int xScr = viewBounds.X;
                int yScr = viewBounds.Y;

                if (bounds.Left < viewBounds.Left)
                {
                    xScr = bounds.Left;
                }
                else if (bounds.Right > viewBounds.Right)
                {
                    // Puts the cell's right edge on the view's right edge. Example: view width
                    // 100, scroll X 0 and a cell at x 150 with width 40 give 150 - (100 - 40) =
                    // 90, so the view then spans 90 to 190.
                    xScr = bounds.Left - (viewSize.Width - bounds.Width);
                }

                if (bounds.Top < viewBounds.Top)
                {
                    yScr = bounds.Top;
                }
                else if (bounds.Bottom > viewBounds.Bottom)
                {
                    yScr = bounds.Top - (viewSize.Height - bounds.Height);
                }

                int xNew = xScr;
                int yNew = yScr;

                // Horizontal changes only the x scroll and keeps the current y; Vertical does the
                // opposite; null applies both.
                if (orientation != null)
                {
                    switch (orientation.Value)
                    {
                        case Orientation.Horizontal:
                            yNew = scrollPos.Y;
                            break;
                        case Orientation.Vertical:
                            xNew = scrollPos.X;
                            break;
                    }

                }


                return new Point(xNew, yNew);
            }
        }
    }
}
