/*
 * Cell animator for an update in which a row's cells shift by a fixed vertical offset. New cells
 * start offset upward by that amount, and cells being removed are stored offset downward. Existing
 * cells on the updated row and section reload their data from the data source. Any change in
 * vertical scroll position is also applied to removed and existing cells before the base handling.
 */
namespace Infragistics
{
    //This animator is used when a cell changes locations within a list
    public class CPGridViewUpdateCellAnimator : CPGridViewCellAnimator
    {
        int _rowToUpdate;
        int _sectionToUpdate;
        double _offsetAmount;
        public CPGridViewUpdateCellAnimator(int row, int section, double offset)
        {
            _offsetAmount = offset;
            _rowToUpdate = row;
            _sectionToUpdate = section;
        }
        public override void MeasureNewCellToLocation(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            // Places the new cell _offsetAmount above the frame it was given.
            engine.MeasureCell(cell, cell.FrameX, cell.FrameY - _offsetAmount, cell.FrameW, cell.FrameH);
        }

        public override void AddCellBeingRemoved(CPGridViewLayoutEngine engine, CPGridViewCellBase cell)
        {
            base.AddCellBeingRemoved(engine, cell);
            if (DifferenceInVerticalScrollPosition > 0)
            {
                engine.MeasureCell(cell, cell.FrameX, cell.FrameY - DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            }
            // Stores a frame _offsetAmount below the cell's current position, after any scroll
            // correction made just above.
            cell.StoreFrame(cell.FrameX, cell.FrameY + _offsetAmount, cell.FrameW, cell.FrameH);
        }

        public override void AdjustExistingCellBeingLayedOut(CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH)
        {
            //if we are on the row and section being updated we want to set some things up
            if (cell.Path.RowIndex == _rowToUpdate && cell.Path.SectionIndex == _sectionToUpdate && cell.Path.ColumnIndex != CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX)
            {
                // Separator cells are skipped; other cells on the updated row fetch fresh data
                // through their own path.
                cell.Data = cell.GridView.GetDataSource().ResolveDataObjectForRow(cell.Path);
            }
            if (DifferenceInVerticalScrollPosition != 0)
                engine.MeasureCell(cell, cell.FrameX, prevY - DifferenceInVerticalScrollPosition, cell.FrameW, cell.FrameH);
            base.AdjustExistingCellBeingLayedOut(engine, cell, prevX, prevY, prevW, prevH);
        }
    }
}
