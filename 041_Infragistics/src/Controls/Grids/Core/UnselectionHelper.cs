/*
 * Keeps a selection's RangeToUnselect as the preview of cells that a Ctrl press will remove, until
 * mouse-up commits it or the operation cancels it. The preview always includes the anchor cell: a
 * cell update stretches it from the anchor to that cell, and a range update takes the bounding box
 * of the range and the anchor.
 */
using System;
using System.Linq;

using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class UnselectionHelper
    {
        private readonly SpreadsheetCell _anchorCell;
        private SpreadsheetCell _lastTargetCell;
        private bool _hasLastTargetCell;
        private readonly SpreadsheetSelection _selection;

        internal UnselectionHelper(SpreadsheetCell anchorCell, SpreadsheetSelection selection)
        {
            _anchorCell = anchorCell;
            _selection = selection;
            SetRangeToUnselect(anchorCell);
        }

        internal void Cancel()
        {
            _selection.RangeToUnselect = SpreadsheetCellRange.Empty;
        }

        internal void Commit()
        {
            // An empty preview means there is nothing to remove; otherwise the preview is cleared
            // before the range is unselected.
            var range = _selection.RangeToUnselect;
            if (!range.IsEmpty)
            {
                Cancel();
                _selection.UnselectRange(range);
            }
        }

        private void SetRangeToUnselect(SpreadsheetCell target)
        {
            _selection.RangeToUnselect = new SpreadsheetCellRange(
                _anchorCell.Row,
                _anchorCell.Column,
                target.Row,
                target.Column);

            _lastTargetCell = target;
            _hasLastTargetCell = true;
        }

        internal void Update(SpreadsheetCell cell)
        {
            // Skips repeated moves to the same cell; a range update clears the flag, so the next
            // cell update always applies.
            if (!_hasLastTargetCell || cell != _lastTargetCell)
                SetRangeToUnselect(cell);
        }

        internal void Update(SpreadsheetCellRange cell)
        {
            // Example: anchor (2, 3) with a range of row 5, columns 0 to 9 gives rows 2 to 5,
            // columns 0 to 9.
            _selection.RangeToUnselect = new SpreadsheetCellRange(
                Math.Min(cell.FirstRow, _anchorCell.Row),
                Math.Min(cell.FirstColumn, _anchorCell.Column),
                Math.Max(cell.LastRow, _anchorCell.Row),
                Math.Max(cell.LastColumn, _anchorCell.Column));
            _hasLastTargetCell = false;
        }
    }
}
