using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
#if NETFX_CORE
    using Windows.UI.Xaml;
    using Windows.UI.Xaml.Controls;
#else
	using System.Windows;
#endif
    public class CPGridViewCellSectionExpansionAnimator : CPGridViewCellAnimator
    {
        private CPCellPath _expandFromPath;

        public CPGridViewCellSectionExpansionAnimator() : base()
        {
            this.ScrollToSection = -1;
        }

        public static CPGridViewCellSectionExpansionAnimator CreateForPath(CPCellPath expandFromPath)
        {
            CPGridViewCellSectionExpansionAnimator obj = new CPGridViewCellSectionExpansionAnimator();
            obj._expandFromPath = expandFromPath;
            return obj;
        }

        public int ScrollToSection { get; set; }

        /* virtual */
        public override double AdjustVerticalScrollPosition(CPGridViewLayoutEngine engine, CPGridView grid, double prevContentOffsetY)
        {
            if (this.ScrollToSection >= 0 && this.ScrollToSection < engine.Sections.Count)
            {
                CPGridSectionInfo sectionInfo = (CPGridSectionInfo)engine.Sections[this.ScrollToSection];
                double sectionTop = sectionInfo.GetSectionTop();
                double halfHeightOfHeader = ((double)sectionInfo.HeaderHeight / 2.0);
                double max = (grid.GetContentHeight() - grid.CurrentHeight);
                return Math.Min(Math.Max(grid.TopInset, sectionTop - halfHeightOfHeader), max);
            }
            else
            {
                return base.AdjustVerticalScrollPosition(engine, grid, prevContentOffsetY);
            }
        }


        /* virtual */
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            double frameY = cell.FrameY;
            double frameH = cell.FrameH;

            double offset = 0.0;
            CPRowPath rowPath;
            if (this.PathsBeingAdded != null)
            {
                for (int i = 0; i < this.PathsBeingAdded.Count; i++)
                {
                    rowPath = (CPRowPath)this.PathsBeingAdded[i];
                    if (rowPath.SectionIndex < cell.Path.SectionIndex)
                    {
                        CPGridSectionInfo sectionInfo = (CPGridSectionInfo)engine.Sections[rowPath.SectionIndex];
                        offset += sectionInfo.GetRowHeight(rowPath.RowIndex);
                    }
                }
            }

            CPGridSectionInfo info = cell.Path.SectionIndex >= 0 ? (CPGridSectionInfo)engine.Sections[cell.Path.SectionIndex] : null;
            if (info != null)
            {
                double top, height;
                if (_expandFromPath != null && _expandFromPath.SectionIndex == cell.Path.SectionIndex)
                {
                    frameY = info.GetRowTop(this._expandFromPath.RowIndex);
                    top = info.GetRowHeight(this._expandFromPath.RowIndex);
                }
                else
                {
                    frameY = info.GetSectionTop();
                    top = info.HeaderHeight;
                }

                if (cell.Path.ColumnIndex != CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX)
                {
                    frameH = Math.Min(cell.FrameH, top);
                }
                else
                {
                    frameY += top;
                }

                frameY -= offset;
            }

            frameY -= this.DifferenceInVerticalScrollPosition;
            engine.MeasureCell(cell, cell.FrameX, frameY, cell.FrameW, frameH);
        }

        /* virtual */
        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            base.AddCellBeingRemoved(engine, cell);

            if (this.DifferenceInVerticalScrollPosition != 0.0)
            {
                engine.MeasureCell(cell, cell.FrameX, cell.FrameY - this.DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }

            CPGridSectionInfo info = cell.Path.SectionIndex >= 0 ? (CPGridSectionInfo)engine.Sections[cell.Path.SectionIndex] : null;
            if (info != null)
            {
                double frameY = info.GetRowTop(cell.Path.RowIndex);
                if (cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX)
                {
                    frameY += info.GetRowHeight(cell.Path.RowIndex);
                }
                cell.StoreFrame(cell.FrameX, frameY, cell.FrameW, cell.FrameH);
            }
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
