using System;

namespace Infragistics
{
#if NETFX_CORE
    using Windows.UI.Xaml;
    using Windows.UI.Xaml.Controls;
#else
	using System.Windows;
#endif
    public class CPGridViewCellSectionCollapseAnimator : CPGridViewCellAnimator
    {
        private CPCellPath _collapseToPath;
        private int _section;

        public CPGridViewCellSectionCollapseAnimator(int section) : base()
        {
            this._section = section;
        }

        public static CPGridViewCellSectionCollapseAnimator CreateForPath(CPCellPath expandFromPath)
        {
            CPGridViewCellSectionCollapseAnimator obj = new CPGridViewCellSectionCollapseAnimator(-1);
            obj._collapseToPath = expandFromPath;
            return obj;
        }

        /* virtual */
        public override double AdjustVerticalScrollPosition(CPGridViewLayoutEngine engine, CPGridView grid, double prevContentOffsetY)
        {
            CPCellPath path = this._collapseToPath ?? new CPCellPath(CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX, this._section, 0);

            CPGridViewCellBase headerCell = grid.CellAtPath(path);
            if (headerCell == null || (headerCell.FrameY != prevContentOffsetY))
            {
                return base.AdjustVerticalScrollPosition(engine, grid, prevContentOffsetY);
            }

            double contentOffset;
            if (this._collapseToPath != null)
            {
                contentOffset = ((CPGridSectionInfo)engine.Sections[this._collapseToPath.SectionIndex]).GetRowTop(this._collapseToPath.RowIndex);
            }
            else
            {
                contentOffset = ((CPGridSectionInfo)engine.Sections[this._section]).GetSectionTop();
            }

            if (!this.DontAjustScrollPositions)
            {
                double max = (grid.GetContentHeight() - grid.CurrentHeight);
                contentOffset = Math.Min(contentOffset, max);
            }

            return contentOffset;
        }

        /* virtual */
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            double frameY = cell.FrameY;

            double offset = 0.0;
            if (this.CellsBeingRemoved != null)
            {
                CPDictionary uniqueIds = new CPDictionary();
                int count = this.CellsBeingRemoved.Count;
                for (int i = 0; i < count; i++)
                {
                    CPGridViewCellBase otherCell = (CPGridViewCellBase)this.CellsBeingRemoved[i];
                    if ((offset > 0) || otherCell.Path.SectionIndex < cell.Path.SectionIndex ||
                        (otherCell.Path.SectionIndex == cell.Path.SectionIndex && otherCell.Path.RowIndex <= cell.Path.RowIndex))
                    {
                        string key = otherCell.Path.SectionIndex.ToString() + "_" + otherCell.Path.RowIndex.ToString();
                        if (!NativeDictionaryUtility.ContainsKey(uniqueIds, key))
                        {
                            uniqueIds[key] = key;
                            offset += otherCell.CurrentHeight;
                        }
                    }
                }

                if (offset == 0)
                {
                    // If we're animating to section header which is out of view,
                    // skip the cell before it so we could have nice animation
                    frameY = cell.GridView.GetContentOffsetY() - cell.FrameH;
                }
            }

            frameY += offset;

            engine.MeasureCell(cell, cell.FrameX, frameY, cell.FrameW, cell.FrameH);
        }

        /* virtual */
        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            base.AddCellBeingRemoved(engine, cell);

            if (this.DifferenceInVerticalScrollPosition > 0)
            {
                engine.MeasureCell(cell, cell.FrameX, cell.FrameY - this.DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }

            double frameY, frameH, rowHeight;
            if (this._collapseToPath != null)
            {
                CPGridSectionInfo sectionInfo = (CPGridSectionInfo)engine.Sections[this._collapseToPath.SectionIndex];
                frameY = sectionInfo.GetRowTop(this._collapseToPath.RowIndex);
                rowHeight = sectionInfo.GetRowHeight(this._collapseToPath.RowIndex);
                frameH = Math.Min(cell.FrameH, rowHeight);
            }
            else
            {
                CPGridSectionInfo sectionInfo = (CPGridSectionInfo)engine.Sections[cell.Path.SectionIndex];
                frameY = sectionInfo.GetSectionTop();
                rowHeight = sectionInfo.HeaderHeight;
                frameH = Math.Min(cell.FrameH, rowHeight);
            }
            if (cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX)
            {
                frameY += rowHeight;
                frameH = cell.FrameH;
            }

            cell.StoreFrame(cell.FrameX, frameY, cell.FrameW, frameH);
        }

        /* virtual */
        public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
        {
            if (this.DifferenceInVerticalScrollPosition != 0.0)
            {
                engine.MeasureCell(cell, cell.FrameX, prevY - this.DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }
        }
    }
}
