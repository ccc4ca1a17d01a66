/*
 * Turns presses and drags on a row or column header into whole-row or whole-column selections. A
 * press maps the pointer along the header's axis to an item and builds a range spanning the
 * selection's available columns (row header) or rows (column header). It then resets the active
 * selection, adds to it or extends it, depending on Shift, Ctrl and the selection mode. Ctrl on an
 * already selected row or column starts an UnselectionHelper; drags update it, mouse-up commits
 * it, and a return to idle or a release cancels it. The hot-tracked index is kept here and pushed
 * to the attached scroll region.
 */
namespace Infragistics.Controls.Grids.Core
{
    using Infragistics.Controls.Core;
    using Infragistics.Controls.Primitives;
    using Infragistics.Documents.Excel;
    using Infragistics.Portable;
    using System;
    using System.Drawing;
    using System.Windows.Forms;

    internal class SpreadsheetHeaderSelectionOperation : SpreadsheetHeaderMouseOperation
    {
        /// <summary>
        /// Passed as the merged-cell flag to every reset, add and extend call.
        /// </summary>
        private const bool AllowExtendRangeForMergedCells = false;
        /// <summary>
        /// Kept across attachments and pushed to the view in OnAttached.
        /// </summary>
        private int? _hotTrackedItemIndex;
        private UnselectionHelper _unselectHelper;

        protected override void OnAttached(SpreadsheetScrollRegion newView)
        {
            base.OnAttached(newView);
            newView.HotTrackedIndex = this._hotTrackedItemIndex;
        }

        protected override void OnCurrentStateChanged(MouseOperationState oldState, MouseOperationState newState)
        {
            if (newState == MouseOperationState.None)
                this.ClearUnselectRange();

            base.OnCurrentStateChanged(oldState, newState);
        }

        /// <summary>
        /// Example: a plain click on row header 5, with the adjacent column region starting at
        /// column 3, anchors at cell (5, 3) and selects row 5 from the first to the last available
        /// column.
        /// </summary>
        protected override bool OnMouseDownOverride(InputProxy input)
        {
            PointF relativePoint = input.GetRelativePoint();
            double zoomLevel = this.View.ZoomLevel;

            var isRowHeader = this.IsRowHeader;
            var relativeOffset = isRowHeader ? relativePoint.Y : relativePoint.X;

            WorksheetItemPosition item = this.View.GetItemFromRelativeOffset(relativeOffset / zoomLevel);

            SpreadsheetSelection selection = this.View.ActiveSelection;
            if (!selection.OnBeforeSelectionMouseDown())
                return false;

            Keys modifierKeys = input.GetModifierKeys();

            // The anchor's other coordinate is the start index of the adjacent region.
            int actualIndex = this.View.AdjacentRowColumn.StartIndex;
            var anchorCell = isRowHeader ? new SpreadsheetCell(item.Index, actualIndex) : new SpreadsheetCell(actualIndex, item.Index);
            var parentRange = isRowHeader
                ? new SpreadsheetCellRange(item.Index, selection.AvailableColumnRange.Start, item.Index, selection.AvailableColumnRange.End)
                : new SpreadsheetCellRange(selection.AvailableRowRange.Start, item.Index, selection.AvailableRowRange.End, item.Index);

            SpreadsheetCellSelectionMode selectionMode = selection.CellSelectionMode;

            // Availability is checked for the whole row or column range, not a single cell.
            bool cellIsAvailable = this.View.SheetPaneOwner.CanSelect(parentRange);
            bool extendSelectionModifierActive = ((modifierKeys & Keys.Shift) != 0) || (selectionMode == SpreadsheetCellSelectionMode.ExtendSelection);
            bool addToSelectionModifierActive = ((modifierKeys & Keys.Control) != 0) || (selectionMode == SpreadsheetCellSelectionMode.AddToSelection);

            bool wasValidMouseDown = false;

            if (addToSelectionModifierActive == extendSelectionModifierActive)
            {
                if (!this.ActivatePane())
                    return false;

                // Read again after activation so the reset acts on the selection that is active
                // now.
                selection = this.View.ActiveSelection;
                if (cellIsAvailable)
                    wasValidMouseDown = selection.ResetSelection(parentRange, anchorCell, AllowExtendRangeForMergedCells);
            }
            else if (cellIsAvailable)
            {
                if (addToSelectionModifierActive)
                {
                    // The +Ctrl version of this operation differs from Excel in 2 cases. 
                    //
                    // 1. when you try to add an already selected cell range... the cell range overlapping the
                    // specified cell is actually removed from the selection... so we'll establish the
                    // _unselectHelper in that case, but allow subsequent mouse move processing to
                    // generally treat it like a normal range completing a selection extension. 
                    //
                    // 2. when you ctrl+select a selected row or column, the selection is unselected. 
                    // this is like toggling a multiselection.
                    if (selection.Contains(parentRange))
                    {
                        // Only the anchor cell is marked at first; Update then widens the preview
                        // to the whole range, e.g. anchor (5, 3) with row 5 over columns 0 to 9
                        // previews (5, 0) to (5, 9).
                        this._unselectHelper = new UnselectionHelper(anchorCell, selection);
                        this._unselectHelper.Update(parentRange);
                        wasValidMouseDown = true;
                    }
                    else
                    {
                        wasValidMouseDown = selection.AddActiveCellRange(parentRange, anchorCell, AllowExtendRangeForMergedCells);
                    }
                }
                else
                {
                    // Shift-clicking changes nothing only when the row or column is just the active
                    // cell's own range.
                    if (parentRange != selection.ActiveCellAsRange)
                        wasValidMouseDown = selection.ExtendActiveCellRange(parentRange, AllowExtendRangeForMergedCells);
                }
            }

            return wasValidMouseDown;
        }

