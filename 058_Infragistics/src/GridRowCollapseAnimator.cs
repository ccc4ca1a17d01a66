/*
 * Positions grid cells while rows under a parent row collapse. Cells being removed get a frame
 * aligned with the parent row, and cells that newly come into view are placed by adding up the
 * heights of removed rows that precede them. Cells already on screen are moved by the layout
 * engine's scroll difference, and the parent row's cells are raised above the others. The layout
 * engine calls these overrides; the base animator supplies CellsBeingRemoved and
 * DifferenceInVerticalScrollPosition.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;
using Infragistics.ReportPlus.UI.Theme;

namespace Infragistics {
    public class GridRowCollapseAnimator : CPGridViewCellAnimator {
        private int _parentRowIndex;

        public GridRowCollapseAnimator(int parentRowIndex) {
            _parentRowIndex = parentRowIndex;
        }

        /// <summary>
        /// Sets a new cell's Y from its current FrameY plus the heights of removed rows that sit at
        /// or before it. If CellsBeingRemoved is null, the cell keeps its FrameY.
        /// </summary>
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell) {
            double pathY = cell.FrameY;
            double totalH = 0;
            if (CellsBeingRemoved != null) {
                Dictionary<string, object> trackedRows = new Dictionary<string, object>();
                int paths = CellsBeingRemoved.Count;
                for (int i = 0; i < paths; ++i) {
                    CPGridViewCellBase removedCell = (CPGridViewCellBase)CellsBeingRemoved[i];
                    // A removed cell counts if it lies in an earlier section, or in the same
                    // section at the same or an earlier row. Once any height has been counted,
                    // every later removed cell counts too, whatever its position.
                    if (totalH > 0 || ((CPRowPath)removedCell.Path).SectionIndex < ((CPRowPath)cell.Path).SectionIndex || (((CPRowPath)removedCell.Path).SectionIndex == ((CPRowPath)cell.Path).SectionIndex && ((CPRowPath)removedCell.Path).RowIndex <= ((CPRowPath)cell.Path).RowIndex)) {
                        // Several column cells share a row, so the section_row key makes each
                        // row's height count once. Example: two removed rows of 30 each move a
                        // cell at 200 to 260.
                        string cellKey = ((CPRowPath)removedCell.Path).SectionIndex + "_" + ((CPRowPath)removedCell.Path).RowIndex;
                        if (!trackedRows.ContainsKey(cellKey)) {
                            trackedRows[cellKey] = cellKey;
                            totalH += removedCell.FrameH;
                        }
                    }
                }
                // If no removed row was counted, the cell is put one cell-height above the grid's
                // current content offset.
                if (totalH == 0) {
                    pathY = cell.GridView.GetContentOffsetY() - cell.FrameH;
                }
            }
            pathY += totalH;

            engine.MeasureCell(cell, cell.FrameX, pathY, cell.FrameW, cell.FrameH);
        }

        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell) {
            base.AddCellBeingRemoved(engine, cell);

            // Only a positive scroll difference shifts removed cells here, unlike the non-zero
            // check used for existing cells below.
            if (DifferenceInVerticalScrollPosition > 0) {
                engine.MeasureCell(cell, cell.FrameX, cell.FrameY - DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }

            // A negative section index gives no section info, and the stored frame is then left as
            // the base set it.
            CPGridSectionInfo sectionInfo = (((CPRowPath)cell.Path).SectionIndex >= 0) ? (CPGridSectionInfo)engine.Sections[((CPRowPath)cell.Path).SectionIndex] : null;
            if (sectionInfo != null) {
                double rowTop = sectionInfo.GetRowTop(_parentRowIndex);
                double rowHeight = sectionInfo.GetRowHeight(_parentRowIndex);
                bool isRowSeparatorColumn = (cell.Path.ColumnIndex == CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX);
                // Separator-column cells go to the parent row's bottom edge and keep their own
                // height. Other cells take the parent row's top and full height.
                double pathY = isRowSeparatorColumn ? (rowTop + rowHeight) : rowTop;
                double pathH = isRowSeparatorColumn ? cell.FrameH : rowHeight;

                cell.StoreFrame(cell.FrameX, pathY, cell.FrameW, pathH);
            }
        }

        public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH) {
            base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);

            // Raising the parent row's cells keeps them drawn above the child cells that move
            // under them.
            if (((CPRowPath)cell.Path).RowIndex == _parentRowIndex) {
                cell.BringToFront();
            }
            
            if (DifferenceInVerticalScrollPosition != 0) {
                engine.MeasureCell(cell, cell.FrameX, prevY - DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }
        }
    }
}
