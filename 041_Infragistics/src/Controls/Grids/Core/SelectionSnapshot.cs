/*
 * Captures a worksheet selection as a value that is never changed in place: the cell ranges, the
 * index of the range holding the active cell, and the active cell itself. Create either copies a
 * live SpreadsheetSelection or builds a snapshot with one range. WithRangeAndCell and WithRange
 * return a new snapshot for the normal, extend or add-to modes. Equals and IsSameSelection compare
 * all four parts, so callers can tell whether a selection really changed.
 */
using System;
using System.Linq;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class SelectionSnapshot : IEquatable<SelectionSnapshot>
    {
        /// <summary>
        /// Held through a WeakReference, so a snapshot does not by itself keep its worksheet alive.
        /// </summary>
        private WeakReference _worksheet;

        internal readonly SpreadsheetCellRange[] CellRanges;
        internal readonly int ActiveCellRangeIndex;
        internal readonly SpreadsheetCell ActiveCell;

        internal SelectionSnapshot(Worksheet worksheet, SpreadsheetCellRange[] cellRanges, SpreadsheetCell activeCell, int activeCellRangeIndex)
        {
            _worksheet = new WeakReference(worksheet);

            ActiveCell = activeCell;
            this.CellRanges = cellRanges;
            this.ActiveCellRangeIndex = activeCellRangeIndex;
        }

        internal Worksheet Worksheet
        {
            get { return CoreUtilities.GetWeakReferenceTargetSafe(_worksheet) as Worksheet; }
        }

        internal static SelectionSnapshot Create(Worksheet worksheet, SpreadsheetSelection selection)
        {
            // ToArray makes a new array, so later changes to the live selection's range collection
            // do not alter this snapshot.
            return new SelectionSnapshot(worksheet, selection.CellRanges.ToArray(), selection.ActiveCell, selection.ActiveCellRangeIndex);
        }

        internal static SelectionSnapshot Create(Worksheet worksheet, SpreadsheetCellRange range)
        {
            // The active cell defaults to the range's upper-left corner; for example, range B2:D5
            // gives active cell B2.
            return SelectionSnapshot.Create(worksheet, range, range.UpperLeft);
        }

        internal static SelectionSnapshot Create(Worksheet worksheet, SpreadsheetCellRange range, SpreadsheetCell activeCell)
        {
            return new SelectionSnapshot(worksheet, new SpreadsheetCellRange[] { range }, activeCell, 0);
        }

        public bool Equals(SelectionSnapshot other)
        {
            return other != null &&
                this.ActiveCell.Equals(other.ActiveCell) &&
                this.ActiveCellRangeIndex == other.ActiveCellRangeIndex &&
                CoreUtilities.AreEqual(this.CellRanges, other.CellRanges, null) &&
                other.Worksheet == this.Worksheet;
        }

        internal bool IsSameSelection(Worksheet worksheet, SpreadsheetSelection selection)
        {
            return this.ActiveCell.Equals(selection.ActiveCell) &&
                this.ActiveCellRangeIndex == selection.ActiveCellRangeIndex &&
                CoreUtilities.AreEqual(this.CellRanges, selection.CellRanges, null) &&
                worksheet == this.Worksheet;
        }

        internal SelectionSnapshot WithRangeAndCell(Worksheet ws, SpreadsheetCellRange range, SpreadsheetCell activeCell, SpreadsheetCellSelectionMode selectionMode)
        {
            // Extend and add-to build on the existing ranges, which belong to this.Worksheet, so a
            // request for another sheet returns this snapshot unchanged. Normal mode replaces
            // everything and may switch sheets.
            if (selectionMode != SpreadsheetCellSelectionMode.Normal && ws != this.Worksheet)
                return this;

            switch (selectionMode)
            {
                case SpreadsheetCellSelectionMode.ExtendSelection:
                    {
                        // Extend keeps both the active cell and its range index. Only the range at
                        // that index is replaced, by the union of the new range and the active
                        // cell's range, then widened for merged cells.
                        var activeRange = SpreadsheetPaneManager.GetCellRange(this.ActiveCell.Row, this.ActiveCell.Column, ws);
                        var newRange = this.CellRanges.ToList();
                        var extended = range.Union(activeRange);
                        extended = SpreadsheetPaneManager.ExtendRangeForMergedCells(ws, extended, null);
                        newRange[this.ActiveCellRangeIndex] = extended;
                        return new SelectionSnapshot(ws, newRange.ToArray(), this.ActiveCell, this.ActiveCellRangeIndex);
                    }

                case SpreadsheetCellSelectionMode.AddToSelection:
                    {
                        var newRange = this.CellRanges.ToList();
                        // The added range, widened for merged cells, becomes the active one. For
                        // example, with two existing ranges the new active index is 2.
                        newRange.Add(SpreadsheetPaneManager.ExtendRangeForMergedCells(ws, range, null));
                        return new SelectionSnapshot(ws, newRange.ToArray(), activeCell, newRange.Count - 1);
                    }

                default:
                    // Normal mode, and any other value, drops the old ranges and starts a
                    // single-range snapshot on ws.
                    return Create(ws, range, activeCell);
            }
        }

        internal SelectionSnapshot WithRange(Worksheet worksheet, SpreadsheetCellRange range, SpreadsheetCellSelectionMode selectionMode)
        {
            return this.WithRangeAndCell(worksheet, range, range.UpperLeft, selectionMode);
        }
    }
}