        internal override void OnMouseEnter(InputProxy input)
        {
            base.OnMouseEnter(input);
        }

        internal override void OnMouseLeave(InputProxy input)
        {
            // Clears only the view's highlight; HotTrackedItemIndex keeps its value.
            this.View.HotTrackedIndex = null;

            base.OnMouseLeave(input);
        }

        protected internal override void OnMouseMove(InputProxy input)
        {
            // Drag handling runs only once an operation has started.
            if (this.CurrentState == MouseOperationState.Started)
                this.OnMouseMoveImpl(input);

            base.OnMouseMove(input);
        }

        /// <summary>
        /// Repeats the press mapping for the item under the pointer: during a Ctrl unselect the
        /// preview grows to cover it, otherwise the active range extends to it if the range can be
        /// selected.
        /// </summary>
        private void OnMouseMoveImpl(InputProxy input)
        {
            PointF relativePoint = input.GetRelativePoint();
            double zoomLevel = this.View.ZoomLevel;

            bool isRowHeader = this.IsRowHeader;
            float relativeOffset = isRowHeader ? relativePoint.Y : relativePoint.X;

            WorksheetItemPosition item = this.View.GetItemFromRelativeOffset(relativeOffset / zoomLevel);

            SpreadsheetSelection selection = this.View.ActiveSelection;
            var parentRange = isRowHeader
                ? new SpreadsheetCellRange(item.Index, selection.AvailableColumnRange.Start, item.Index, selection.AvailableColumnRange.End)
                : new SpreadsheetCellRange(selection.AvailableRowRange.Start, item.Index, selection.AvailableRowRange.End, item.Index);

            if (this._unselectHelper != null)
            {
                this._unselectHelper.Update(parentRange);
            }
            else
            {
                if (this.View.SheetPaneOwner.CanSelect(parentRange) == true)
                {
                    selection.ExtendActiveCellRange(parentRange, AllowExtendRangeForMergedCells);
                }
            }
        }

        protected override void OnMouseUpOverride(InputProxy input)
        {
            // Only a pending unselection is acted on; the field is cleared before Commit.
            if (this._unselectHelper != null)
            {
                UnselectionHelper helper = this._unselectHelper;
                this._unselectHelper = null;
                helper.Commit();
            }
        }

        internal override MouseDownInProgressResult OnPreMouseDown(InputProxy proxy)
        {
            return MouseDownInProgressResult.CancelOperationAndSkip;
        }

        protected override void OnReleased(SpreadsheetScrollRegion oldView)
        {
            base.OnReleased(oldView);
            // Releasing clears the old view's highlight and cancels any pending unselection.
            oldView.HotTrackedIndex = null;
            this.ClearUnselectRange();
        }

        private void ClearUnselectRange()
        {
            if (this._unselectHelper != null)
            {
                UnselectionHelper helper = this._unselectHelper;
                this._unselectHelper = null;
                helper.Cancel();
            }
        }

        internal int? HotTrackedItemIndex
        {
            get
            {
                return this._hotTrackedItemIndex;
            }
            set
            {
                int? hotTrackedItemIndex = this._hotTrackedItemIndex;
                int? nullable2 = value;
                // Pushes to the view only on a real change; HasValue is compared too, so null and
                // 0 count as different.
                if ((hotTrackedItemIndex.GetValueOrDefault() != nullable2.GetValueOrDefault()) || (hotTrackedItemIndex.HasValue != nullable2.HasValue))
                {
                    this._hotTrackedItemIndex = value;
                    if (this.View != null)
                    {
                        this.View.HotTrackedIndex = value;
                    }
                }
            }
        }

        protected override bool AllowScrollColumns
        {
            get
            {
                // View here is a scroll region, compared with the active pane's column region.
                return ((this.ColumnScrollRegion != null) && (this.View == this.View.SheetPaneOwner.ActivePane.ColumnScrollRegion));
            }
        }

        protected override bool AllowScrollRows
        {
            get
            {
                return ((this.RowScrollRegion != null) && (this.View == this.View.SheetPaneOwner.ActivePane.RowScrollRegion));
            }
        }

        public override SpreadsheetCursor Cursor
        {
            get
            {
                if (!this.IsRowHeader)
                {
                    return SpreadsheetCursor.SelectColumn;
                }
                return SpreadsheetCursor.SelectRow;
            }
        }
    }
}
