/*
 * Implements a drag on a row or column header edge in one of three modes fixed at construction:
 * resize, unhide of a hidden item, or auto-size on mouse down. Mouse down records how far the
 * pointer sits from the resized item's edge and sets the drag limits. Each move clamps the pointer
 * travel and rebuilds the view's ActualItemPositions from ItemPositions as a live preview. Mouse
 * up turns the final travel into committed extents, either for this item alone or for every item
 * of a whole-row or whole-column selection that contains it. The state set on mouse down is read
 * by every later move and by mouse up, so mouse down must come first.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Linq;

using Infragistics.Controls.Core;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// ExecuteInTransaction may be null, in which case mouse up and auto-size apply their changes
    /// directly instead of inside an undo step.
    /// </summary>
    internal class SpreadsheetHeaderResizeOperation : SpreadsheetHeaderMouseOperation
    {
        #region Private Members

        /// <summary>
        /// Only the two flags derived from this value are read later.
        /// </summary>
        private SpreadsheetHeaderResizeType _operation;
        /// <summary>
        /// _initialAdjustment is the pointer's distance past the item's edge at mouse down, in
        /// unzoomed pixels; _initialOffset is the pointer position at that moment, the origin from
        /// which travel is measured.
        /// </summary>
        private double _initialAdjustment, _initialOffset;
        /// <summary>
        /// Clamp bounds for the travel: the near bound stops the edge at the start of the region,
        /// and the far bound comes from the room left under MaxItemExtent.
        /// </summary>
        private double _maxNearAdjustment, _maxFarAdjustment;
        /// <summary>
        /// Clamped travel of the last handled move; a value close to zero means mouse up commits
        /// nothing.
        /// </summary>
        private double _lastOffset;
        /// <summary>
        /// Position of the resized item within ItemPositions, or of the item after it when
        /// unhiding; negative when that item is not among the positions, which the preview treats
        /// as lying beyond the far edge.
        /// </summary>
        private int _itemPositionIndex;
        /// <summary>
        /// Items that would fit after the resized one; fetched on the first shrinking move, reused
        /// for the rest of the drag and cleared on mouse down.
        /// </summary>
        private IList<WorksheetItemPosition> _nextVisibleItems;
        private bool _isAutoSizeOperation;
        private bool _isUnhideOperation;
        /// <summary>
        /// Set while the pointer is outside the control bounds on the drag axis; the preview snaps
        /// back and mouse up commits nothing.
        /// </summary>
        private bool _forceNoOp;

        #endregion //Private Members

        #region Constructor

        internal SpreadsheetHeaderResizeOperation(SpreadsheetHeaderResizeType operation)
        {
            _operation = operation;
            // Unhide uses its own cursor and treats the resized item as starting from a zero
            // extent.
            _isUnhideOperation = (operation == SpreadsheetHeaderResizeType.Unhide);
            _isAutoSizeOperation = (operation == SpreadsheetHeaderResizeType.AutoSize);
        }
        #endregion //Constructor

        #region Base class overrides

            #region AllowScrollColumns

        /// <summary>
        /// Both scroll properties return false, turning off row and column scrolling for this
        /// operation.
        /// </summary>
        protected override bool AllowScrollColumns
        {
            get { return false; }
        }
            #endregion // AllowScrollColumns

            #region AllowScrollRows

        protected override bool AllowScrollRows
        {
            get { return false; }
        }
            #endregion // AllowScrollRows

            #region Cursor

        public override SpreadsheetCursor Cursor
        {
            get 
            {
                if (IsRowHeader)
                {
                    return _isUnhideOperation ? SpreadsheetCursor.UnhideRow : SpreadsheetCursor.ResizeRow;
                }
                else
                {
                    return _isUnhideOperation ? SpreadsheetCursor.UnhideColumn : SpreadsheetCursor.ResizeColumn;
                }
            }
        }
            #endregion // Cursor

            #region OnAttached

        protected override void OnAttached(SpreadsheetScrollRegion newView)
        {
            base.OnAttached(newView);
        }
            #endregion // OnAttached

            #region OnCurrentStateChanged

        protected override void OnCurrentStateChanged(MouseOperationState oldState, MouseOperationState newState)
        {
            base.OnCurrentStateChanged(oldState, newState);

            // Clearing ItemBeingResized when the operation ends or is cancelled removes the view's
            // resize marker even if mouse up never committed anything.
            if (newState == MouseOperationState.NotStarted || newState == MouseOperationState.Cancelling)
            {
                var view = View;
                view.ItemBeingResized = null;
            }
        }
            #endregion // OnCurrentStateChanged

            #region OnMouseDownOverride

        protected override bool OnMouseDownOverride(InputProxy input)
        {
            // The same instance can serve several drags, so the flag left by an earlier drag is
            // reset first.
            _forceNoOp = false; //set to false here in case it was set in previous operation
            // Auto-size acts at once and returns false, so none of the drag state below is set up.
            if (_isAutoSizeOperation)
            {
                this.PerformAutoSize();
                return false;
            }

            this.View.ItemBeingResized = this.IndexToResize;

            PointF relativePoint = input.GetRelativePoint();

            SpreadsheetScrollRegion view = this.View;

            // Dividing by ZoomLevel keeps all drag arithmetic in unzoomed pixels; at 200% zoom a
            // pointer at 60 becomes 30.
            double relativePointPixels = (this.IsRowHeader ? relativePoint.Y : relativePoint.X) / view.ZoomLevel;
            WorksheetItemPosition itemBeingResizedPosition = view.GetItemPosition(this.IndexToResize);

            double itemBeingResizedEdge = view.GetRelativeOffset(itemBeingResizedPosition, false, true);

            _nextVisibleItems = null;
            // When unhiding, the next item's position is looked up, because the hidden item has no
            // position of its own.
            _itemPositionIndex = view.GetItemPositionIndexFromActualIndex(this.IndexToResize + (_isUnhideOperation ? 1 : 0));
            // Example: edge at 100 and pointer at 103 give an adjustment of 3, so the marker set
            // below sits on the edge at 100 rather than under the pointer.
            _initialAdjustment = relativePointPixels - itemBeingResizedEdge;
            _initialOffset = relativePointPixels;
            // Always zero here, so a press with no movement commits nothing.
            _lastOffset = relativePointPixels - _initialOffset;
            view.ItemBeingResizedRelativeEdge = relativePointPixels - _initialAdjustment;

            // Equals minus the edge position when that is positive: with the edge at 100 the
            // travel cannot go below -100, which would move the edge before the start of the
            // region.
            _maxNearAdjustment = Math.Min(_initialAdjustment - relativePointPixels, 0);
            // Clamped at zero so the far bound never turns negative.
            _maxFarAdjustment = view.ConvertItemUnitsToPixels((long)Math.Max(view.MaxItemExtent - itemBeingResizedPosition.Extent + _initialAdjustment, 0));
            return true;
        }
            #endregion // OnMouseDownOverride

            #region OnMouseMove

        /// <summary>
        /// Invoked when the mouse is moved.
        /// </summary>
        /// <param name="input">The object containing information about the input.</param>
        protected internal override void OnMouseMove(InputProxy input)
        {
            base.OnMouseMove(input);

            // Moves are ignored unless the drag has started, so hovering before a press leaves the
            // preview untouched.
            if (this.CurrentState == MouseOperationState.Started)
                this.OnMouseMoveImpl(input);
        }

        /// <summary>
        /// Rebuilds the preview positions from the committed ItemPositions for the current travel;
        /// nothing is written to the worksheet here.
        /// </summary>
        private void OnMouseMoveImpl(InputProxy input)
        {
            PointF relativePoint = input.GetRelativePoint();

            SpreadsheetScrollRegion view = this.View;

            double relativePointPixels = (this.IsRowHeader ? relativePoint.Y : relativePoint.X) / view.ZoomLevel;
            double offset = relativePointPixels - _initialOffset;
            // Continuing the example, a pointer at -20 gives a travel of -123, which is clamped to
            // -100.
            offset = Math.Max(Math.Min(offset, _maxFarAdjustment), _maxNearAdjustment);
            // Skipping unchanged travel avoids rebuilding the whole preview list for moves that
            // change nothing after clamping.
            if (offset != _lastOffset)
            {
                _lastOffset = offset;

                ObservableCollectionExtended<WorksheetItemPosition> itemPositions = view.ItemPositions;
                ObservableCollectionExtended<WorksheetItemPosition> actualItemPositions = view.ActualItemPositions;
                Rect bounds = this.ControlBounds;

                if (this.IsRowHeader)
                {
                    // The test is half-open, so a pointer exactly on Bottom (or Right) counts as
                    // outside.
                    _forceNoOp = relativePoint.Y < bounds.Y || relativePoint.Y >= bounds.Bottom;
                }
                else
                {
                    _forceNoOp = relativePoint.X < bounds.X || relativePoint.X >= bounds.Right;
                }

                if (_forceNoOp)
                    view.ItemBeingResizedRelativeEdge = _initialOffset - _initialAdjustment;
                else
                    view.ItemBeingResizedRelativeEdge = relativePointPixels - _initialAdjustment;

                // The clear and all the adds happen between BeginUpdate and EndUpdate, so the list
                // is rebuilt as one batch.
                actualItemPositions.BeginUpdate();
                actualItemPositions.Clear();

                // No visible change in three cases: pointer outside the bounds, zero travel, or
                // shrinking an item that is not among the positions; the preview is then a plain
                // copy.
                if (_forceNoOp || CoreUtilities.AreClose(offset, 0) ||
                       (offset < 0 && _itemPositionIndex < 0)) //negative == closer header == need to invert
                {
                    actualItemPositions.ReInitialize(itemPositions);
                }
                else if (_itemPositionIndex < 0) //we're beyond the far edge of the viewport. Items off the end are not visible in this case
                {
                    // Growing an item beyond the far edge keeps the committed items and appends
                    // one position at MaxItemIndex, starting at the last item's End, to show the
                    // growth.
                    actualItemPositions.ReInitialize(itemPositions);

                    long endItemOffsetInUnits = itemPositions.Count == 0 ? 0 : itemPositions.Last().End;
                    //have to subtract rear portion to make sure we don't extend past farthest end of viewport
                    int lastItemExtent = (int)(view.ConvertPixelsToItemUnits(Math.Max(offset + view.StartIndexOutOfViewExtent - _initialAdjustment, 0)));
                    actualItemPositions.Add(new WorksheetItemPosition(view.MaxItemIndex, endItemOffsetInUnits, lastItemExtent));
                }
                else if (offset < 0) //we're shrinking the item.. we need to re-calculate positions because of this, and potentially add items
                {
                    if (_nextVisibleItems == null)
                        _nextVisibleItems = view.GetItemsThatWouldFit(this.IndexToResize + 1);

                    // Shrinking: the units between the region start and the new edge are handed
                    // out to the leading items in order.
                    long extentInUnits = view.ConvertPixelsToItemUnits(Math.Max(relativePointPixels + view.StartIndexOutOfViewExtent - _initialAdjustment, 0));

                    //Add items until we've exceeded the viewport based on the new extent for item "IndexToResize"
                    for (int i = 0; i <= _itemPositionIndex; i++)
                    {
                        // Example: leading extents 20, 20, 20 with 50 units available give 20, 20,
                        // 10; with 30 available only 20 and 10 are added, and the resized item is
                        // dropped.
                        if (extentInUnits <= 0)
                            break;

                        WorksheetItemPosition position = itemPositions[i];

                        long extentForPosition = Math.Min((long)position.Extent, extentInUnits);
                        extentInUnits -= extentForPosition;
                        actualItemPositions.Add(new WorksheetItemPosition(position.Index, position.Offset, (int)extentForPosition));
                    }

                    //Now add any next visible items until we can't fit more
                    long offsetInUnits = actualItemPositions.Count == 0 ? itemPositions[0].Offset : actualItemPositions[actualItemPositions.Count - 1].End;

                    // The cached following items are laid end to end from the last preview End, or
                    // from the first committed Offset if no leading item fit.
                    for (int i = 0; i < _nextVisibleItems.Count; i++)
                    {
                        WorksheetItemPosition itemPosition = _nextVisibleItems[i];
                        actualItemPositions.Add(new WorksheetItemPosition(itemPosition.Index, offsetInUnits, itemPosition.Extent));
                        offsetInUnits += itemPosition.Extent;
                    }
                }
                else
                {
                    //Add all items before the one we're resizing
                    for (int i = 0; i < _itemPositionIndex; i++)
                    {
                        actualItemPositions.Add(itemPositions[i]);
                    }

                    // Growing: items before the resized one were copied unchanged above.
                    WorksheetItemPosition positionOfItemBeingResized = _isUnhideOperation ?
                        new WorksheetItemPosition(this.IndexToResize, itemPositions[_itemPositionIndex].Offset, 0): //Unhide Operation - the middle item is a dummy 0 pixel item
                        itemPositions[_itemPositionIndex]; //Resize operation - the middle item is the item being taken up

                    // Example: a 30-unit item dragged 10 units wider becomes 40; when unhiding,
                    // the dummy starts at 0 and becomes 10.
                    long extentOfMiddleItem = view.ConvertPixelsToItemUnits(offset) + positionOfItemBeingResized.Extent;
                    actualItemPositions.Add(new WorksheetItemPosition(positionOfItemBeingResized.Index, positionOfItemBeingResized.Offset, (int)extentOfMiddleItem));

                    //Add the remaining items after we've accounted for expanded items (so those items after are aligned appropriately
                    long offsetInUnits = actualItemPositions[actualItemPositions.Count - 1].End;

                    // Unhide keeps the item at _itemPositionIndex, since the dummy did not replace
                    // it; resize skips it because its widened copy was already added. Each
                    // following item is shifted to start where the previous one ends.
                    int itemCreationStartIndex = _isUnhideOperation ? _itemPositionIndex : _itemPositionIndex + 1;
                    for (int i = itemCreationStartIndex; i < itemPositions.Count; i++)
                    {
                        WorksheetItemPosition itemPosition = itemPositions[i];
                        actualItemPositions.Add(new WorksheetItemPosition(itemPosition.Index, offsetInUnits, itemPosition.Extent));
                        offsetInUnits += itemPosition.Extent;
                    }
                }

                actualItemPositions.EndUpdate();

            }
        }
            #endregion // OnMouseMove

            #region OnMouseUpOverride

        protected override void OnMouseUpOverride(InputProxy input)
        {
            // Commits only when the pointer ended inside the bounds and the clamped travel is not
            // close to zero.
            if(!_forceNoOp && !CoreUtilities.AreClose(_lastOffset, 0.0))
            {
                if (this.ExecuteInTransaction != null)
                {
                    bool isRow = this.IsRowHeader;
                    var operationType = isRow ? SpreadsheetTransactionOperation.RowHeaderResize : SpreadsheetTransactionOperation.ColumnHeaderResize;
                    // Decides whether the undo step keeps the selection, using the same test
                    // UpdateItems uses to choose between selection-wide and single-item changes.
                    bool shouldKeepSelection = ShouldUpdateSelection(this.View.ActiveSelection, isRow, this.IndexToResize);
                    this.ExecuteInTransaction(operationType, shouldKeepSelection, UpdateItems);
                }
                else
                    this.UpdateItems();
            }
        }
        #endregion // OnMouseUpOverride

        #region OnPreMouseDown

        internal override MouseDownInProgressResult OnPreMouseDown(InputProxy proxy)
        {
            // A second press during the drag is ignored; SpreadsheetInteractionManager then
            // returns without ending capture.
            return MouseDownInProgressResult.IgnoreMouseDown;
        }
        #endregion // OnPreMouseDown

        #region OnReleased

        protected override void OnReleased(SpreadsheetScrollRegion oldView)
        {
            base.OnReleased(oldView);

            // Clears the marker on the view being left, since View may already refer to another
            // region.
            oldView.ItemBeingResized = null;
            _forceNoOp = false;
        }
            #endregion // OnReleased

        #endregion //Base class overrides

        #region Properties

        /// <summary>
        /// Actual worksheet index of the row or column whose edge is dragged; mouse down maps it to
        /// a position index.
        /// </summary>
        internal int IndexToResize { get; set; }

        #endregion //Properties

        #region Private Methods

            #region EnsureIsAtLeastPartiallyInView

        /// <summary>
        /// Does nothing for a null range or one overlapping StartIndex..EndIndex inclusive;
        /// otherwise asks the sheet pane owner, if there is one, to scroll the active pane on the
        /// axis matching the header.
        /// </summary>
        private void EnsureIsAtLeastPartiallyInView(IntRange? range)
        {
            if (range.HasValue)
            {
                var view = this.View;
                if (view.StartIndex <= range.Value.End && view.EndIndex >= range.Value.Start)
                {
                    //already at least partially in view
                    return;
                }

                var ownerManager = view.SheetPaneOwner;

                if (ownerManager != null)
                {
                    IntRange? rowRange = null;
                    IntRange? columnRange = null;

                    if (this.IsRowHeader)
                        rowRange = range;
                    else
                        columnRange = range;

                    ownerManager.ScrollRangeIntoView(ownerManager.ActivePane, rowRange, columnRange);
                }
            }
        }
            #endregion //EnsureIsAtLeastPartiallyInView

            #region PerformAutoSize

        /// <summary>
        /// Runs the auto-size inside an undo step when the manager supplies one, otherwise
        /// directly.
        /// </summary>
        private void PerformAutoSize()
        {
            if (this.ExecuteInTransaction != null)
            {
                bool isRow = this.IsRowHeader;
                var operationType = isRow ? SpreadsheetTransactionOperation.RowHeaderResize : SpreadsheetTransactionOperation.ColumnHeaderResize;
                bool shouldKeepSelection = ShouldUpdateSelection(this.View.ActiveSelection, isRow, this.IndexToResize);
                this.ExecuteInTransaction(operationType, shouldKeepSelection, this.PerformAutoSizeImpl);
            }
            else
                this.PerformAutoSizeImpl();
        }

        private void PerformAutoSizeImpl()
        {
            SpreadsheetSelection selection = this.View.ActiveSelection;
            bool isRow = this.IsRowHeader;
            // With a qualifying selection the -1 extent goes to every selected row or column;
            // otherwise only to this item.
            bool shouldUpdateSelection = ShouldUpdateSelection(selection, isRow, this.IndexToResize);
            if(shouldUpdateSelection)
            {
                UpdateSelection(selection, isRow, this.View, -1);
                EnsureIsAtLeastPartiallyInView(SpreadsheetUtilities.GetRange(isRow ? selection.SelectedRows : selection.SelectedColumns, this.IndexToResize).Value);
            }
            else
            {
                this.View.SetItemExtent(-1, this.IndexToResize);
                EnsureIsAtLeastPartiallyInView(new IntRange(IndexToResize, IndexToResize));
            }
        }
            #endregion //PerformAutoSizeImpl

            #region ShouldUpdateSelection

        /// <summary>
        /// True only when some selected range covers indexToResize on the header's axis and every
        /// range is a whole-row (or whole-column) selection. Example: rows 3-5 fully selected and
        /// row 4 resized give true; adding a cell range such as B2:C3 gives false. An empty
        /// selection gives false.
        /// </summary>
        private static bool ShouldUpdateSelection(SpreadsheetSelection selection, bool isRow, int indexToResize)
        {
            //Here we need to check if we should apply to the whole selection or just this row/column
            bool includesIndexToResize = false;
            foreach (SpreadsheetCellRange range in selection.CellRanges)
            {
                if (isRow && range.FirstRow <= indexToResize && indexToResize <= range.LastRow)
                {
                    includesIndexToResize = true;
                    break;
                }

                if (!isRow && range.FirstColumn <= indexToResize && indexToResize <= range.LastColumn)
                {
                    includesIndexToResize = true;
                    break;
                }
            }

            if (includesIndexToResize)
            {
                //Now we need to make sure each range in the selection includes the index to resize
                foreach (SpreadsheetCellRange range in selection.CellRanges)
                {
                    if (isRow && !selection.IsRowSelection(range))
                    {
                        includesIndexToResize = false;
                        break;
                    }

                    if (!isRow && !selection.IsColumnSelection(range))
                    {
                        includesIndexToResize = false;
                        break;
                    }
                }
            }

            return includesIndexToResize;
        }
            #endregion //ShouldUpdateSelection

            #region UpdateItems

        /// <summary>
        /// Turns the last previewed travel into committed extents. Growing uses the travel
        /// directly; shrinking reads extents back from ActualItemPositions, so it relies on the
        /// preview built by the last move.
        /// </summary>
        private void UpdateItems()
        {
            var view = this.View;
            SpreadsheetSelection selection = view.ActiveSelection;
            bool isRow = this.IsRowHeader;
            bool shouldUpdateSelection = ShouldUpdateSelection(selection, isRow, this.IndexToResize);

            // A negative travel takes the shrinking branch below.
            if (_lastOffset > 0)
            {
                // Unhide starts from zero, matching the zero-extent dummy used in the preview.
                int currentExtent = _isUnhideOperation ? 0 : view.ItemPositions[_itemPositionIndex].Extent;
                int newExtent = (int)(currentExtent + view.ConvertPixelsToItemUnits(_lastOffset));
                SpreadsheetPane pane = view.SheetPaneOwner != null ? view.SheetPaneOwner.ActivePane : null;

                if(shouldUpdateSelection)
                {
                    UpdateSelection(selection, isRow, view, newExtent);
                    IntRange? range = SpreadsheetUtilities.GetRange(isRow ? selection.SelectedRows : selection.SelectedColumns, this.IndexToResize);
                    EnsureIsAtLeastPartiallyInView(range.Value);
                }
                else
                {
                    view.SetItemExtent(newExtent, this.IndexToResize);
                    EnsureIsAtLeastPartiallyInView(new IntRange(IndexToResize, IndexToResize));
                }
            }
            else
            {
                ObservableCollectionExtended<WorksheetItemPosition> itemPositions = view.ItemPositions;
                ObservableCollectionExtended<WorksheetItemPosition> actualItemPositions = view.ActualItemPositions;
                // Number of leading positions the shrinking preview could have changed: those up
                // to and including the resized item, or, when unhiding, those before the item
                // after it.
                int lastResizedIndex = _isUnhideOperation ? _itemPositionIndex : _itemPositionIndex + 1;

                if(shouldUpdateSelection)
                {
                    // If the resized item was squeezed out of the preview, the change stays zero
                    // and every selected item gets extent zero.
                    int selectionSizeChange = 0;
                    for (int i = 0; i < actualItemPositions.Count; i++)
                    {
                        WorksheetItemPosition previewPosition = actualItemPositions[i];
                        if (previewPosition.Index == this.IndexToResize)
                        {
                            selectionSizeChange = actualItemPositions[i].Extent;
                            break;
                        }
                    }

                    UpdateSelection(selection, isRow, view, selectionSizeChange);
                }
                else
                {
                    int itemToSetToZero = 0;

                    for (itemToSetToZero = 0; itemToSetToZero < lastResizedIndex; itemToSetToZero++)
                    {
                        // The walk copies each changed preview extent back and stops where the
                        // preview runs out or holds a different item; positions from there up to
                        // lastResizedIndex - 1 were squeezed out and get extent zero.
                        if (itemToSetToZero >= actualItemPositions.Count)
                            break;

                        WorksheetItemPosition previewPosition = itemPositions[itemToSetToZero];
                        WorksheetItemPosition actualPosition = actualItemPositions[itemToSetToZero];

                        if (previewPosition.Index != actualPosition.Index)
                            break;

                        if (previewPosition.Extent != actualPosition.Extent)
                        {
                            view.SetItemExtent(actualPosition.Extent, actualPosition.Index);
                        }
                    }

                    // Example: items 5, 6, 7 with 7 resized give lastResizedIndex 3; the preview
                    // kept 5, cut 6 to 8 and put the next visible item in slot 2. The walk sets 6
                    // to 8 and stops at slot 2, which equals 3 - 1, so only item 7 is set to 0. If
                    // the walk covers all slots, neither branch runs.
                    if (itemToSetToZero == lastResizedIndex - 1)
                    {
                        view.SetItemExtent(0, itemPositions[itemToSetToZero].Index);
                    }
                    else if (itemToSetToZero < lastResizedIndex)
                    {
                        // Several squeezed-out items are set to zero with one ranged call covering
                        // the first to the last index.
                        view.SetItemExtentForMany(0, new IntRange[]{ new IntRange(itemPositions[itemToSetToZero].Index, itemPositions[lastResizedIndex - 1].Index) });
                    }
                }
            }
        }

        /// <summary>
        /// Applies one extent to every selected row or column, using the all-items call when the
        /// whole axis is selected.
        /// </summary>
        private static void UpdateSelection(SpreadsheetSelection selection, bool isRow, SpreadsheetScrollRegion view, int newExtent)
        {
            var allItems = isRow ? selection.AllRows : selection.AllColumns;
            bool isAllSelected = isRow ? selection.AreAllRowsSelected : selection.AreAllColumnsSelected;

            if (isAllSelected)
                view.SetItemExtentForAll(newExtent);
            else
                view.SetItemExtentForMany(newExtent, allItems.ToArray());
        }
            #endregion //UpdateItems

        #endregion //Private Methods

    }
}
