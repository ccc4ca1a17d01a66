using System;

namespace Infragistics
{
    /// <summary>
    /// An animator used to animate grid rows during an expansion. The animator still
    /// extends the base class for grid view cell animator, however it will be overriding
    /// the methods and behaviors for it.
    /// </summary>
    public class CPGridRowExpansionAnimator : CPGridViewCellAnimator
    {
        private int _parentRowIndex;

        /// <summary>
        /// Creates an instance of the <see cref="CPGridRowExpansionAnimator"/> class.
        /// </summary>
        /// <param name="parentRowIndex">The index of the parent row that should be expanded.</param>
        public CPGridRowExpansionAnimator(int parentRowIndex)
        {
            _parentRowIndex = parentRowIndex;
        }

        /// <summary>
        /// A new row's cells start at the parent row's top, clipped to the parent's height, so they
        /// appear to slide out from under it. A separator starts just below the parent row.
        /// </summary>
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            if (cell.Path.SectionIndex >= 0)
            {
                var section = (CPGridSectionInfo)engine.Sections[cell.Path.SectionIndex];

                var y = section.GetRowTop(_parentRowIndex);
                var height = section.GetRowHeight(_parentRowIndex);

                bool isSeparator = cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX;

                double top = isSeparator ? y + height : y;
                double hOffset = isSeparator ? cell.FrameH : Math.Min(cell.FrameH, height);

                engine.MeasureCell(cell, cell.FrameX, top, cell.FrameW, hOffset);
            }
        }

        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            base.AddCellBeingRemoved(engine, cell);

            var section = cell.Path.SectionIndex >= 0 ? (CPGridSectionInfo)engine.Sections[cell.Path.SectionIndex] : null;
            if (section != null)
            {
                // Cells being removed are stored at their own row's top; a separator sits at that
                // row's bottom.
                var rowy = section.GetRowTop(cell.Path.RowIndex);

                if (cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX)
                {
                    rowy += section.GetRowHeight(cell.Path.RowIndex);
                }

                cell.StoreFrame(cell.FrameX, rowy, cell.FrameW, cell.FrameH);
            }
        }

        /// <summary>
        /// Used when the grid is gettings its cells layed out, specifically adjusting the current
        /// grid cell measure. This is used to adjust the cell to be found on top and to respect changes focus
        /// about the grid view.
        /// </summary>
        /// <param name="engine"></param>
        /// <param name="cell"></param>
        /// <param name="prevX"></param>
        /// <param name="prevY"></param>
        /// <param name="prevW"></param>
        /// <param name="prevH"></param>
        public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
        {
            base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);

            if (cell.Path.RowIndex == _parentRowIndex)
            {
                // The parent row is brought to the front so that the animating rows pass
                // underneath it.
                cell.BringToFront();
            }
        }
    }

    /// <summary>
    /// An animator used to animate grid rows during an expansion. The animator still
    /// extends the base class for grid view cell animator, however it will be overriding
    /// the methods and behaviors for it.
    /// </summary>
    public class CPGridRowCollapseAnimator : CPGridViewCellAnimator
    {
        private int _parentRowIndex;

        /// <summary>
        /// Creates an instance of the <see cref="CPGridRowCollapseAnimator"/> class.
        /// </summary>
        /// <param name="parentRowIndex">The index of the parent row that should be collapsed.</param>
        public CPGridRowCollapseAnimator(int parentRowIndex)
        {
            _parentRowIndex = parentRowIndex;
        }
        /// <summary>
        /// Cells appearing during a collapse are pushed down by the combined height of removed rows
        /// above them. Each row is counted once, keyed by section and row.
        /// </summary>
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            double top = cell.FrameY;

            double offsetToDeduct = 0;

            if (CellsBeingRemoved != null)
            {
                var parentRowRemoved = new CPDictionary();

                for (int j = CellsBeingRemoved.Count, i = 0; i < j; i++)
                {
                    CPGridViewCellBase removedCell = (CPGridViewCellBase)CellsBeingRemoved[i];
                    // Once any height has been counted, every later removed cell adds to the
                    // offset regardless of its position, so this result depends on the order of
                    // CellsBeingRemoved.
                    if (offsetToDeduct > 0 || removedCell.Path.SectionIndex < cell.Path.SectionIndex || (removedCell.Path.SectionIndex == cell.Path.SectionIndex && removedCell.Path.RowIndex <= cell.Path.RowIndex))
                    {
                        string pathId = removedCell.Path.SectionIndex + "_" + removedCell.Path.RowIndex;
                        if (!parentRowRemoved.ContainsKey(pathId))
                        {
                            parentRowRemoved[pathId] = pathId;

                            offsetToDeduct += removedCell.CurrentHeight;
                        }
                    }
                }
               
                if (offsetToDeduct == 0)
                {
                    // If no removed row lies above, the cell starts just above the visible scroll
                    // position.
                    top = cell.GridView.GetContentOffsetY() - cell.FrameH;
                }
            }

            top += offsetToDeduct;

            engine.MeasureCell(cell, cell.FrameX, top, cell.FrameW, cell.FrameH);
        }

        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            base.AddCellBeingRemoved(engine, cell);

            // A positive scroll shift is compensated first, so that removed cells stay where they
            // appear on screen.
            if (DifferenceInVerticalScrollPosition > 0)
            {
                engine.MeasureCell(cell, cell.FrameX, cell.FrameY - DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }

            var section = cell.Path.SectionIndex >= 0 ? (CPGridSectionInfo)engine.Sections[cell.Path.SectionIndex] : null;
            if (section != null)
            {
                var y = section.GetRowTop(_parentRowIndex);
                var height = section.GetRowHeight(_parentRowIndex);

                bool isSeparator = cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX;

                double top = isSeparator ? y + height : y;
                double hOffset = isSeparator ? cell.FrameH : Math.Min(cell.FrameH, height);

                // The stored end frame collapses the cell into the parent row, matching the start
                // frame the expansion animator uses.
                cell.StoreFrame(cell.FrameX, top, cell.FrameW, hOffset);
            }
        }

        /// <summary>
        /// Used when the grid is gettings its cells layed out, specifically adjusting the current
        /// grid cell measure. This is used to adjust the cell to be found on top and to respect scroll positionings
        /// about the grid view.
        /// </summary>
        /// <param name="engine"></param>
        /// <param name="cell"></param>
        /// <param name="prevX"></param>
        /// <param name="prevY"></param>
        /// <param name="prevW"></param>
        /// <param name="prevH"></param>
        public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
        {
            base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);

            if (cell.Path.RowIndex == _parentRowIndex)
            {
                cell.BringToFront();
            }

            if (DifferenceInVerticalScrollPosition != 0)
            {
                engine.MeasureCell(cell, cell.FrameX, prevY - DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }
        }
    }
}
