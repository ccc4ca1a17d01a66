/*
 * Manages part of the tile layout. It resizes items through grid-bag layout managers and keeps the
 * maps from data items to item infos and layout items. It keeps the sparse array of scroll slots
 * in step with the items list when that list is reset. It computes scroll extents and implements
 * the ILayoutContainer callbacks that report bounds and place items. A resize runs from
 * ItemResizeHelper into a grid-bag manager's ResizeItem, and the returned sizes become
 * preferred-size overrides on item infos, which later measures read. ProcessResetNotification,
 * RemoveItemFromMaps and RemoveRangeHelper share _itemsInOriginalOrder, _sparseArray, _itemInfoMap
 * and _layoutItemMap and must leave them consistent with each other. The generator enumerator
 * hands out item indices, either for maximized items or by walking scroll indices from a start
 * index.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls.Layouts.Primitives;
using Infragistics.Reveal.Windows.Helpers;
using Infragistics.Reveal.Windows.Selection;
using Infragistics.Reveal.Windows.Tiles;

#pragma warning disable 436
namespace Infragistics.Reveal.Windows.Internal
{
    public partial class TileManager : ILayoutContainer
    {
        /// <summary>
        /// Records an item's row, column, target rect and preferred size, together with its
        /// maximized state at construction time. VerifyMaximizeState later moves the stored rect
        /// when that state has changed, so the item can return to its earlier place after a
        /// maximize and restore cycle.
        /// </summary>
        private class ItemRowColumnSizeInfo
        {
            private ItemInfoBase _info; // I know it has an index and a panel reference. This is just to make our life easier
            private int _row;
            private int _column;
            private Rect _targetRect;
            private Size _preferredSize;
            /// <summary>
            /// Holds the maximized state last observed. It changes only when VerifyMaximizeState
            /// sees a different state, so calling that method again with no state change returns a
            /// zero vector.
            /// </summary>
            private bool _wasMaximized;

            internal ItemRowColumnSizeInfo(ItemInfoBase info, int row, int column, Rect targetRect, Size preferredSize)
            {
                _info = info;
                _row = row;
                _column = column;
                _targetRect = targetRect;
                _preferredSize = preferredSize;

                _wasMaximized = info.GetIsMaximized();
            }

            internal int Column
            {
                get { return _column; }
            }

            internal ItemInfoBase Info
            {
                get { return _info; }
            }

            internal int Row
            {
                get { return _row; }
            }

            internal Size PreferredSize
            {
                get { return _preferredSize; }
            }

            internal Rect TargetRect
            {
                get { return _targetRect; }
            }

            internal bool WasMaximized
            {
                get { return _wasMaximized; }
            }

            /// <summary>
            /// Test whether the maximize state is different from when previously checked,
            /// and if so, calculate a new rect and a new preferred size for use in laying out the
            /// item so that when it has transitioned back and forth between its maximized state and 
            /// minimized state, it will be back where it used to be.
            /// </summary>
            /// <param name="offset">The offset essentially given to every minimized item.</param>
            /// <param name="offsetForMaxmizedTiles">The offset essentially given to every maximized item.</param>
            internal Vector VerifyMaximizeState(Vector offset, Vector offsetForMaxmizedTiles)
            {
                // the maximized offset contains the logic for whether the maximized tiles are arranged
                // in a row, column or row and column. maximized tiles take precedence. so determine
                // the minimized offset relative to that. so if the maximized tiles take precedence
                // we'll subtract their offset from the actual offset (min item state) and otherwise
                // we'll subtract the maxmized offsete from the current offset (min item state).
                bool isMaximized = _info.GetIsMaximized();
                // Worked example: an item that was maximized and is now not, with offset (0,200)
                // and maximized offset (0,0), gets delta (0,0)-(0,200) = (0,-200). The reverse
                // transition gets (0,200).
                if (this._wasMaximized != isMaximized)
                {
                    Vector delta;
                    if (_wasMaximized)
                    {
                        delta = offsetForMaxmizedTiles - offset;
                    }
                    else
                    {
                        delta = offset - offsetForMaxmizedTiles;
                    }
                    // _targetRect is a mutable struct field, so Offset moves the stored rect in
                    // place rather than moving a copy.
                    _targetRect.Offset(delta);

                    // switch to a new state
                    this._wasMaximized = isMaximized;

                    // return the delta to update the actual dimensions.
                    return delta;
                }

                // return an empty vector if no changes occurred.
                return new Vector();
            }
        }

        #region Private data members

        private ContainerToItemMapWrapper _containerToItemMap = new ContainerToItemMapWrapper();

        /// <summary>
        /// Maps a data item to its layout item. RemoveItemFromMaps looks up an item here to find
        /// the layout item to remove.
        /// </summary>
        private WeakDictionary<Object, LayoutItem> _layoutItemMap = new WeakDictionary<Object, LayoutItem>(/*keyCodeRefersToKeyObject*/ true, 
                                                                                                                     /*keepAliveEnabled*/ false);

        /// <summary>
        /// Maps a data item to its item info. The finally block of ProcessResetNotification removes
        /// every entry whose info Index is negative.
        /// </summary>
        private WeakDictionary<object, ItemInfoBase> _itemInfoMap = 
        new WeakDictionary<object, ItemInfoBase>(/*keyCodeRefersToKeyObject*/ true, 
                                                               /*keepAliveEnabled*/ false);

        /// <summary>
        /// Holds the layout items queued for arrange. RemoveDuplicateContainerRefs removes older
        /// entries that point at the same container as a newer layout item.
        /// </summary>
        private HashSet _itemsToBeArranged = new HashSet();

        /// <summary>
        /// Filled by ProcessDimensionsCollection with the item info of each tile layout item it
        /// processes.
        /// </summary>
        private List<ItemInfoBase> _itemsInView = new List<ItemInfoBase>();

        /// <summary>
        /// Holds one slot per item. Reset handling expects its Count to equal the length of
        /// _itemsInOriginalOrder, and its ScrollCount bounds the indices the generator enumerator
        /// walks.
        /// </summary>
        private ScrollManagerSparseArray _sparseArray = new ScrollManagerSparseArray();

        #endregion //Private data members

        #region Private methods

        /// <summary>
        /// Returns the value of a grid-bag row or column property for an element, based on
        /// _lastElementState. Normal state, including a null state, returns the element's own
        /// value. Maximized state places tiles by _maximizedTileLayoutOrder; for example, with
        /// SingleColumn it gives Column 0, ColumnSpan 1, Row -1 and RowSpan 0. Every other state is
        /// treated as not maximized.
        /// </summary>
        private object GetRowColumnProperty(DependencyObject element, DependencyProperty property)
        {
            ITileConstraints constraints = GetItemConstraints(element);
            var state = _lastElementState ?? TileState.Normal;
            bool isMaximized = false;

            switch (state)
            {
                case TileState.Normal:
                    return element.GetValue(property);
                case TileState.Maximized:
                    isMaximized = true;
                    break;
            }

            // Despite the name, this flag is true when the maximized area is on the left or right.
            // Minimized tiles then get Column 0, ColumnSpan 1, Row -1 and RowSpan 0, which stacks
            // them in a single column.
            bool isMinimized = this.IsMaximizedAreaLeftOrRight;

            switch (property.Name)
            {
                case "Column":
                    if (isMaximized)
                        return _maximizedTileLayoutOrder == MaximizedTileLayoutOrder.SingleColumn ? 0 : -1;
                    if (isMinimized)
                        return 0;
                    return -1;
                case "ColumnSpan":
                    if (isMaximized)
                        return _maximizedTileLayoutOrder == MaximizedTileLayoutOrder.SingleColumn ? 1 : 0;
                    if (isMinimized)
                        return 1;
                    return 0;
                case "ColumnWeight":
                    return 0.0f;
                case "Row":
                    if (isMaximized)
                        return _maximizedTileLayoutOrder == MaximizedTileLayoutOrder.SingleRow ? 0 : -1;
                    if (isMinimized)
                        return -1;
                    return 0;
                case "RowSpan":
                    if (isMaximized)
                        return _maximizedTileLayoutOrder == MaximizedTileLayoutOrder.SingleRow ? 1 : 0;
                    if (isMinimized)
                        return 0;
                    return 1;
                // Only a MinimizedExpanded tile beside a left or right maximized area gets row
                // weight 1. Every other tile gets 0, so only expanded minimized tiles receive a
                // share of the spare row space.
                case "RowWeight":

                    if (isMinimized && state == TileState.MinimizedExpanded)
                        return 1.0f;
                    return 0.0f;
            }
			
			// Any property name not handled above yields null.
			return null;
        }

        /// <summary>
        /// Asks the grid-bag manager for the dimensions of all its items and returns li's column or
        /// row. Returns -1 when li has no dimensions entry.
        /// </summary>
        private int GetRowColumnSlot(bool isColumn, ILayoutItem li, GridBagLayoutManager gbm)
        {
            var dims = gbm.GetLayoutItemDimensions(this, gbm);
            var lidims = dims[li];
            if (lidims != null)
            {
                return isColumn ? lidims.Column : lidims.Row;
            }

            return -1;
        }

        /// <summary>
        /// Scans the items of the overall maximized-mode grid bag in order and returns the first
        /// tile area item for the given area. Returns null when none matches.
        /// </summary>
        private TileManager.TileAreaLayoutItem GetTileAreaLayoutItem(TileArea area)
        {
            var mainGB = GridBagLayoutMaximizedModeOverall;
            int count = mainGB.LayoutItems.Count;
            for (int i = 0; i < count; i++)
            {
                TileManager.TileAreaLayoutItem framework = mainGB.LayoutItems[i] as TileManager.TileAreaLayoutItem;
                if (framework != null)
                {
                    if (framework.Area == area)
                        return framework;
                }
            }

            return null;
        }

        /// <summary>
        /// Invalidating measure from inside a measure pass is not done directly. It is posted
        /// through the dispatcher at Send priority and runs after the current pass. The posted
        /// lambda checks _panel again because the field may have been cleared by the time it runs.
        /// </summary>
        private void InvalidatePanelMeasure()
        {
            if (_panel != null)
            {
                if (_panel._isInMeasure)
                {
                    _panel.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        if (_panel != null)
                            _panel.InvalidateMeasure();
                    }), System.Windows.Threading.DispatcherPriority.Send);
                }
                else
                {
                    _panel.InvalidateMeasure();
                }
            }
        }

		/// <summary>
		/// Applies a resize drag of deltaX and deltaY to one item and returns whether any item size
		/// changed. It returns false when the item has no layout item or no containing grid bag.
		/// The new sizes are stored as PreferredSizeOverride values on item infos rather than being
		/// arranged directly.
		/// </summary>
		private bool ItemResizeHelper(ItemInfoBase itemInfo, double deltaX, double deltaY)
        {
            LayoutItem li = GetLayoutItem(itemInfo.Item);
            if (li == null)
                return false;

            if (this._isInMaximizedMode == false)
            {
                // Plain Horizontal and Vertical orders outside maximized mode bypass the grid bag.
                // Example: a target of 200x100 with deltaX 30 and deltaY -150 becomes 230x1,
                // because each side is clamped at 1. UpdatePreferredSizeOverride then stores
                // 229.5x0.5.
                if (_tileLayoutOrder == TileLayoutOrder.Horizontal ||
                    _tileLayoutOrder == TileLayoutOrder.Vertical)
                {
                    // calculate the new preffered size for the item.
                    ItemInfoBase liInfo = li.ItemInfo;
                    if (liInfo != null)
                    {
                        Size oldTargetSize = li.TargetRect.Size;
                        oldTargetSize.Width = Math.Max(1.0, oldTargetSize.Width + deltaX);
                        oldTargetSize.Height = Math.Max(1.0, oldTargetSize.Height + deltaY);
                        UpdatePreferredSizeOverride(oldTargetSize, deltaX, deltaY, li, liInfo);
                        return true;
                    }
                    return false;
                }
            }

            // lm receives the layout item that owns gbm, such as a row/column section, when there
            // is one. That item, or otherwise gbm itself, is passed as the container context for
            // ResizeItem.
            GridBagLayoutManager gbm = GetContainingGridBagLayoutManager(li, out ILayoutItem lm);
            if (gbm == null)
                return false;

            object containerContext = lm == null ? (object)gbm : lm;

            // The fit flags are saved because the explicit-section branch below turns some of them
            // off for this resize only. They are restored right after ResizeItem, so the manager
            // keeps its settings for later layouts.
            bool saveOffExpandToFitWidth = gbm.ExpandToFitWidth;
            bool saveOffExpandToFitHeight = gbm.ExpandToFitHeight;
            bool? saveOffShrinkToFitWidth = gbm.ShrinkToFitWidth;
            bool? saveOffShrinkToFitHeight = gbm.ShrinkToFitHeight;
            bool expandHorizontalStretch = (gbm.HorizontalContentAlignment == HorizontalAlignment.Stretch);
            bool expandVerticalStretch = (gbm.VerticalContentAlignment == VerticalAlignment.Stretch);

            // In an explicit row/column section, one dimension is kept in step across sections:
            // width under SynchronizeTileWidthsAcrossRows, otherwise height. Stretch and fit are
            // turned off for that dimension so ResizeItem does not spread the change over other
            // tiles. Each tile in the section first gets its override fixed to its current size in
            // that dimension.
            if (lm is ExplicitRowColumnLayoutItem siblingSection)
            {
                double fixWidth = 0.0;
                double fixHeight = 0.0;
                if (_explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileWidthsAcrossRows)
                {
                    expandHorizontalStretch = false;
                    gbm.ExpandToFitWidth = false;
                    gbm.ShrinkToFitWidth = false;
                    fixWidth = deltaX;
                }
                else
                {
                    expandVerticalStretch = false;
                    gbm.ExpandToFitHeight = false;
                    gbm.ShrinkToFitHeight = false;
                    fixHeight = deltaY;
                }

                SetPreferredSizeOverrideToTargetSize(fixWidth, fixHeight, siblingSection);
            }
                        
            // Returns the new size for each affected layout item; the key is the item and the
            // value is its size.
            var newItems = gbm.ResizeItem(this, containerContext, li,
                deltaX, deltaY, expandHorizontalStretch, expandVerticalStretch);

            gbm.ExpandToFitWidth = saveOffExpandToFitWidth;
            gbm.ExpandToFitHeight = saveOffExpandToFitHeight;
            gbm.ShrinkToFitWidth = saveOffShrinkToFitWidth;
            gbm.ShrinkToFitHeight = saveOffShrinkToFitHeight;

            // Counted before the loop. The method's result is true only when ResizeItem reported
            // at least one item.
            int count = newItems.Count;
            foreach (var kvp in newItems)
            {
                var li2 = kvp.Key as LayoutItem;
                if (li2 != null)
                {
                    ItemInfoBase liInfo = li2.ItemInfo;
                    if (liInfo != null)
                    {
                        double deltaXForCalcPreffered = deltaX;
                        double deltaYForCalcPreffered = deltaY;
                        // Neighbours of the dragged item keep only the delta along the flow of a
                        // variable layout. Under HorizontalVariable their deltaY is zeroed, so
                        // their height override keeps its previous value, or becomes 0 if none was
                        // set.
                        if (li2 != li)
                        {
                            if (this._tileLayoutOrder == TileLayoutOrder.HorizontalVariable)
                            {
                                deltaYForCalcPreffered = 0.0;
                            }
                            else if (this._tileLayoutOrder == TileLayoutOrder.VerticalVariable)
                            {
                                deltaXForCalcPreffered = 0.0;
                            }
                        }

                        UpdatePreferredSizeOverride(kvp.Value, deltaXForCalcPreffered, deltaYForCalcPreffered, li2, liInfo);
                    }
                }
            }

            // After an explicit-section resize, the synchronized dimension is passed on to the
            // sibling sections. This happens only when that dimension actually changed and the
            // source section stretches in it.
            if (lm is ExplicitRowColumnLayoutItem siblingSection1)
            {
                bool doSectionSync = false;

                if (_explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileWidthsAcrossRows)
                {
                    doSectionSync = deltaX != 0.0 && siblingSection1.GridBagManager.HorizontalContentAlignment == HorizontalAlignment.Stretch;
                }
                else
                {
                    doSectionSync = deltaY != 0.0 && siblingSection1.GridBagManager.VerticalContentAlignment == VerticalAlignment.Stretch;
                }

                if (doSectionSync)
                {
                    double deltaXSibs = 0, deltaYSibs = 0;
                    if (_explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileWidthsAcrossRows)
                    {
                        deltaXSibs = deltaX;
                    }
                    else
                    {
                        deltaYSibs = deltaY;
                    }

                    var nativeGBLManager = GridBagLayoutNormalModeOverall;
                    // Resizes the source section inside the overall normal-mode grid bag, passing
                    // only the synchronized delta. This yields new sizes for its sibling sections.
                    var siblingResults = nativeGBLManager.ResizeItem(this, nativeGBLManager,
                        siblingSection1, deltaXSibs, deltaYSibs,
                        gbm.HorizontalContentAlignment == HorizontalAlignment.Stretch,
                        gbm.VerticalContentAlignment == VerticalAlignment.Stretch);

                    var count1 = siblingResults.Count;
                    foreach (var kvp in siblingResults)
                    {
                        // Each sibling other than the source keeps its location and takes the new
                        // size. Its tiles' overrides are fixed, and its grid bag is invalidated so
                        // its min, max and preferred sizes are recomputed from the new overrides.
                        if (kvp.Key is ExplicitRowColumnLayoutItem siblingLayoutItem && siblingLayoutItem != siblingSection1)
                        {
                            siblingLayoutItem.Rect = new Rect(siblingLayoutItem.Rect.Location, kvp.Value);
                            SetPreferredSizeOverrideToTargetSize(deltaXSibs, deltaYSibs, siblingLayoutItem);
                            siblingLayoutItem.GridBagManager.InvalidateLayout();
                            siblingLayoutItem.CalculateminMaxPreffered();
                        }
                    }

                    // The source section's tiles already have new overrides. Their cached
                    // preferred sizes are cleared before the section recomputes its own min, max
                    // and preferred sizes.
                    foreach (var item in siblingSection1.GridBagManager.LayoutItems)
                    {
                        if (item is LayoutItem tileLayoutItem)
                        {
                            tileLayoutItem.DirtyPreferredSizeCache();
                        }
                    }

                    siblingSection1.GridBagManager.InvalidateLayout();
                    siblingSection1.CalculateminMaxPreffered();
                }
            }

            return count > 0;
        }

		/// <summary>
		/// If the panel now reports a different manager, this instance stops listening and drops
		/// _itemsControl, so later changes no longer reach it. Otherwise the change is forwarded to
		/// OnItemsChanged.
		/// </summary>
		private void OnItemsCollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (this._itemsControl == null)
                return;

            if (this != this._panel.GetManager())
            {
                ((System.Collections.Specialized.INotifyCollectionChanged)this._itemsControl.Items).CollectionChanged -= this.OnItemsCollectionChanged;
                this._itemsControl = null;
            }
            else
            {
                this.OnItemsChanged(e);
            }            
        }

        /// <summary>
        /// Handles each entry of a computed dimensions collection. A tile layout item receives its
        /// dimensions, is queued for arrange, is recorded as in view and is registered in the
        /// generation cache. A row/column section processes its own generated elements instead.
        /// Every entry, of any type, is then added to gbl keyed by itself.
        /// </summary>
        private void ProcessDimensionsCollection(GridBagLayoutManager gbl, Infragistics.Reveal.Windows.Tiles.TilesPanelBase.GenerationCache genCache, GridBagLayoutItemDimensionsCollection dimsCollection)
        {
            foreach (ILayoutItem li in dimsCollection)
            {
                if (li is LayoutItem framework)
                {
                    framework.SetDimensions(dimsCollection[framework]);
                    AddItemToBeArranged(framework);

                    _itemsInView.Add(framework.ItemInfo);

                    UpdateGenCacheOnItemAdded(genCache, framework);

                    // A maximized tile that has a container is given ZIndex 1000, so it draws
                    // above tiles with the default ZIndex.
                    if (framework.ItemInfo.GetIsMaximized() && framework.Container != null)
                        framework.Container.SetValue(Panel.ZIndexProperty, 1000);
                }
                else if (li is TileRowColumnLayoutItem rowColumnSection)
                {
                    rowColumnSection.ProcessGeneratedElements(genCache);
                }

                gbl.LayoutItems.Add(li as ILayoutItem, li as ILayoutItem);
            }
        }

        /// <summary>
        /// Brings the cached item state in line with the items list after a Reset. A slot count
        /// mismatch or a changed order clears the sparse array and the original-order list and
        /// requests a new measure. Otherwise the cached arrays are trimmed or grown to the new
        /// count. The finally block runs even on the early returns and drops every item info whose
        /// Index is negative.
        /// </summary>
        private void ProcessResetNotification()
        {
            this._panel.VerifyMaximizedItems();

			try
			{
                if (_itemsInOriginalOrder == null)
                    return;

                ArrayList oldList = new ArrayList(_itemsInOriginalOrder.Count);

                var itemsControlItems = this.Items;
                int newItemCount = itemsControlItems.Count;
                int oldItemCount = _itemsInOriginalOrder.Count;

                // The sparse array is expected to hold one slot per original item. If the counts
                // differ, the array is rebuilt empty at the new item count.
                if (_sparseArray.Count != oldItemCount)
                {
                    // we're out of whack. clear.                    
                    _sparseArray.Clear();
                    _sparseArray.Expand(newItemCount);
                    _itemsInOriginalOrder = null;
                    InvalidatePanelMeasure();                    
                    return;
                }
                else
                {
                    // determine if the set of "remaining items in" the original list
                    // correspond to the same items in the new list in the same order.
                    bool areRemainingItemsInSameOrderAsNewList = true;
                    int numRemaining = 0;
                    // Scans backwards and compares each remaining (non-null) original item with
                    // the new item at the same index. Example: old [A,null,C] against new [A,B,C]
                    // matches C at 2 and A at 0, giving numRemaining 2. Against new [A,C], C at
                    // index 2 is out of range, so the order is judged changed.
                    for (int i = oldItemCount - 1; i >= 0; i--)
                    {
                        var item = _itemsInOriginalOrder[i];
                        if (item != null)
                        {
                            numRemaining++;

                            // if we are beyond the index of the new list of items (either because the remaining item 
                            // exceeds the number of items in the new list or there is a mismatch) indicate that we
                            // are out of whack and break out of the loop.
                            if (i >= newItemCount || item != itemsControlItems[i])
                            {
                                areRemainingItemsInSameOrderAsNewList = false;
                                break;
                            }
                        }
                    }

                    // if there are no items in the original list or the list wasn't good, 
                    // start over
                    if (numRemaining == 0 || !areRemainingItemsInSameOrderAsNewList)
                    {
                        // take extra steps to free up memory.
                        _itemsInOriginalOrder = null;
                        _sparseArray.Clear();
                        InvalidatePanelMeasure();                        
                        return;
                    }


                    // Example: with 5 old items and 3 new ones, the items at slots 3 and 4 lose
                    // their sparse entries through their item infos. The original-order list is
                    // then cut by 2.
                    if (newItemCount < oldItemCount)
                    {
                        // remove info that corresponds to the end slots (we know that the remaining items are 
                        // within the range that we confirmed above, so the remaining slots at the end need to
                        // get pruned).
                        for (int i = newItemCount; i < oldItemCount; i++)
                        {
                            var item = _itemsInOriginalOrder[i];
                            if (item != null)
                            {
                                ItemInfoBase itemInfo = GetItemInfo(item, false, -1);
                                if (itemInfo != null)
                                {
                                    _sparseArray.Remove(itemInfo);
                                }
                            }
                        }

                        // trim the extra items at the end to get the right size
                        _itemsInOriginalOrder.RemoveRange(newItemCount, oldItemCount - newItemCount);

                        // finally prune any missing slots (such as those that were not 
                        // generated and set to NoSlot due to being outside the view
                        int sparseArrayCount = _sparseArray.Count;
                        // Any sparse slots still beyond the new count, such as slots that never
                        // had an item info, are removed so the sparse array count matches the new
                        // item count.
                        if (sparseArrayCount > newItemCount)
                        {
                            _sparseArray.RemoveRange(newItemCount, sparseArrayCount - newItemCount);
                        }
                    }
                    else if (newItemCount > oldItemCount)
                    {
                        // Growth is handled by ExpandCachedItemArrays with the new item count.
                        this.ExpandCachedItemArrays(newItemCount);
                    }
                }
			}
			finally
			{
                // Keys are collected first and removed afterwards, so _itemInfoMap is not modified
                // while it is being enumerated.
                var listOfItems = new System.Collections.ArrayList();
                foreach (var kvp in _itemInfoMap)
                {
                    if (kvp.Value.Index < 0)
                    {
                        listOfItems.Add(kvp.Key);
                    }
                }

                int count = listOfItems.Count;
                for (int i = 0; i < count; i++)
                {
                    this.RemoveItemFromMaps(listOfItems[i]);
                }
			}
        }

        /// <summary>
        /// Makes sure a container is referenced by only one queued layout item. With a generation
        /// cache, only the layout item cached for this container is checked, and it is removed from
        /// the queue and the cache if it differs from layoutItem. Without a cache, the queue is
        /// scanned and the first other item with the same container is removed.
        /// </summary>
        private void RemoveDuplicateContainerRefs(TileManager.LayoutItem layoutItem)
        {
            DependencyObject container = layoutItem.Container;
            if (container == null)
                return;

            if (_genCache != null)
            {
                // for perf optimization simply check against the value in the cache,
                // if any. if not, do nothing.
                if (_genCache._previousItemsToBeArrangedTempCache.TryGetValue(container, out LayoutItem previousLayoutItem))
                {
                    if (previousLayoutItem != layoutItem)
                    {
                        if (_itemsToBeArranged.Exists(previousLayoutItem))
                        {
                            _itemsToBeArranged.Remove(previousLayoutItem);
                        }

                        _genCache._previousItemsToBeArrangedTempCache.Remove(container);
                    }
                }
            }
            else
            {                
                // otherwise walk through all the items to be arranged and see if
                // there is a previous layout item entry that references this container.
                foreach (LayoutItem previousLayoutItem in _itemsToBeArranged)
                {
                    if (previousLayoutItem != layoutItem &&
                        previousLayoutItem.Container == container)
                    {
                        // for tmp fix only (due to virtualization and reusing layout items after a scroll) 
                        // remove the previous corresponding layout item to this container
                        _itemsToBeArranged.Remove(previousLayoutItem);
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// When the item has an info, that info is removed from both the map and the sparse array.
        /// Otherwise the last sparse slot is dropped, if any, so the slot count still goes down by
        /// one for each removed item. The mapped layout item is removed in either case.
        /// </summary>
        private void RemoveItemFromMaps(object item)
        {
            // remove the associated information for this item
            if (_itemInfoMap.TryGetValue(item, out ItemInfoBase itemInfo))
            {
                // retrieve the attached info instead of attempting to remove the item info
                // based on a custom item from a sparse panel. Also remove from the map after we
                // retrieve it this way we don't get a null reference for the item info
                _itemInfoMap.Remove(item);
                _sparseArray.Remove(itemInfo);
            }
            else
            {
                if (_sparseArray.Count > 0)
                {
                    // if the item info isn't found, remove at the end. removing items
                    // from the sparse array and also removing items from the item info,
                    // both use a "weak" dictionary, so the gc can release a lot of
                    // the underlying memory at anytime.
                    _sparseArray.RemoveAt(_sparseArray.Count - 1);
                }
            }

            if (_layoutItemMap.ContainsKey(item))
            {
                TileManager.LayoutItem layoutItem = _layoutItemMap[item];
                this.RemoveLayoutItem(layoutItem);
            }
        }

        /// <summary>
        /// Removes list.Count entries from _itemsInOriginalOrder starting at startIndex, then
        /// clears the maps for each removed item. _itemsInOriginalOrder must be non-null and the
        /// range must fit within it, or RemoveRange throws.
        /// </summary>
        private void RemoveRangeHelper(int startIndex, System.Collections.IList list)
        {
            var count = list.Count;
            _itemsInOriginalOrder.RemoveRange(startIndex, count);
            for (int i = 0; i < count; i++)
            {
                var item = list[i];
                RemoveItemFromMaps(item);
            }
        }        

        /// <summary>
        /// Does nothing when both deltas are zero. Otherwise it fixes the override of every tile in
        /// the section to its current target size, in each dimension whose delta is non-zero.
        /// </summary>
        private static void SetPreferredSizeOverrideToTargetSize(double deltaX, double deltaY, ExplicitRowColumnLayoutItem siblingSection)
        {
            if (deltaX == 0.0 && deltaY == 0.0)
            {
                return;
            }

            foreach (var item in siblingSection.GridBagManager.LayoutItems)
            {
                if (item is TileManager.LayoutItem tileLayoutItem)
                {
                    if (tileLayoutItem.ItemInfo is ItemInfoBase itemInfo)
                    {
                        UpdatePreferredSizeOverride(tileLayoutItem.TargetRect.Size, deltaX, deltaY, tileLayoutItem, itemInfo);
                    }
                }
            }
        }

        /// <summary>
        /// Clears the pending sync operation and records the current scroll position and logical
        /// offset as the last ones.
        /// </summary>
        private void SynchLastScrollPosition()
        {
            _synchLastScrollPosOperation = null;
            _lastScrollPosition = _scrollPosition;
            _lastScrollLogicalOffset = _scrollLogicalOffset;
        }

        /// <summary>
        /// A container already in the previous arrange cache is being reused, so it is removed from
        /// that cache. Any other container is recorded as new. After generation, the previous cache
        /// therefore holds only the containers that were not reused.
        /// </summary>
        private static void UpdateGenCacheOnItemAdded(Infragistics.Reveal.Windows.Tiles.TilesPanelBase.GenerationCache genCache, TileManager.LayoutItem li)
        {
            if (genCache._previousItemsToBeArrangedTempCache.ContainsKey(li.Container))
            {
                genCache._previousItemsToBeArrangedTempCache.Remove(li.Container);
            }
            else
            {
                genCache._newItemsToBeArrangedTempCache.Add(li);
            }
        }

        /// <summary>
        /// Builds a new override from the target size, taking 0.5 off each changed dimension. An
        /// unchanged dimension keeps the prior override, or 0 when there was none. Example: target
        /// 230x120 with deltaX 30, deltaY 0 and a prior override of 200x100 gives 229.5x100. The
        /// layout item's preferred-size cache is cleared so the next measure reads the new
        /// override.
        /// </summary>
        private static void UpdatePreferredSizeOverride(System.Windows.Size targetSize, double deltaX, double deltaY, LayoutItem li, ItemInfoBase liInfo)
        {
            Size? prefSize = liInfo.PreferredSizeOverride;
            Size newPrefOverride = new Size();
            if (deltaX != 0.0)
            {
                newPrefOverride.Width = Math.Max(targetSize.Width - .5, 0.0);
            }
            else if (prefSize != null)
            {
                newPrefOverride.Width = prefSize.Value.Width;
            }
            if (deltaY != 0.0)
            {
                newPrefOverride.Height = Math.Max(targetSize.Height - .5, 0.0);
            }
            else if (prefSize != null)
            {
                newPrefOverride.Height = prefSize.Value.Height;
            }
            liInfo.PreferredSizeOverride = newPrefOverride;
            li.DirtyPreferredSizeCache();
        }

        /// <summary>
        /// Decides which axis scrolls by whole tiles and which scrolls by pixels, then pushes the
        /// extents to the panel's scroll data. When not all tiles are shown, the tile axis follows
        /// isScrollingTilesVertically and takes its extents from CalculateTileScrollExtents. A
        /// pixel axis uses a small change of 10 and a large change of the viewport size minus 10,
        /// with a minimum of 10. Returns whether the tile extents were valid.
        /// </summary>
        private bool UpdateScrollingInfo(GridBagLayoutManager gbl, Size preferredSize, bool isScrollingTilesVertically, bool checkIfScrolledTooFar)
        {
            _scrollTilesVertically = _scrollTilesHorizontally = false;

            bool isScrollForDim;
            bool showAllTiles;
            if (_isInMaximizedMode)
            {
                isScrollForDim = true;
                showAllTiles = this._panel.GetShowAllMinimizedTiles();
            }
            else
            {
                isScrollForDim = this._panel.GetShowAllTiles();
                showAllTiles = isScrollForDim || this._tileLayoutOrder == TileLayoutOrder.UseExplicitRowColumnOnTile;
            }

            if (showAllTiles == false)
            {
                _scrollTilesHorizontally = !isScrollingTilesVertically;
                _scrollTilesVertically = isScrollingTilesVertically;
            }
            else
            {
                // When all tiles are shown, the last arranged scroll position is the last scroll
                // index, which is ScrollCount minus one.
                _scrollPositionOfLastArrangedItem = _sparseArray.ScrollCount - 1;
            }

            // prepare to pass correct value for prefferedSize as secondary for extents calculation.
            Size prefferedSize;
            // When scrolling is by dimension, the content extent is the grid bag's minimum size
            // rather than the preferred size passed in.
            if (isScrollForDim)
            {
                prefferedSize = gbl.CalculateMinimumSize(this, gbl);
            }
            else
            {
                prefferedSize = preferredSize;
            }

            Size scrollableExtents = new Size();
            Size extentsWithCalcSpace = new Size(1.0, 1.0);
            Size actualTileAreaSize = _panel.TileAreaSize;
            bool validSize = false;

            if (_scrollTilesHorizontally)
            {
                validSize = CalculateTileScrollExtents(checkIfScrolledTooFar, ref scrollableExtents, ref extentsWithCalcSpace);
            }
            else
            {
                _scrollSmallChange.X = 10.0;
                _scrollLargeChange.X = Math.Max(actualTileAreaSize.Width - 10.0, 10.0);
                scrollableExtents.Width = prefferedSize.Width;
                extentsWithCalcSpace.Width = actualTileAreaSize.Width;
                // Example: a viewport width of 500 and a content width of 800 give a maximum
                // offset of 300 and a large change of 490. A content width of 400 gives a maximum
                // offset of 0.
                _scrollMaxOffset.X = Math.Max((scrollableExtents.Width - extentsWithCalcSpace.Width), 0.0);
            }
            if (_scrollTilesVertically)
            {
                validSize = CalculateTileScrollExtents(checkIfScrolledTooFar, ref scrollableExtents, ref extentsWithCalcSpace);
            }
            else
            {
                _scrollSmallChange.Y = 10.0;
                _scrollLargeChange.Y = Math.Max(actualTileAreaSize.Height - 10.0, 10.0);
                scrollableExtents.Height = prefferedSize.Height;
                extentsWithCalcSpace.Height = actualTileAreaSize.Height;
                _scrollMaxOffset.Y = Math.Max((scrollableExtents.Height - extentsWithCalcSpace.Height), 0.0);
            }
            // validSize becomes true only when CalculateTileScrollExtents reports valid extents
            // for a tile axis. When checkIfScrolledTooFar is false, the scroll data is updated
            // anyway.
            if (validSize || checkIfScrolledTooFar == false)
            {
                var scrollData = _panel.ScrollDataInfo;

                // An axis with no room to scroll gets both its extent and its viewport set to 1.
                if (_scrollMaxOffset.X == 0.0)
                {
                    extentsWithCalcSpace.Width = 1.0;
                    scrollableExtents.Width = 1.0;
                }
                if (_scrollMaxOffset.Y == 0.0)
                {
                    extentsWithCalcSpace.Height = 1.0;
                    scrollableExtents.Height = 1.0;
                }

                // The logical offset in tiles goes into the offset of whichever axis scrolls by
                // tile.
                if (this._scrollTilesVertically)
                {
                    scrollData._offset.Y = _scrollLogicalOffset;
                }
                else if (this._scrollTilesHorizontally)
                {
                    scrollData._offset.X = _scrollLogicalOffset;
                }

                scrollData.VerifyScrollData(extentsWithCalcSpace, scrollableExtents);
            }
            return validSize;
        }

        /// <summary>
        /// A negative index means the index is unknown, so the item is looked up in Items. The
        /// method returns false if the item is not found and otherwise passes back the index it
        /// found.
        /// </summary>
        private bool VerifyItemSlot(Object item, ref int originalItemIndex)
        {
            if (originalItemIndex < 0)
            {
                originalItemIndex = this.Items.IndexOf(item);

                if (originalItemIndex < 0)
                {
                    return false;
                }
            }
            return true;
        }

		/// <summary>
		/// The maximized and minimized grid bags map to their tile areas' rects, and row/column
		/// sections return their own rects. Any other grid bag gets the panel's tile area size.
		/// Each infinite side is replaced by the preferred size, and each side is then raised to at
		/// least the minimum size. Example: an area of 600 by infinity with preferred 580x900 and
		/// minimum 300x400 gives 600x900.
		/// </summary>
		Rect ILayoutContainer.GetBounds(object containerContext)
        {
            if (containerContext == this._gridBagLayoutMaximized)
            {
                return this.MaximizedTileArea.Rect;
            }            
            if (containerContext == this._gridBagLayoutMinimized)
            {
                return this.MinimizedTileArea.Rect;
            }
            if (containerContext is TileManager.TileRowColumnLayoutItem containerLayout0)
            {
                return containerLayout0.Rect;
            }
            if (containerContext is TileManager.ExplicitRowColumnLayoutItem containerLayout1)
            {
                return containerLayout1.Rect;
            }

            GridBagLayoutManager gm = containerContext as GridBagLayoutManager;
            Size tileAreaSize = this._panel.TileAreaSize;
            if( gm != null )
			{
                if (Double.IsPositiveInfinity(tileAreaSize.Width) || Double.IsPositiveInfinity(tileAreaSize.Height))
				{
                    var preferredSize = gm.CalculatePreferredSize(this, gm);
                    if (Double.IsPositiveInfinity(tileAreaSize.Width))
                        tileAreaSize.Width = preferredSize.Width;
                    if (Double.IsPositiveInfinity(tileAreaSize.Height))
                        tileAreaSize.Height = preferredSize.Height;
				}

                var minSize = gm.CalculateMinimumSize(this, gm);
                tileAreaSize.Width = Math.Max(tileAreaSize.Width, minSize.Width);
                tileAreaSize.Height = Math.Max(tileAreaSize.Height, minSize.Height);

			}            

            return new Rect(tileAreaSize);
        }

		/// <summary>
		/// The overall maximized grid bag positions only tile areas, and the overall normal grid
		/// bag positions only row/column sections. Under any other context, tile layout items take
		/// the rect as their target with the margin kept. Other item types are ignored.
		/// </summary>
		void ILayoutContainer.PositionItem(ILayoutItem item, Rect rect, object containerContext)
        {
            if (containerContext == this._gridBagLayoutMaximizedModeOverall)
            {
                TileManager.TileAreaLayoutItem taItem = item as TileManager.TileAreaLayoutItem;
                if( taItem != null )
				{
                    taItem.Rect = rect;
				}
            }
            else if (containerContext == this._gridBagLayoutNormalModeOverall)
            {
                if (item is TileManager.ExplicitRowColumnLayoutItem explicitItem)
                {
                    explicitItem.Rect = rect;
                }
                else if (item is TileManager.TileRowColumnLayoutItem tileItem)
                {
                    tileItem.Rect = rect;
                }
            }
            else if (item is LayoutItem tileLayoutItem)
            {
                tileLayoutItem.SetTargetRect(rect, saveMargin: true);
            }
        }

        private partial class LayoutItemGeneratorEnumerator : System.Collections.Generic.IEnumerator<ILayoutItem>
        {
            private TileManager _manager;
            private TilesPanelBase _panel;
            private TilesPanelBase.GenerationCache _genCache;
            private int _countMaxmized;
            private int _scrollCount;
            private int _startIndex;
            private bool _isEndReached;
            private bool _enumerateMaximizedTiles;
            private System.Collections.IList _items;
            private System.Collections.IList _maximizedItems;
            ILayoutItem _currentItem;

            /// <summary>
            /// A value of -2 means the enumeration has not started. The first call to
            /// GetNextIndexToGen replaces it with 0 for maximized items or with _startIndex
            /// otherwise.
            /// </summary>
            int _currentLogicalIndex = /*BeforeBeginning*/ -2;
            Orientation _orientation;
            ScrollDirection _direction;

            /// <summary>
            /// The scroll count and the maximized item count are captured here. Slots added after
            /// construction are not reached by this enumerator.
            /// </summary>
            internal LayoutItemGeneratorEnumerator(TileManager manager, TilesPanelBase.GenerationCache genCache,
                bool enumerateMaximizedTiles, int startIndex, Orientation orientation, ScrollDirection direction)
            {
                _manager = manager;
                _panel = manager._panel;
                _genCache = genCache;
                _enumerateMaximizedTiles = enumerateMaximizedTiles;
                _items = _manager.Items;
                _scrollCount = _manager.SparseArray.ScrollCount;
                _maximizedItems = _panel.GetMaximizedItems();
                _countMaxmized = _maximizedItems.Count;
                _startIndex = startIndex;
                _orientation = orientation;
                _direction = direction;

                this.Reset();
            }

            private void EnsureNotEndReached()
            {
                if (_isEndReached)
                    throw new InvalidOperationException(SR.GetString("LE_InvalidOperationException_1"));
            }

            /// <summary>
            /// In maximized mode, returns the Index of the next maximized item that is not closed,
            /// continuing from where the last call stopped, and -1 once the list is exhausted.
            /// Otherwise it returns the Index of the item at the current scroll index, then steps
            /// forward or backward according to _direction. It returns -1 outside [0, ScrollCount)
            /// or when that slot has no item. Example: start 5, backward gives the items at scroll
            /// indices 5, 4, ... 0, then -1.
            /// </summary>
            private int GetNextIndexToGen()
            {
                if (_enumerateMaximizedTiles)
                {
                    if (_countMaxmized > 0)
                    {
                        if (_currentLogicalIndex < -1)
                        {
                            _currentLogicalIndex = 0;
                        }
                        while (_currentLogicalIndex < _countMaxmized)
                        {
                            object maxedItem = _maximizedItems[_currentLogicalIndex];
                            _currentLogicalIndex++;
                            // return index of first maxed not closed item if any
                            ItemInfoBase itemInfo = _manager.GetItemInfo(maxedItem);
                            if (itemInfo.GetIsClosed() == false)
                                return itemInfo.Index;
                        }
                    }

                    // return invalid index if none exist
                    return -1;
                }

                if (_currentLogicalIndex < -1)
                {
                    _currentLogicalIndex = _startIndex;
                }

                if (_currentLogicalIndex < 0 || _currentLogicalIndex >= _scrollCount)
                {
                    return -1;
                }

                if (_currentLogicalIndex >= _scrollCount)
                {
                    return -1;
                }

                ItemInfoBase curItemInfo = _manager.GetItemAtScrollIndex(_currentLogicalIndex);

                if (_direction == ScrollDirection.Forward)
                {
                    _currentLogicalIndex++;
                }
                else
                {
                    _currentLogicalIndex--;
                }

                if (curItemInfo == null)
                    return -1;

                return curItemInfo.Index;
            }

            #region IEnumerator

            /// <summary>
            /// Throws when the end has been reached or when no item has been produced yet.
            /// </summary>
            public ILayoutItem Current
            {
                get 
                {
                    this.EnsureNotEndReached();
                    if (_currentItem == null)
                        throw new InvalidOperationException(SR.GetString("LE_InvalidOperationException_2"));
                    return _currentItem; 
                }
            }

            public void Dispose()
            {
                // nothing to dispose
            }
            
            object System.Collections.IEnumerator.Current
            {
                get { return this.Current; }
            }
            #endregion // IEnumerator
        }
        #endregion
    }
}
#pragma warning restore 436
