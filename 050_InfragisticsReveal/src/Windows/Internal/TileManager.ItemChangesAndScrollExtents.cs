using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Diagnostics.CodeAnalysis;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.Windows.Media.Animation;

using Infragistics.Reveal.Controls.Layouts.Primitives;
using Infragistics.Reveal.Windows.Tiles;

namespace Infragistics.Reveal.Windows.Internal
{
    /// <summary>
    /// This is a helper class to manage all the layout based calculations needed for the tiles.
    /// </summary>
    public partial class TileManager: ILayoutContainer
    {
		#region Internal Methods

        #region ILayoutContainer Members

        // When we add or remove items from the beginning, the layout sequence gets messed up which leads to some problems
        // with the scrolling and the UI itself. So we will simply keep a copy of the items collection in the original 
        // instance and then just operate on that copy.
        //
        internal void OnItemsChanged(System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            // A null copy means nothing has been generated yet; EnsureItemArrayIsAllocated builds
            // it from Items later, so there is nothing to keep in step.
            if (_itemsInOriginalOrder == null)
            {
                // this must be the first time we are generating so there is no need to adjust our array or to adjust the
                // delegate sequence
                return;
            }

            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    {
                        // Items are inserted one at a time at consecutive indexes so the copy and
                        // the sparse array keep the same index for every item.
                        int index = e.NewStartingIndex;

                        int count = e.NewItems.Count;

                        for (int i = 0; i < count; i++)
                        {
                            object newItem = e.NewItems[i];
                            int actualIndex = index + i;

                            _itemsInOriginalOrder.Insert(actualIndex, newItem);

                            // create a new item info for each item in the range
                            ItemInfoBase info = this.GetItemInfo(newItem);

                            // The sparse array is kept index-aligned with the copy; an insert here
                            // must always mirror the insert into the copy.
                            _sparseArray.Insert(actualIndex, info);
                        }

                        break;
                    }
                case NotifyCollectionChangedAction.Move:
                    {
                        // Some sources fill only OldItems for a move, so either list is used just
                        // for its count.
                        System.Collections.IList movedItems = (e.NewItems != null) ? e.NewItems : e.OldItems;
                        int count = movedItems.Count;
                        // Note the >= test: a move whose range reaches the last element also falls
                        // back to a full reset, not only one that overflows. For example, with 5
                        // items, moving 1 item to index 4 gives 4 + 1 >= 5 and resets.
                        if (e.NewStartingIndex + count >= _itemsInOriginalOrder.Count ||
                            e.OldStartingIndex + count >= _itemsInOriginalOrder.Count)
                        {
                            this.ProcessResetNotification();
                            break;
                        }
                       
                        // take the moved items from our own copy of the list since the sequence of the
                        // old and new items in the notification is not guaranteed
                        //
                        object[] movedObjectArray = new object[count];
                        // Items are copied before RemoveRange because the removal shifts the
                        // indexes the copy reads from.
                        for (int i = 0; i < movedObjectArray.Length; i++)                        
                            movedObjectArray[i] = _itemsInOriginalOrder[i+e.OldStartingIndex];
                        
                        _itemsInOriginalOrder.RemoveRange(e.OldStartingIndex, movedItems.Count);
                        // NewStartingIndex is applied after the removal, so it is an index into
                        // the shortened list.
                        _itemsInOriginalOrder.InsertRange(e.NewStartingIndex, movedObjectArray);

                        // The items not moved in the collection could also be understood to have changed their position in the 
                        // indexed based sparse array list. So we just want to clear the sparse array when doing a move.
                        object firstAffectedItem = _sparseArray[Math.Min(e.NewStartingIndex, e.OldStartingIndex)];

                        if (null != firstAffectedItem)
                        {
                            _sparseArray.Clear();
                            // After clearing, the sparse array is expanded back to the item count
                            // so it stays as long as the copy.
                            _sparseArray.Expand(_itemsInOriginalOrder.Count);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Replace:
                    {
                        // Maximized items are checked first because the replaced item may have
                        // been one of them.
                        _panel.VerifyMaximizedItems();
                        
                        int count = e.NewItems.Count;

                        // NewItems and OldItems are paired by position; this assumes both lists
                        // have the same count.
                        for (int i = 0; i < count; i++)
                        {
                            object newItem = e.NewItems[i];
                            object oldItem = e.OldItems[i];

                            // Update the sparse array
                            ItemInfoBase oldInfo = this.GetItemInfo(oldItem);
                            if (null != oldInfo)
                            {	
                                // The old info is located by identity in the sparse array rather
                                // than by the notification index.
                                int actualIndex = _sparseArray.IndexOf(oldInfo);
                                if (actualIndex >= 0)
                                {	
                                    _sparseArray[actualIndex] = GetItemInfo(newItem);
                                }
                            }
                        } // for

                        // update the remove portion
                        RemoveRangeHelper(e.NewStartingIndex, e.OldItems);

                        // update the insert portion
                        _itemsInOriginalOrder.InsertRange(e.NewStartingIndex, e.NewItems);

                    }
                    break;
                case NotifyCollectionChangedAction.Remove:
                    {
                        // Maximized items are verified before the copy changes so a removed
                        // maximized item is dropped.
                        _panel.VerifyMaximizedItems();
                        
                        int index;
                        System.Collections.IList removedItems;

                        // Some sources report the removed items in NewItems; the code accepts
                        // either list and its matching index.
                        if (e.NewItems != null)
                        {
                            index = e.NewStartingIndex;
                            removedItems = e.NewItems;
                        }
                        else
                        {
                            index = e.OldStartingIndex;
                            removedItems = e.OldItems;
                        }

                        int removeCount = removedItems.Count;

                        // removeEnd is the last index removed; for example, index 3 with 2 items
                        // gives 4. Any end beyond the copy means the two are out of step, so a
                        // reset is done instead.
                        int removeEnd = index + removeCount - 1;
                        if (removeEnd >= _itemsInOriginalOrder.Count)
                        {
                            this.ProcessResetNotification();
                            break;
                        }

                        RemoveRangeHelper(index, removedItems);                        

                        break;
                    }
                case NotifyCollectionChangedAction.Reset:
                    {
                        this.ProcessResetNotification();

                        break;
                    }
            } // switch (e.Action)
        }
        #endregion // ILayoutContainer Members

        #region OnScrollOffsetChanged
        internal void OnScrollOffsetChanged(System.Windows.Vector newOffset, System.Windows.Vector oldOffset)
        {
            // The old position is kept so that a remeasure is only requested when the first tile
            // in view changes.
            int oldScrollPosition = _scrollPosition;
            if (false == _scrollTilesHorizontally && false == _scrollTilesVertically)
            {
                // if we aren't doing scrolling per tile, then our scroll offset is calculated and
                // not an indication of what our actual scroll position is
                _scrollLogicalOffset = 0;

                // In pixel scrolling the arrange offset is simply the negated scroll offset, so
                // content moves opposite to the scrollbar.
                _arrangeOffset.X = -newOffset.X;
                _arrangeOffset.Y = -newOffset.Y;
            }
            else
            {
                // if we're doing scrolling per tile, then we will need to update our scroll position
                // based on the new scroll offset
                if (_scrollTilesHorizontally)
                {
                    // In per-tile scrolling the offset is a logical row/column index, translated
                    // into the item scroll position.
                    _scrollPosition = this.GetScrollPositionFromOffset((int)newOffset.X);
                    _scrollLogicalOffset = (int)newOffset.X;

                    // The offset is the offset since the actual scroll position.
                    _arrangeOffset.X = 0d;
                }
                else
                {
                    // The axis that is not scrolled per tile still scrolls by pixels.
                    _arrangeOffset.X = -newOffset.X;
                }

                if (_scrollTilesVertically)
                {
                    _scrollPosition = this.GetScrollPositionFromOffset((int)newOffset.Y);
                    _scrollLogicalOffset = (int)newOffset.Y;

                    _arrangeOffset.Y = 0d;
                }
                else
                {
                    _arrangeOffset.Y = -newOffset.Y;
                }
            }

            // Maximized tiles start from the same offset and only lose the component along the
            // minimized strip's scroll axis.
            _arrangeOffsetForMaxmizedTiles = _arrangeOffset;

            if (_isInMaximizedMode)
            {
                switch (_maximizedTileLocation)
                {
                    case MaximizedTileLocation.Left:
                    case MaximizedTileLocation.Right:
                        // With the strip at the left or right the strip scrolls vertically, so
                        // maximized tiles do not move vertically.
                        _arrangeOffsetForMaxmizedTiles.Y = 0d;
                        break;
                    default:
                        _arrangeOffsetForMaxmizedTiles.X = 0d;
                        break;
                }
            }

            if (oldScrollPosition != _scrollPosition)
                _panel.InvalidateMeasure();
        }
        #endregion // OnScrollOffsetChanged

        #region OnItemResized
        // When a tile is resized, we don't want to do a new layout since we do simple layouts. Rather we will do our 
        // best to automatically readjust the other tiles and resize the viewport left or right as appropriate
        //
        internal void OnItemResized(ItemInfoBase itemInfo, double deltaX, double deltaY)
        {
            // if they are close to 0 then just set it to 0
            if (CoreUtilities.AreClose(deltaX, 0))
                deltaX = 0;

            // Tiny deltas from floating-point noise are treated as no change so they do not
            // trigger a relayout.
            if (CoreUtilities.AreClose(deltaY, 0))
                deltaY = 0;

            // The direction decides which axis is processed first; vertical is first unless the
            // layout flows horizontally.
            bool adjustHorizontally = false;

            if (_isInMaximizedMode)
            {
                switch (_maximizedTileLayoutOrder)
                {
                    case MaximizedTileLayoutOrder.Horizontal:
                    case MaximizedTileLayoutOrder.HorizontalWithLastTileFill:
                        adjustHorizontally = true;
                        break;
                }
            }
            else
            {
                switch (_tileLayoutOrder)
                {
                    case TileLayoutOrder.Horizontal:
                    case TileLayoutOrder.HorizontalVariable:
                    case TileLayoutOrder.UseExplicitRowColumnOnTile:
                        adjustHorizontally = true;
                        break;
                }
            }
            
            // if we are using a horizontal layout, process the horizontal change first; the vertical
            // change is then processed against the updated layout
            if (deltaX != 0 && adjustHorizontally)
            {
                // ItemResizeHelper returns true only when the layout changed and a measure is
                // needed.
                if (ItemResizeHelper(itemInfo, deltaX, 0))
                {
                    _panel.InvalidateMeasure();

                    // update this time to prevent this being recalculated and invalidating the layout again
                    if (deltaY != 0)
                        _panel.UpdateLayout();
                }
                
                // set it to 0 so we don't process it with the code below
                deltaX = 0;
            }
            
            if (deltaY != 0)
            {
                if (ItemResizeHelper(itemInfo, 0, deltaY))
                {
                    _panel.InvalidateMeasure();

                    // update this time to prevent this being recalculated and invalidating the layout again
                    if (deltaX != 0)
                        _panel.UpdateLayout();
                }
            }

            // This runs only for non-horizontal layouts, where the horizontal change is applied
            // after the vertical one.
            if (deltaX != 0 && ItemResizeHelper(itemInfo, deltaX, 0))
                _panel.InvalidateMeasure();
        }
        #endregion // OnItemResized

        /// <summary>
        /// Called when a container is removed due to the ItemContainerGenerator's recycling mode
        /// </summary>
        /// <param name="container"></param>
        internal void RemoveContainer(DependencyObject container)
        {
            // Only containers known to the map are handled; an unknown or null container is
            // ignored.
            if (null != container && _containerToItemMap.ContainsKey(container))
            {
                object item = _containerToItemMap[container];
                _containerToItemMap.Remove(container);

                // clear out the item map too
                if (_layoutItemMap.ContainsKey(item))
                {
                    LayoutItem li = _layoutItemMap[item];
                    // RemoveLayoutItem also clears the container map entry, which is already gone
                    // at this point.
                    this.RemoveLayoutItem(li);
                }
            }
        }
        #region RemoveLayoutItem
        internal void RemoveLayoutItem(TileManager.LayoutItem li)
        {
            DependencyObject container = li.Container;
            object item = li.Item;

            if (null != container && _containerToItemMap.ContainsKey(container))
                _containerToItemMap.Remove(container);

            // A layout item with the same identity is removed directly; otherwise the search falls
            // back to matching by container.
            if (_itemsToBeArranged.Exists(li))
            {
                _itemsToBeArranged.Remove(li);
            }
            else if (null != container)
            {
                // We need to search for the item by the container since the layout item 
                // itself may not be found in the list.
                //
   				foreach (LayoutItem test in _itemsToBeArranged)
                {
                    if (test.Container == container)
                    {
                        // The loop stops right after Remove, so the enumeration is not continued
                        // over the changed list.
                        _itemsToBeArranged.Remove(test);
                        break;
                    }
                }
            }
            if (null != item && _layoutItemMap.ContainsKey(item))
            {
                _layoutItemMap.Remove(item);
            }
        }
        #endregion // RemoveLayoutItem

        internal void SnapshotItemRects()
        {
            foreach (LayoutItem li in _itemsToBeArranged)
            {
                // Current rects are recorded so later layout or animation can start from where
                // each item is now.
                li.SnapshotCurrentRect();
            }
        }

        #region VerifyArrangeSize
        internal void VerifyArrangeSize()
        {
            bool isMaximized;
            GridBagLayoutManager gbl = this.GetOverallGridBagLayout(out isMaximized);

            // The last measured desired size is reused so the arrange size can be checked without
            // a new measure.
            bool invalidate = this.UpdateScrollingInfo(gbl, _lastMeasureDesiredSize, isMaximized, true);

            // A true result means scroll info changed enough that both measure and arrange must
            // run again.
            if (invalidate)
            {
                _panel.InvalidateMeasure();
                _panel.InvalidateArrange();
            }
        }
        #endregion // VerifyArrangeSize

		#endregion // Internal Methods
        
        #region Private Methods

        private void AddItemToBeArranged(LayoutItem li)
        {
            // If we are re-adding an item then its SHOULD be because its no longer a tile 
            // and its now part of the maximized area or we are back in normal mode and the
            // tile is being added. We must do this before adding the item to the list because
            // if it was already a child of the panel then the it has been removed (as part of 
            // the process of checking whether it still existed). In this case there is also a 
            // container to item map entry which will thrown off the removal algorithm later because
            // there is a LayoutItem still in there that does not have a container
            //
            RemoveDuplicateContainerRefs(li);

            // Duplicates must be removed before the add; adding first would leave the new item as
            // a duplicate too.
            _itemsToBeArranged.Add(li);
        }

        #region CalculateTileScrollExtents
        private bool CalculateTileScrollExtents(bool checkIfScrolledTooFar, ref Size extent, ref Size viewport)
        {
            // set our defaults
            int smallChangeValue = 1,
                largeChangeValue = 1,
                newMaxOffset = 0,
                extentValue = 0,
                totalTiles = 1;

            // based on the scroll direction, we'll calculate the viewport extents differently
            Size availableArea = _panel.TileAreaSize;
            // Only the extent along the axis that scrolls by tile matters for the scroll
            // calculation.
            double availableExtent = (_scrollTilesVertically) ? availableArea.Height : availableArea.Width;

            // The result of this method may tell the panel to refresh (which will cause another layout pass).
            // For example, if we're calculating based on normal mode and the count of items per row/column actually
            // changed then we'll want to update our scroll position if its not aligned on the correct boundary.
            bool invokeInvalidateAll = false;

            if (_isInMaximizedMode)
            {
                // the distance we'd want to scroll if we scroll by one full viewport
                GridBagLayoutManager gbl = this.MinimizedTileArea.GridBagManager;
                // In maximized mode the extent is counted in items, since the strip scrolls one
                // tile at a time.
                extentValue = _sparseArray.ScrollCount;

                // our total should at least be 1
                totalTiles = Math.Max(1, gbl.LayoutItems.Count);

                smallChangeValue = 1;

                // A page change moves by the number of tiles currently laid out in the strip.
                largeChangeValue = totalTiles;

                if (gbl.LayoutItems.Count < 1)
                {
                    newMaxOffset = 0;
                }
                else
                {
                    LayoutItem lastItem = (LayoutItem)gbl.LayoutItems[gbl.LayoutItems.Count - 1];
                    _scrollPositionOfLastArrangedItem = lastItem.ItemInfo.ScrollPosition;
                    _scrollLogicalOffsetOfLastArrangedItem = _scrollPositionOfLastArrangedItem;

                    // For example, 20 scrollable items with 6 in view give a max offset of 14.
                    newMaxOffset = Math.Max(extentValue - totalTiles, 0);

                    // The partial-tile adjustment only applies once scrolled and when there is
                    // more than one tile to compare.
                    if (extentValue > 0 && newMaxOffset > 0 && gbl.LayoutItems.Count > 1 && _scrollLogicalOffset > 0)
                    {
                        LayoutItem firstItem = gbl.LayoutItems[0] as LayoutItem;
                        invokeInvalidateAll = this.AdjustMaxOffset(ref newMaxOffset, ref extentValue, ref totalTiles, availableExtent, gbl, firstItem, lastItem, !checkIfScrolledTooFar);
                    }

                    // If we are scrolled to the end and the last item falls just short of the edge of the 
                    // tile area, bump up our viewport a little so the next item is properly included.
                    //
                    if (!invokeInvalidateAll && _scrollPositionOfLastArrangedItem >= extentValue - 1 && totalTiles > extentValue + 1)
                    {
                        bool fromEdge = false;
                        switch(_maximizedTileLocation)
                        {
                            case MaximizedTileLocation.Top:
                            case MaximizedTileLocation.Bottom:
                                fromEdge = lastItem.TargetRect.Right <= _panel.TileAreaSize.Width + 1;
                                break;
                            default:
                                fromEdge = lastItem.TargetRect.Bottom <= _panel.TileAreaSize.Height + 1;
                                break;
                        }

                        if (fromEdge)
                        {
                            totalTiles++;
                            largeChangeValue = totalTiles;
                        }
                    }
                }
            }
            else
            {
                // otherwise, what we use depends on the layout order
                switch (_tileLayoutOrder)
                {
                    case TileLayoutOrder.Vertical:
                    case TileLayoutOrder.Horizontal:
                        {
                            // Calculate the total rows or columns based on the sparse array since the sparse array's count should not
                            // include any hidden items.
                            //
                            extentValue = Math.Max((_sparseArray.ScrollCount + _normalModeItemsPerRowColumn - 1) / Math.Max(_normalModeItemsPerRowColumn, 1), 0);

                            // make sure to consider what the caller wants to see (so a partial item is not visible in
                            // the last column)
                            totalTiles = Math.Max(1, _normalModeRowColumnsInView);

                            // If the actual is greater than our view count then we should account for this since
                            // otherwise we will not scroll the full traverse which may result in the wrong
                            // item actually being scrolled into view.
                            //
                            if (totalTiles < extentValue || _scrollPosition > 0 ||
                                _normalModeRowColumnsInViewActual > _normalModeRowColumnsInView)
                                totalTiles = Math.Max(1, _normalModeRowColumnsInView - 1);

                            smallChangeValue = 1;
                            largeChangeValue = _normalModeRowColumnsInView;

                            GridBagLayoutManager gbl = GridBagLayoutNormal;
                            int lmCount = gbl.LayoutItems.Count;
                            if (0 == lmCount)
                            {
                                _scrollPositionOfLastArrangedItem = 0;
                            }
                            else
                            {
                                // we need to get the scroll position of the actual last item
                                LayoutItem lastItem = (LayoutItem)gbl.LayoutItems[lmCount - 1];
                                _scrollPositionOfLastArrangedItem = lastItem.ItemInfo.ScrollPosition;
                            }

                            _scrollLogicalOffsetOfLastArrangedItem = _scrollPositionOfLastArrangedItem;

                            // We still report the extent and just use 0 as our max offset.
                            //
                            if (_normalModeRowColumnsInView < 1)
                            {
                                newMaxOffset = 0;
                                break;
                            }

                            newMaxOffset = Math.Max(extentValue - totalTiles, 0);

                            if (extentValue <= 0 || lmCount <= 1)
                                break;

                            // This converts the logical row/column offset back to an item position
                            // to check it against the actual scroll position.
                            int scrollLogicalOffset = (_scrollLogicalOffset * _normalModeItemsPerRowColumn);

                            // We need to be on a valid column boundary when the items per row/column changes.
                            // In that case we adjust the position and let the panel refresh its layout.
                            //
                            if (scrollLogicalOffset != _scrollPosition && _normalModeItemsPerRowColumn > 0)
                            {
                                // if we are increased the number of items per row column, we want to round up though
                                // so we can be sure to get the original position since we rounded the wrong way initially
                                if (_lastNormalModeItemsPerRowColumn > _normalModeItemsPerRowColumn)
                                    _scrollLogicalOffset = _scrollPosition / _normalModeItemsPerRowColumn;
                                else
                                    _scrollLogicalOffset = (_scrollPosition + 1) / _normalModeItemsPerRowColumn;

                                _scrollPosition = _scrollLogicalOffset * _normalModeItemsPerRowColumn;
                                invokeInvalidateAll = true;
                                break;
                            }

                            // if the view is only 1 then we are done at this point 
                            if (_normalModeRowColumnsInView <= 1)
                                break;
       
                            LayoutItem liFirst = gbl.LayoutItems[0] as LayoutItem;
                            LayoutItem liLast = gbl.LayoutItems[lmCount - 1] as LayoutItem;
                            bool bypassScrolledTooFarCheck = false == checkIfScrolledTooFar;

                            // If the actual row columns displayed is the row columns in view and we can determine
                            // that the actual row columns is the maximum for the given size then we want to skip
                            // the check if we're scrolling to the end.
                            //
                            if (!bypassScrolledTooFarCheck && _normalModeRowColumnsInViewActual == _normalModeRowColumnsInView)
                            {
                                int maxRowColumns;

                                if (_scrollTilesHorizontally)
                                    maxRowColumns = _panel.GetMaxColumns();
                                else
                                    maxRowColumns = _panel.GetMaxRows();

                                if (maxRowColumns > 0)
                                    bypassScrolledTooFarCheck = _normalModeRowColumnsInViewActual >= maxRowColumns;
                            }
                       
                            invokeInvalidateAll = this.AdjustMaxOffset(ref newMaxOffset, ref extentValue, ref totalTiles, availableExtent, gbl, liFirst, liLast, bypassScrolledTooFarCheck);
                            break;
                        }
                    case TileLayoutOrder.HorizontalVariable:
                    case TileLayoutOrder.VerticalVariable:
                        {
                            extentValue = 0;
                            totalTiles = 1;
                            smallChangeValue = 1;
                            largeChangeValue = 1;
                            newMaxOffset = 0;

                            // we'll query our overall grid bag from the method so we ensure we have one
                            GridBagLayoutManager gbl = this.GridBagLayoutNormalModeOverall;

                            int itemCount = gbl.LayoutItems.Count;
                            if (itemCount == 0)
                            {
                                // An offset that was not zero must be reset, so another layout is
                                // requested.
                                if (0 < _scrollLogicalOffset)
                                    invokeInvalidateAll = true;

                                // Since it we've discarded the last known position, we need to reset our scroll position
                                _scrollPosition = 0;
                                _scrollPositionOfLastArrangedItem = 0;
                                _scrollLogicalOffset = 0;
                                _scrollLogicalOffsetOfLastArrangedItem = 0;
                                _scrollPosition = 0;

                                _variableAvgItemsPerRowColumn = 1;
                                _variableTotalRowColmuns = 0;
                            }
                            else
                            {
                                // when the tiles are arranged in variable mode, we'll only have ROWS
                                // in view OR COLUMNS in view, not COLUMNS x ROWS in view
                                int visibleItems;
                                // Variable layouts scroll along one axis only, so the displayed
                                // columns or rows are the view size.
                                if (_tileLayoutOrder == TileLayoutOrder.VerticalVariable)
                                    visibleItems = _totalColumnsDisplayed;
                                else
                                    visibleItems = _totalRowsDisplayed;

                                // our scroll offset corresponds either to the column # or row # of the first item
                                TileRowColumnLayoutItem tileStart = gbl.LayoutItems[0] as TileRowColumnLayoutItem;

                                // our last item should have our last scroll offset
                                TileRowColumnLayoutItem tileEnd = gbl.LayoutItems[visibleItems - 1] as TileRowColumnLayoutItem;

                                // the first tile's scroll offset is the current scroll offset;
                                _scrollLogicalOffset = tileStart.ScrollOffset;

                                // the last tile's last scroll position
                                _scrollPositionOfLastArrangedItem = tileEnd.GetLastScrollPosition();

                                // its scroll offset
                                _scrollLogicalOffsetOfLastArrangedItem = tileEnd.ScrollOffset;

                                // using the last scroll offset and the last item's scroll position, we can calculate our
                                // average row height FOR THIS VIEW ONLY, which is an approximation.
                                _variableAvgItemsPerRowColumn = Math.Max((double)(_scrollPositionOfLastArrangedItem + 1) / (double)Math.Max(_scrollLogicalOffsetOfLastArrangedItem + 1, 1), 1);

                                int actualItemCount = _sparseArray.ScrollCount;

                                // if we have all the items in the collection
                                if (_scrollPositionOfLastArrangedItem >= actualItemCount - 1)
                                {
                                    // our rows total is the last scroll offset plus 1
                                    _variableTotalRowColmuns = _scrollLogicalOffsetOfLastArrangedItem + 1;

                                    // With everything in view at offset 0 there is nothing to
                                    // scroll, so the extent and viewport are both 1.
                                    if (0 == _scrollLogicalOffset)
                                    {
                                        extentValue = 1;
                                        totalTiles = 1;
                                    }
                                    else
                                    {
                                        // that's our extent
                                        extentValue = _variableTotalRowColmuns;

                                        totalTiles = Math.Max(visibleItems, 1);
                                    }
                                }
                                else
                                {
                                    // otherwise, we will calculate based on the total items divided by the avg rows
                                    // which seems to provide a consistent result
                                    _variableTotalRowColmuns = Math.Max((int)Math.Ceiling(actualItemCount / _variableAvgItemsPerRowColumn), _scrollLogicalOffsetOfLastArrangedItem + 1);

                                    // we'll set that as the extent
                                    extentValue = _variableTotalRowColmuns;

                                    totalTiles = Math.Max(visibleItems, 1);
                                }

                                // we always have at least 1
                                largeChangeValue = Math.Max(visibleItems, 1);

                                // calculate our max offset
                                newMaxOffset = Math.Max(extentValue - totalTiles, 0);
                            }
                            break;
                        }
                }
            } // else

            // assign the appropriate axis
            if (_scrollTilesHorizontally)
            {
                _scrollSmallChange.X = smallChangeValue;
                _scrollLargeChange.X = largeChangeValue;
                _scrollMaxOffset.X = newMaxOffset;
                extent.Width = extentValue;
                viewport.Width = totalTiles;
            }
            else
            {
                _scrollSmallChange.Y = smallChangeValue;
                _scrollLargeChange.Y = largeChangeValue;
                _scrollMaxOffset.Y = newMaxOffset;
                extent.Height = extentValue;
                viewport.Height = totalTiles;
            }

            return invokeInvalidateAll;
        }
        #endregion // CalculateTileScrollExtents

        #region AdjustMaxOffset
        /// <summary>
        /// This returns false on every path, so callers that assign its result never trigger an
        /// extra layout from here.
        /// </summary>
        private bool AdjustMaxOffset(ref int maxOffset, ref int extentValue, ref int viewportValue, double panelExtent, GridBagLayoutManager gbm, LayoutItem liFirst, LayoutItem liLast, bool bypassScrolledTooFarCheck)
        {
            // This method shares the logic between the minimized area and the normal area since
            // the logic there is mostly the same.
            //
            // our max offset should be set to (if the first item is visible, then the maxoffset is whatever it was;
            // otherwise its the maxoffset less the number of columns in view that are not fully visible)
            double firstTop = (_scrollTilesVertically) ? liFirst.TargetRect.Top : liFirst.TargetRect.Left;
            double lastBottom = (_scrollTilesVertically) ? liLast.TargetRect.Bottom : liLast.TargetRect.Right;
            double panelRight = firstTop + panelExtent;

            // A negative value means the last item extends past the far edge of the panel,
            // measured from the first item.
            double scrollToTentativePosition = panelRight - lastBottom;

            if (scrollToTentativePosition < 0 && false == bypassScrolledTooFarCheck && _scrollLogicalOffset >= maxOffset)
            {
                int oldMaxOffset = maxOffset;
                // When the view is at or beyond the max offset and the last item is clipped, the
                // max offset is raised by one past the current offset. It is capped at the last
                // scrollable index.
                maxOffset = Math.Min(this.SparseArray.ScrollCount - 1, _scrollLogicalOffset + 1);
                int addl = (maxOffset - oldMaxOffset);
                viewportValue = viewportValue - addl;

                // A shrunken viewport is held at 1 and the shortfall is added to the extent, so
                // the extent minus the viewport still equals the new max offset.
                if (viewportValue < 1)
                {
                    extentValue += (1 - viewportValue);
                    viewportValue = 1;
                }
            }
            else
            {
                // our max offset should be at least the current offset
                maxOffset = Math.Max(this._scrollLogicalOffset, maxOffset);
            }
            return false;
        }
        #endregion // AdjustMaxOffset
        
        #region CalculateAutoLayoutHelper
        private GridBagLayoutItemDimensionsCollection CalculateAutoLayoutHelper(GridBagLayoutManager gbl, TilesPanelBase.GenerationCache genCache, IEnumerator<ILayoutItem> enumerator, bool autoFitAllItems, Size constraint, int minRows, int minCols, int maxRows, int maxCols, System.Windows.Controls.Orientation orientation)
        {
            Orientation? fillExtraWithSpacing = null;

            // If we're doing the maximized gbl we should fill the extra space.
            //
            if (_gridBagLayoutMaximized == gbl)
            {
                switch (_maximizedTileLocation)
                {
                    case MaximizedTileLocation.Left:
                    case MaximizedTileLocation.Right:
                        fillExtraWithSpacing = Orientation.Horizontal;
                        break;
                    case MaximizedTileLocation.Top:
                    case MaximizedTileLocation.Bottom:
                        fillExtraWithSpacing = Orientation.Vertical;
                        break;
                }
            }

            GridBagLayoutItemDimensionsCollection dims = gbl.CalculateAutoLayout(enumerator, orientation, autoFitAllItems, constraint, minRows, minCols, maxRows, maxCols, fillExtraWithSpacing);

            // The dimensions are processed before they are returned so callers see containers that
            // have been generated or released.
            ProcessDimensionsCollection(gbl, genCache, dims);

            return dims;
        }
        #endregion // CalculateAutoLayoutHelper

        #region CreateExpectedItemsList
        // The sparse array tells us which items we want to generate. This should only be used 
        // where we are generating based on visibility.
        //
        private void CreateExpectedItemsList(TilesPanelBase.GenerationCache genCache)
        {
            // we're done when we've pumped the last item
            if (null == _itemsToBeArranged || 
                _itemsToBeArranged.Count < 1 ||
                GroupItemContainerGenerationMode.Sparse != _panel.ItemContainerGenerationModeResolved)
                return;

            bool showAllTiles = false;

            if (_isInMaximizedMode)
            {
                // if a maximized tile is being animated, then we will show all tiles so the 
                // animation can be smooth
                showAllTiles = _panel.GetShowAllMinimizedTiles();
            }
            else
            {
                // An explicit row/column layout can place any tile anywhere, so every tile is
                // expected.
                showAllTiles = TileLayoutOrder.UseExplicitRowColumnOnTile == _tileLayoutOrder ||
                    _panel.GetShowAllTiles();
            }

            if (showAllTiles)
            {
                // if we want to show all tiles, we simply expect all the items in the source
                genCache._itemsExpectedToBeGenerated = new ArrayList(Items);

                return;
            }

            // we'll need to account for the viewport, but exclude the maximized items since
            // they are added in in the list below
            IList maximizedList = null;
            if (_isInMaximizedMode)
                maximizedList = _panel.GetMaximizedItems();

            int itemsToConsider;

            // While animating, every item that has a container is kept so tiles that are moving
            // out of view are still there.
            if (_panel.GetShouldAnimate())
            {
                // If we are animating we will want to use the count of the layout items that 
                // are up for arrangement plus all maximized items since those will definitely
                // be required for the animation
                genCache._itemsExpectedToBeGenerated = new ArrayList(_itemsToBeArranged.Count);

                if (null != maximizedList)
                    genCache._itemsExpectedToBeGenerated.AddRange(maximizedList);

                foreach (LayoutItem li in _itemsToBeArranged)
                {
                    // Skip the ones that are not containerized
                    DependencyObject container = li.Container;
                    if (null == container)
                        continue;

                    object item = li.Item;
                    if (null != item)
                        genCache._itemsExpectedToBeGenerated.Add(item);
                }

                return;
            }

            // The viewport is in tiles or rows/columns along the axis of the strip or the
            // scrolling direction.
            int viewCount = this.IsMaximizedAreaLeftOrRight ? (int)_panel.ScrollDataInfo._viewport.Height : (int)_panel.ScrollDataInfo._viewport.Width;

            if (_isInMaximizedMode)
            {
                itemsToConsider = Math.Max(1, viewCount);
            }
            else
            {
                // The count of the viewport is whats in view which is not necessarily what we want 
                // when a tile overlays another tile since then columns/rows needed to show them is different.
                // Instead we will use the average rows or columns per viewport and multiply that by the number
                // we actually want to view.
                //
                int avgItemsPerRowColumn;
                switch (_tileLayoutOrder)
                {
                    case TileLayoutOrder.VerticalVariable:
                    case TileLayoutOrder.HorizontalVariable:
                        // We never know for sure what is the actual avg so round up.
                        //
                        avgItemsPerRowColumn = (int)Math.Ceiling(_variableAvgItemsPerRowColumn);
                        break;
                    default:
                        avgItemsPerRowColumn = _normalModeItemsPerRowColumn;
                        break;
                }

                // The extra 1 covers a partially visible item. For example, a viewport of 3
                // columns with 4 items each gives 13 items.
                itemsToConsider = 1 + viewCount * avgItemsPerRowColumn;
            }
            genCache._itemsExpectedToBeGenerated = new ArrayList(itemsToConsider + (null != maximizedList ? maximizedList.Count : 0));
            if (null != maximizedList)
                genCache._itemsExpectedToBeGenerated.AddRange(maximizedList);

            for (int i = 0; i < itemsToConsider; i++)
            {
                // This walks forward from the current scroll position and stops at the end of the
                // scrollable items.
                int itemCount = _scrollPosition + i;

                if (itemCount >= _sparseArray.ScrollCount)
                    break;

                // Get the item - this will add it to the list of items that were generated
                object item = this.GetItemAtScrollIndex(itemCount);

                if (null != item)
                    genCache._itemsExpectedToBeGenerated.Add(item);
            }
        }
        #endregion // CreateExpectedItemsList

        #region EnsureItemArrayIsAllocated
        private void EnsureItemArrayIsAllocated()
        {
            if (null == _itemsInOriginalOrder)
            {
                int itemsCount = this.Items.Count;

                // The spare capacity leaves room for a few inserts before the list grows.
                _itemsInOriginalOrder = new System.Collections.ArrayList(itemsCount + NON_TILE_SCROLL_SMALL_CHANGE);
                this.ExpandCachedItemArrays(itemsCount);
            }
        }
        #endregion // EnsureItemArrayIsAllocated

        #region ExpandCachedItemArrays
        private void ExpandCachedItemArrays(int newCount)
        {
            if (null == _itemsInOriginalOrder)
                return;

            // The copy is padded with nulls so it is at least as long as the sparse array.
            for (int i = _itemsInOriginalOrder.Count; i < newCount; i++)
            {
                _itemsInOriginalOrder.Add(null);
            }

            _sparseArray.Expand(newCount);
        } 
        #endregion // ExpandCachedItemArrays

        #region GenerateMaximizedElements
        private void GenerateMaximizedElements(TilesPanelBase.GenerationCache genCache)
        {
            GridBagLayoutManager gbl = this.GridBagLayoutMaximized;

            // update the sizing of the cells
            gbl.InterItemSpacingHorizontal = _panel.GetInterTileSpacing(false, TileState.Maximized);
            gbl.InterItemSpacingVertical = _panel.GetInterTileSpacing(true, TileState.Maximized);

            bool fillLast = false;
            bool fillLastHorz = false;
            int maxRows = 0;
            int maxColumns = 0;
            Orientation orientation = Orientation.Horizontal;

            switch (_maximizedTileLayoutOrder)
            {
                case MaximizedTileLayoutOrder.HorizontalWithLastTileFill:
                    // in this mode, we want the last item to fill all available columns
                    fillLastHorz = true;
                    break;
                case MaximizedTileLayoutOrder.Vertical:
                    orientation = Orientation.Vertical;
                    // SingleRow and SingleColumn cap the layout at one row or one column; the fill
                    // modes stretch only the last item.
                    break;
                case MaximizedTileLayoutOrder.VerticalWithLastTileFill:
                    // in this mode, we want the last item to fill all available rows
                    fillLast = true;
                    orientation = Orientation.Vertical;
                    break;
                case MaximizedTileLayoutOrder.SingleColumn:
                    // in this mode, we only allow a single column
                    maxColumns = 1;
                    orientation = Orientation.Vertical;
                    break;
                case MaximizedTileLayoutOrder.SingleRow:
                    // in this mode, we only allow a single row
                    maxRows = 1;
                    break;
            }

            // by default, we use Orientation.Horizontal for our direction since most of the time
            // there will only be 1 item
            GridBagLayoutItemDimensionsCollection dims = this.CalculateAutoLayoutHelper(gbl, genCache,
                new LayoutItemGeneratorEnumerator(this, genCache, true, 0, orientation, Infragistics.Reveal.Windows.Selection.ScrollDirection.Increment),
                true, _panel.TileAreaSize, 1, 1, maxRows, maxColumns, orientation);


            _maximizedTileArea.InitializeCachedSizes(dims);
            // Dimension arrays hold boundaries, so their count is one more than the number of
            // columns or rows.
            _totalMaximizedColumns = dims.ColumnDims.Length - 1;
            _totalMaximizedRows = dims.RowDims.Length - 1;

            _totalColumnsDisplayed = _totalMaximizedColumns;
            _totalRowsDisplayed = _totalMaximizedRows;

            int itemsCount = gbl.LayoutItems.Count;
            if (itemsCount > 0)
            {
                if (fillLastHorz)
                {
                    ((LayoutItem)gbl.LayoutItems[itemsCount - 1]).SetFillAvailableColumns(true);
                }
                else if (fillLast)
                {
                    ((LayoutItem)gbl.LayoutItems[itemsCount - 1]).SetFillAvailableRows(true);
                }
            }
        }
        #endregion // GenerateMaximizedElements

        #region GenerateMinimizedElements
        private void GenerateMinimizedElements(TilesPanelBase.GenerationCache genCache)
        {
            GridBagLayoutManager normalTiles = this.GridBagLayoutMinimized;

            // update the sizing of the cells
            normalTiles.InterItemSpacingHorizontal = _panel.GetInterTileSpacing(false, TileState.Minimized);
            normalTiles.InterItemSpacingVertical = _panel.GetInterTileSpacing(true, TileState.Minimized);

            int maxCols;
            int maxRows;
            System.Windows.Controls.Orientation orientation;

            bool showAll = _panel.GetShowAllMinimizedTiles();
            // Turning on show-all resets scrolling to the start, since every tile is then laid
            // out.
            if (showAll != _lastShowAllTiles)
            {
                _lastShowAllTiles = showAll;

                if (showAll)
                {
                    _scrollPosition = 0;
                    _scrollLogicalOffset = 0;
                }
            }

            // The shrink flags are reset to null each pass so that a value from an earlier
            // location or mode does not carry over.
            normalTiles.ShrinkToFitHeight = null;
            normalTiles.ShrinkToFitWidth = null;

            switch (_maximizedTileLocation)
            {
                case MaximizedTileLocation.Left:
                case MaximizedTileLocation.Right:
                    // Beside the maximized area the strip is a single column; above or below it is
                    // a single row.
                    maxRows = 0;
                    maxCols = 1;
                    orientation = Orientation.Horizontal;
                    // Since we'll want to try and preserve the maximized size of the area, we will want to
                    // be able to expand in the opposite axis to the pure reduction in size.
                    //
                    if (showAll)
                        normalTiles.ShrinkToFitHeight = true;

                    normalTiles.ShrinkToFitWidth = true;
                    break;
                default:
                    maxRows = 1;
                    maxCols = 0;
                    orientation = Orientation.Vertical;
                    if (showAll)
                        normalTiles.ShrinkToFitWidth = true;

                    normalTiles.ShrinkToFitHeight = true;
                    break;
            }

            // Not everyone wants to clip the minimized section (e.g. to shrink it) so we'll
            // look at the area alignment and determine how to handle alignments that actually 
            // do some stretching.
            // 
            normalTiles.HorizontalContentAlignment = _panel.GetHorizontalTileAreaAlignment();
            normalTiles.VerticalContentAlignment = _panel.GetVerticalTileAreaAlignment();
            normalTiles.ExpandToFitWidth = normalTiles.HorizontalContentAlignment == HorizontalAlignment.Stretch;
            normalTiles.ExpandToFitHeight = normalTiles.VerticalContentAlignment == VerticalAlignment.Stretch;

            // now update the minimized elements too
            GridBagLayoutItemDimensionsCollection dims = this.CalculateAutoLayoutHelper(normalTiles, genCache,
                new LayoutItemGeneratorEnumerator(this, genCache, false, _scrollPosition, orientation, Infragistics.Reveal.Windows.Selection.ScrollDirection.Increment),
                showAll, _panel.TileAreaSize, 1, 1, maxRows, maxCols, orientation);

            _minimizedTileArea.InitializeCachedSizes(dims);

            switch (_maximizedTileLocation)
            {
                case MaximizedTileLocation.Left:
                case MaximizedTileLocation.Right:

                    // The strip adds one column or one row to what the maximized area reported;
                    // the other axis takes the larger of the two.
                    _totalColumnsDisplayed++;
                    _totalRowsDisplayed = Math.Max(dims.RowDims.Length - 1, _totalMaximizedRows);
                    
                    break;
                default:
                    _totalRowsDisplayed++;
                    _totalColumnsDisplayed = Math.Max(dims.ColumnDims.Length - 1, _totalMaximizedColumns);
                    break;
            }
        }
        #endregion // GenerateMinimizedElements
        #endregion // Private Methods
    }
}
