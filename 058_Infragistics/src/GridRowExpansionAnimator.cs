/*
 * Positions grid cells while child rows open beneath a parent row. New cells are measured onto the
 * parent row's frame, and cells being removed get a stored frame at their own row's top, with
 * separator cells at that row's bottom. The parent row's cells are raised above the rest; the
 * layout engine calls these overrides.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.UI.Theme;

namespace Infragistics {
    public class GridRowExpansionAnimator : CPGridViewCellAnimator {
        private int _parentRowIndex;

        public GridRowExpansionAnimator(int parentRowIndex) {
            _parentRowIndex = parentRowIndex;
        }

        /// <summary>
        /// The section index is used without a range check, so a new cell must belong to a valid
        /// section. Separator-column cells go to the parent's bottom edge with their own height;
        /// other cells take the parent's top and height.
        /// </summary>
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell) {
            CPGridSectionInfo sectionInfo = (CPGridSectionInfo)engine.Sections[((CPRowPath)cell.Path).SectionIndex];
            double rowTop = sectionInfo.GetRowTop(_parentRowIndex);
            double rowHeight = sectionInfo.GetRowHeight(_parentRowIndex);
            bool isRowSeparatorColumn = (cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX);
            double pathY = isRowSeparatorColumn ? (rowTop + rowHeight) : rowTop;
            double pathH = isRowSeparatorColumn ? cell.FrameH : rowHeight;

            engine.MeasureCell(cell, cell.FrameX, pathY, cell.FrameW, pathH);
        }

        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell) {
            base.AddCellBeingRemoved(engine, cell);

            // Unlike the placement of new cells, this uses the removed cell's own row and keeps
            // its width and height. Both branches store the same frame apart from the separator's
            // extra row height.
            CPGridSectionInfo sectionInfo = (((CPRowPath)cell.Path).SectionIndex >= 0) ? (CPGridSectionInfo)engine.Sections[((CPRowPath)cell.Path).SectionIndex] : null;
            if (sectionInfo != null) {
                double pathY = sectionInfo.GetRowTop(((CPRowPath)cell.Path).RowIndex);
                if (cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX) {
                    pathY += sectionInfo.GetRowHeight(((CPRowPath)cell.Path).RowIndex);
                    cell.StoreFrame(cell.FrameX, pathY, cell.FrameW, cell.FrameH);
                } else {
                    cell.StoreFrame(cell.FrameX, pathY, cell.FrameW, cell.FrameH);
                }
            }
        }

        public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH) {
            base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);
            if (((CPRowPath)cell.Path).RowIndex == _parentRowIndex) {
                cell.BringToFront();
            }
        }
    }
}
