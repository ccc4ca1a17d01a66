using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;

namespace Infragistics.Reveal.Windows.Internal
{ 
    public partial class TileManager : Controls.Layouts.Primitives.ILayoutContainer
    {
        /// <summary>
        /// Gets the Rect representing the area for the specified tile container that is actually visible.
        /// </summary>
        /// <param name="container">The tile container.</param>
        /// <returns>The visible region of the container.</returns>
        /// <remarks>
        /// For example, the visible portion of a container that is ready to be added to the TilesPanel is <see cref="Rect.Empty"/>,
        /// however during animation the visible portion of a Tile container meets the client bounds of the TilesPanel will have the
        /// width and height set to indicate the portion of the tile that is actually visible.  For tiles that are scrolled out of
        /// view the amount visible my be less then <see cref="Size.Width"/> and <see cref="Size.Height"/>.
        /// </remarks>
        internal Rect GetInViewRect(DependencyObject container)
        {
            if (_panel == null)
                return Rect.Empty;

            // Use TryGetValue here to avoid .ContainsKey/[] which searches twice
            object item;
            if (!_containerToItemMap.TryGetValue(container, out item))
                return Rect.Empty;

            LayoutItem li;
            if (!_layoutItemMap.TryGetValue(item, out li))
                return Rect.Empty;
            
            var itemInfo = li.ItemInfo;
            // Only tiles in the in-view set have a visible area; any other tile reports
            // Rect.Empty.
            if (itemInfo == null || !_itemsInView.Contains(itemInfo))
                return Rect.Empty;

            // TargetRect is relative to the layout, so it is shifted by the arrange offset
            // (maximized tiles use their own) before intersecting with the viewport.
            var rect = li.TargetRect;
            var viewPort = new Rect(_panel.TileAreaSize);
            var _arrangeOffset = li.ItemInfo.GetIsMaximized() ? this.ArrangeOffsetForMaxmizedTiles : this.ArrangeOffset;

            rect.Offset(_arrangeOffset);
            var result = Rect.Intersect(viewPort, rect);
            if (result.IsEmpty)
                return result;

            // The result is converted into the tile's own coordinates. Example: a tile at (100,50)
            // with its visible part starting at (100,60) yields a Y of 10.
            result.Offset(-rect.Left, -rect.Top);

            return result;
        }

        /// <summary>
        /// Carrys out the logic for getting item from index and applying new order from visible order, or getting the item for the "original order".
        /// The items are passed in in the order to be displayed.  In order to preserver the orignal order we need to chache the orignal order.  For
        /// item indexes that are outside of the visible area we have all ready partioned the list and they wont be in order so we need to just use that list,
        /// Which would be the order coming from GetScrollIndexOfItem(containerIndex). 
        /// </summary>
        /// <param name="index">The index to retrieve.</param>
        /// <param name="useRearrangedOrder">if set to <c>true</c> the item order is returned in the rearranged order.</param>
        /// <returns>The corresponding item.</returns>
        internal Object GetItem(int index, bool useRearrangedOrder)
        {
            Tiles.ItemInfoBase itemInfo;
            // The rearranged order stored in the sparse array takes priority. When the slot is
            // empty, the method falls back to the bound Items at that index.
            if (useRearrangedOrder && index < _sparseArray.Count)
            {
                itemInfo = (Tiles.ItemInfoBase)_sparseArray[index];
                if (itemInfo != null)
                    return itemInfo.Item;
            }

            object retObj = Items[index];

            // The cache needs to be initialized up until before the index we're getting.  The cache is only used when we reorder the tiles.
            // When the tiles are in the original order we can skip caching.  When the indexes get filled in with the items in the rearrangeditems
            // array then we need to cache all the values that have fallen through and are outside the viewable list of items.
            EnsureItemArrayIsAllocated();
            // The first item seen at each index is kept as the original order. Later calls never
            // overwrite it, so the original order survives reordering.
            if (_itemsInOriginalOrder[index] == null)
            {
                _itemsInOriginalOrder[index] = retObj;
            }

            itemInfo = (Tiles.ItemInfoBase)_sparseArray[index];
            // Empty sparse array slots are filled in lazily, so any index that has been read keeps
            // its item info from then on.
            if (itemInfo == null)
            {
                itemInfo = GetItemInfo(retObj);
                _sparseArray[index] = itemInfo;
            }

            if (useRearrangedOrder && itemInfo != null)
                return itemInfo.Item;
            else
                return retObj;
        }

        /// <summary>
        /// Gets the item with specified scroll position. 
        /// </summary>
        /// <remarks>
        /// The items at the scroll position is the first item of a layout unit. If more then one for the same
        /// layout unit those subsequent items return the same scroll position. Once we have a new group then
        /// it occupies the next scroll position.
        /// </remarks>
        /// <param name="scrollindex">Index of the scroll position.</param>
        /// <returns></returns>
        internal Tiles.ItemInfoBase GetItemAtScrollIndex(int scrollindex)
        {
            if (scrollindex < _sparseArray.ScrollCount)
            {
                Tiles.ItemInfoBase ii = _sparseArray.GetItemAtScrollIndex(scrollindex);
                if (ii != null)
                    return ii;
            }

            // Not found in the scroll order, so search through the items.
            int icount = Items.Count;

            // This is a fallback linear scan, starting at scrollindex, for an item that maps to
            // the requested position. It works because a scroll position can never be greater than
            // the item index. It returns null when nothing maps to that position.
            for (int i = scrollindex; i < icount; i++)
            {
                object item = GetItem(i, true);
                if (item != null)
                {
                    Tiles.ItemInfoBase ii = GetItemInfo(item);
                    if (_sparseArray.GetScrollIndexOfItem(ii) == scrollindex)
                        return ii;
                }
            }
            return null; 
        }

        /// <summary>
        /// Gets the item infos for all items currently being displayed within the viewable area of the panel.
        /// </summary>
        /// <returns></returns>
        internal Tiles.ItemInfoBase[] GetItemsInView()
        {
            return _itemsInView.ToArray();
        }

        internal IEnumerator GetItemsToBeArranged()
        {
            return _itemsToBeArranged.GetEnumerator();
        }

        internal LayoutItem GetLayoutItem(object item)
        {
            return GetLayoutItem(item, null, false, false);
        }

        internal LayoutItem GetLayoutItem(object item, DependencyObject container, bool createIfNotFound, bool clearDimensions)
        {
            // With no container given, one is looked up for the item. If none has been generated,
            // there is no layout item.
            if (container == null)
            {
                container = _panel.ContainerFromItem(item);
                if (container == null)
                    return null;
            }

            if (container != null)
            {
                // Maintain a weak mapping of our containers to our items
                object existing;
                if (_containerToItemMap.TryGetValue(container, out existing))
                {
                    // The container may not have switched items, or we might be initializing the item,
                    // so there is no chaning of item for the container.
                    if (!Object.Equals(existing, item))
                    {
                        // The must have switched items

                        if (item != null)
                        {
                            _containerToItemMap[container] = item;

                            // Remove the old item
                            LayoutItem liExisting;
                            if (_layoutItemMap.TryGetValue(existing, out liExisting))
                            {
                                _itemsToBeArranged.Remove(liExisting);
                                if (_genCache != null &&
                                    _genCache._previousItemsToBeArrangedTempCache.ContainsKey(container))
                                {
                                    _genCache._previousItemsToBeArrangedTempCache.Remove(container);
                                }
                            }
                        }
                        else
                        {
                            // switch back for looking it up below
                            item = existing;
                        }

                    }
                }
                else if (item != null)
                {
                    // Add it to the mapping
                    _containerToItemMap.Add(container, item);
                }
            }

            LayoutItem layoutItem;
            if (!_layoutItemMap.TryGetValue(item, out layoutItem))
            {
                if (!createIfNotFound)
                    return null;

                layoutItem = new LayoutItem(container, item, this);
                _layoutItemMap.Add(item, layoutItem);
                // Clears any other layout item still pointing at this container, which keeps the
                // container-to-layout-item relation one to one.
                RemoveDuplicateContainerRefs(layoutItem);
            }
            else if (container != null)
            {
                // If we don't have the container, or we have a different container
                // than we should, set that now
                var layoutItemContainer = layoutItem.Container;
                layoutItem.InitializeContainer(container, clearDimensions);

                // If we switched, remove the old containers refs
                if (container != layoutItemContainer)
                    RemoveDuplicateContainerRefs(layoutItem);
            }

            return layoutItem;
        }

        internal LayoutItem GetLayoutItemFromPoint(Point ptRelativeToPanel, LayoutItem bypassItem)
        {
            Thickness tileAreaPadding = _panel.GetTileAreaPadding();
            // TargetRect does not include the tile area padding, so the point is shifted into the
            // same space before the hit test.
            ptRelativeToPanel.Offset(-tileAreaPadding.Left, -tileAreaPadding.Top);

            foreach (LayoutItem li in _itemsToBeArranged)
            {
                // The tile being dragged is skipped so the point finds the tile underneath it.
                if (li == bypassItem)
                    continue;

                if (li.TargetRect.Contains(ptRelativeToPanel))
                    return li;
            }

            return null;
        }

        internal IEnumerator GetLayoutItemsToBeAnimated()
        {
            if ((_itemsToBeArranged == null) || (_itemsToBeArranged.Count == 0))
            {
                return null;
            }
            else
            {
                return _itemsToBeArranged.GetEnumerator();
            }
        }

        /// <summary>
        /// Gets the index of the item.
        /// </summary>
        /// <remarks>
        /// Logit index is the index of the item as it was originally bound to the control.  This index if not
        /// based off the order that the items are arranged on the control.
        /// </remarks>
        /// <param name="item"></param>
        /// <param name="returnScrollPosition"></param>
        /// <returns></returns>
        internal int GetLogicalIndexOfItem(object item, bool returnScrollPosition)
        {
            IList dataItems = Items;

            Tiles.ItemInfoBase ii = GetItemInfo(item);
            if (ii == null)
                return -1;

            // Items already in the sparse array give their position directly. Any other item is
            // found by scanning in rearranged order, which fills the sparse array as a side
            // effect.
            int index = _sparseArray.IndexOf(ii);
            if (index >= 0)
            {
                if (returnScrollPosition)
                    return _sparseArray.GetScrollIndexOfItem(ii);
                else
                    return index;
            }

            // not found in the sparse array, so they are in the original order
            EnsureItemArrayIsAllocated();
            int count = dataItems.Count;
            for (int i = 0; i < count; i++)
            {
                if (Object.Equals(item, this.GetItem(i, true)))
                {
                    return returnScrollPosition ? _sparseArray.GetScrollIndexOfItem(ii) : i;
                }
            }
            return -1;
        }

        /// <summary>
        /// Gets the RECT of a Tile area when we are in MaximizedMode and the given tile area isn't empty.
        /// </summary>
        /// <param name="area">An enum value representing either the TopLeft or BottomRight tile area.</param>
        /// <param name="clipInsideTileArea">If true, the return value of this method will be smart clipped to fit inside the TileArea.</param>
        /// <returns>A Rect representing the client bounds of an area.  Empty if there is no part.</returns>
        internal Rect GetMaximizedModeTileArea(TileArea area, bool clipInsideTileArea)
        {
            if (_panel == null)
                return Rect.Empty;

            var tileArea = _panel.GetTileArea();
            if (_isInMaximizedMode)
            {
                TileAreaLayoutItem li = this.GetTileAreaLayoutItem(area);
                if (li != null)
                {
                    var rc = li.Rect;
                    rc.Offset(tileArea.Left, tileArea.Top);
                    // The top left area holds maximized tiles, so it uses the maximized arrange
                    // offset; the other area uses the normal one.
                    if (area == TileArea.TopLeft)
                        rc.Offset(this.ArrangeOffsetForMaxmizedTiles);
                    else
                        rc.Offset(this.ArrangeOffset);

                    if (clipInsideTileArea)
                        return Rect.Intersect(rc, tileArea);
                    return rc;
                }
            }

            // Outside maximized mode, or when the area has no layout item, the whole tile area is
            // returned.
            return tileArea;
        }

        internal Tiles.ITileConstraints GetMaximizedModeTileAreaConstraints(TileArea area)
        {
            if (_isInMaximizedMode)
                return this.GetTileAreaLayoutItem(area);
            return null;
        }

        internal double GetOffsetFromScrollPosition(int scrollPosition)
        {
            if (scrollPosition == 0)
                return 0d;

            if (_panel == null)
                return 0d;

            int count = _sparseArray.ScrollCount;
            // In maximized mode the offset equals the scroll position, capped at ScrollCount - 1
            // and never below 0.
            if (_isInMaximizedMode)
                return Math.Min(scrollPosition, Math.Max(count - 1, 0));

            // Showing all tiles, or using explicit rows and columns, means there is no scrolling,
            // so the offset is always 0.
            if ( _panel.GetShowAllTiles()) 
                return 0d;


            if (_tileLayoutOrder == Tiles.TileLayoutOrder.UseExplicitRowColumnOnTile)
                return 0d;

            if (_tileLayoutOrder == Tiles.TileLayoutOrder.VerticalVariable ||
                _tileLayoutOrder == Tiles.TileLayoutOrder.HorizontalVariable)
            {
                Controls.Layouts.Primitives.GridBagLayoutManager _layoutNormalMode = GridBagLayoutNormalModeOverall;

                int cLayoutItems = _layoutNormalMode.LayoutItems.Count;
                if (cLayoutItems > 0)
                {
                    // In variable layouts the exact offset is only known for rows and columns that
                    // are currently arranged. Outside that range it is estimated from the average
                    // number of items per row or column.
                    if (scrollPosition >= _scrollPosition && scrollPosition <= _scrollPositionOfLastArrangedItem)
                    {
                        for (int i = 0; i < cLayoutItems; i++)
                        {
                            var tileRowColumn = _layoutNormalMode.LayoutItems[i] as TileRowColumnLayoutItem;

                            if (scrollPosition >= tileRowColumn.GetFirstScrollPosition() && scrollPosition <= tileRowColumn.GetLastScrollPosition())
                            {
                                return tileRowColumn.ScrollOffset;
                            }
                        }
                    }

                    // The average is floored at 1, which prevents a division by zero and also
                    // keeps estimates from stretching further than one row or column per item.
                    double avgItemsPerRowColumn = Math.Max(_variableAvgItemsPerRowColumn, 1d);
                    // Example: last arranged position 40 at logical offset 10, average 4 items,
                    // request 60 gives 10 + 20/4 = 15, capped at the total row or column count.
                    if (scrollPosition > _scrollPositionOfLastArrangedItem)
                    {
                        // We are trying to get the offset greater then currently arranged items
                        return (int)Math.Min(_scrollLogicalOffsetOfLastArrangedItem
                                        + (scrollPosition - _scrollPositionOfLastArrangedItem) / avgItemsPerRowColumn, _variableTotalRowColmuns);
                    }
                    else
                    {
                        // We are tying to get the offset less then currently arranged items
                        return (int)Math.Max(_scrollLogicalOffset - (_scrollPosition - scrollPosition) / avgItemsPerRowColumn, 0d);
                    }
                }
                return 0d;
            }
            else
            {
                int iItemsPerRowColumn = Math.Max(this.NormalModeItemsPerRowColumn, 1);

                // With a fixed number of items per row or column, the offset is the row or column
                // number. Example: 3 items per row and scroll position 7 give floor(7/3) = 2. The
                // position is clamped to the last item first.
                return Math.Floor((double)Math.Min(this.SparseArray.ScrollCount - 1, scrollPosition) / iItemsPerRowColumn);
            }
        }

        internal void GetResizeRange(Tiles.ItemInfoBase itemInfo, out double maxDeltaLeft, out double maxDeltaRight, out double maxDeltaTop, out double maxDeltaBottom)
        {
            var li = this.GetLayoutItem(itemInfo.Item);
            if (li != null)
            {
                Controls.Layouts.Primitives.ILayoutItem parentLi;
                var glm = this.GetContainingGridBagLayoutManager(li, out parentLi);
                if (glm != null)
                {
                    // Resize limits come from the containing row or column item when there is one;
                    // otherwise they come from the grid bag manager itself.
                    var layoutItem = parentLi ?? (object)glm;

                    glm.GetResizeRange(this, layoutItem, li, out maxDeltaLeft, out maxDeltaRight, out maxDeltaTop, out maxDeltaBottom);
                    return;
                }
            }

            // A tile with no layout item or no containing manager cannot be resized, so all four
            // limits are 0.
            maxDeltaLeft = 0d;
            maxDeltaRight = 0d;
            maxDeltaTop = 0d;
            maxDeltaBottom = 0d;
        }

        internal int GetScrollPositionFromOffset(double offset)
        {
            // Any offset below 1, fractional offsets included, maps to position 0 before any other
            // mode checks run.
            if ((int)offset == 0)
                return 0;

            if (_panel == null)
                return 0;

            int count = _sparseArray.ScrollCount;
            // In maximized mode each scroll position is a single unit, so the offset is the
            // position itself, capped at the last item.
            if (_isInMaximizedMode)
                return Math.Min((int)offset, Math.Max(count - 1, 0));

            if (_panel.GetShowAllTiles())
                return 0;


            offset = Math.Floor(offset);

            if (_tileLayoutOrder == Tiles.TileLayoutOrder.UseExplicitRowColumnOnTile)
                return 0;

            if (_tileLayoutOrder == Tiles.TileLayoutOrder.VerticalVariable ||
                _tileLayoutOrder == Tiles.TileLayoutOrder.HorizontalVariable)
            {
                Controls.Layouts.Primitives.GridBagLayoutManager _layoutNormalMode = GridBagLayoutNormalModeOverall;

                int cLayoutItems = _layoutNormalMode.LayoutItems.Count;
                if (cLayoutItems > 0)
                {
                    // An offset that falls inside the arranged window maps directly to an arranged
                    // row or column. That row or column supplies its first scroll position.
                    if ((int)offset >= _scrollLogicalOffset && (int)offset < (_scrollLogicalOffset + cLayoutItems))
                    {
                        var tileRowColumn = _layoutNormalMode.LayoutItems[(int)offset - _scrollLogicalOffset] as TileRowColumnLayoutItem;

                        return tileRowColumn.GetFirstScrollPosition();
                    }

                    double avgItemsPerRowColumn = Math.Max(_variableAvgItemsPerRowColumn, 1d);
                    // Beyond the last arranged row or column, the position is estimated forward
                    // from the first arranged one. Example: position 20 at offset 5, average 4
                    // items, offset 8 gives 20 + 3*4 = 32, capped at the last item.
                    if (_scrollLogicalOffsetOfLastArrangedItem < (int)offset)
                    {
                        // We are trying to get the offset greater then currently arranged items
                        return (int)Math.Min(SparseArray.ScrollCount - 1, _scrollPosition +
                                ((offset - (double)_scrollLogicalOffset) * avgItemsPerRowColumn));
                    }
                    else
                    {
                        // We are tying to get the offset less then currently arranged items
                        return (int)Math.Max(_scrollPosition -
                            ((_scrollLogicalOffset - offset) * avgItemsPerRowColumn), 0d);
                    }
                }
                return 0;
            }
            else
            {
                int iItemsPerRowColumn = Math.Max(this.NormalModeItemsPerRowColumn, 1);
                // This is the inverse of the fixed layout case: offset 2 with 3 items per row
                // gives position 6, clamped to ScrollCount - 1. When ScrollCount is 0 the Max
                // keeps the result at 0.
                return Math.Min(Math.Max(this.SparseArray.ScrollCount - 1, 0), iItemsPerRowColumn * (int)offset);
            }
        }

        /// <summary>
        /// Initializes the layout item for the specified dependency property.
        /// </summary>
        /// <param name="container">The container.</param>
        /// <param name="item">The item.</param>
        /// <param name="enterFromSide">The enter from side.</param>
        /// <returns>The created LayoutItem.</returns>
        internal LayoutItem InitializeLayoutItem(DependencyObject container, object item, Dock enterFromSide)
        {
            LayoutItem li = this.GetLayoutItem(item, container, true, true);
            li.EnterFromSide = enterFromSide;

            // Dimensions are cleared here, after GetLayoutItem was asked to clear dimensions
            // already, so a reused container does not carry over the previous item's size.
            li.SetDimensions(null);

            return li;
        }

        /// <summary>
        /// Initializes the manager with the specified panel.
        /// </summary>
        /// <param name="panel">The host panel.</param>
        protected internal void InitializePanel(Tiles.TilesPanelBase panel)
        {
            // All maps and caches are cleared because they belong to the previous panel. The
            // collection change handler is moved from the old items owner to the new one, so
            // events are never received twice.
            _itemsToBeArranged.Clear();
            _itemsInView.Clear();
            _lastItemLocations = null;
            _containerToItemMap.Clear();
            _layoutItemMap.Clear();

            if (_itemsControl != null)
                ((INotifyCollectionChanged)_itemsControl.Items).CollectionChanged -= OnItemsCollectionChanged;

            _panel = panel;
            // A panel that is not an items host has no owner, so item collection changes are not
            // tracked.
            _itemsControl = _panel != null && _panel.IsItemsHost ? ItemsControl.GetItemsOwner(_panel) : null;

            if (_itemsControl != null)
                ((INotifyCollectionChanged)_itemsControl.Items).CollectionChanged += OnItemsCollectionChanged;

        }

        /// <summary>
        /// Determined if a element is in our queue for being arranged, used for figgure out if an item is still a candidate for removal when calling MakeVisible().
        /// </summary>
        /// <param name="container"></param>
        /// <returns></returns>
        internal bool IsContainerInArrangeCache(DependencyObject container)
        {
            object item;
            if (!_containerToItemMap.TryGetValue(container, out item))
                return false;

            LayoutItem li;
            if (!_layoutItemMap.TryGetValue(item, out li))
                return false;

            return _itemsToBeArranged.Exists(li);
        }

        internal bool IsItemInView(Tiles.ItemInfoBase item)
        {
            return _itemsInView.Contains(item);
        }

        internal Rect MakeVisible(Visual visual, Rect rectangle)
        {
            if (_panel == null)
                return Rect.Empty;


            UIElement element = visual as UIElement;
            if (rectangle.IsEmpty && element != null)
                rectangle = new Rect(element.RenderSize);

            DependencyObject visualItem = visual;
            DependencyObject panel = visual;
            // This walks up the visual tree to find the panel's direct child that holds the
            // visual. If the panel is never reached, the visual is not inside this panel.
            while (panel != null && panel != this._panel)
            {
                visualItem = panel;
                panel = Utilities.GetParent(visualItem);
            }

            FrameworkElement item = visualItem as FrameworkElement;
            if ((panel == null) || (item == null))
            {
                return Rect.Empty;
            }

            Tiles.ItemInfoBase itemInfo = null;
            // First the lookup is by container alone. If no mapping exists, the content of a
            // ContentControl is used as the item and a layout item is created for it.
            LayoutItem li = GetLayoutItem(null, visualItem, false, false);
            if (li == null)
            {
                ContentControl cc = item as ContentControl;
                if (cc != null)
                {
                    li = GetLayoutItem(cc.Content, null, true, false);
                }
            }

            if (li == null)
                return Rect.Empty;

            itemInfo = li.ItemInfo;
            if (itemInfo == null)
            {
                return Rect.Empty;
            }

            // The offset from before any change is recorded so the pixel adjustments can be
            // computed from it after the scroll position changes.
            var originalScrollOffset = _panel.ScrollDataInfo._offset;
            var indentedPointOnItem = element.TranslatePoint(new Point(0, 0), _panel);
            var indentedRectangle = Rect.Offset(rectangle, indentedPointOnItem.X, indentedPointOnItem.Y);
            var viewPort = new Rect(_panel.TileAreaSize);

            // An item that is visible and already fully inside the viewport, or whose requested
            // rectangle is, needs no scrolling. The original rectangle is returned in that case.
            if (item.IsVisible && _itemsInView.Contains(itemInfo))
            {
                var itemRect =  li.TargetRect;
                if (viewPort.Contains(itemRect))
                    return rectangle;

                if (viewPort.Contains(indentedRectangle))
                    return rectangle;

                // While an animation is running, the rectangle is shifted by how far the tile
                // still has to travel. The scroll then targets where the tile will settle rather
                // than where it is drawn now.
                if (_panel.IsAnimationInProgress)
                {
                    Rect? target = li.CurrentRectInternal;
                    if (target.HasValue) 
                    {
                        indentedRectangle.X += (li.TargetRect.X - target.Value.X);
                        indentedRectangle.Y += (li.TargetRect.Y - target.Value.Y);
                    }
                }
            }

            var pixelBasedScrolling = MakeVisiblePixelScrollingHelper(indentedRectangle, viewPort, li.TargetRect, originalScrollOffset);

            if (_scrollTilesVertically || _scrollTilesHorizontally)
            {
                if (itemInfo.OccupiesScrollPosition)
                {
                    Selection.ScrollDirection direction;
                    int scrollPosition = itemInfo.ScrollPosition;


                    
                    double targetOffset = this.GetOffsetFromScrollPosition(scrollPosition);

                    int itemsOccupyingScrollIndex = 0;

                    // look for an indicator for the movement
                    foreach (Tiles.ItemInfoBase occupiesVisibleIndex in _itemsInView)
                    {
                        if (occupiesVisibleIndex.OccupiesScrollPosition)
                            itemsOccupyingScrollIndex++;
                    }

                    int newScrollOffset = 0;
                    // When scrolling backward, the tile's own position becomes the first in view.
                    if (scrollPosition < _scrollPosition)
                    {
                        direction = Selection.ScrollDirection.Decrement;
                        newScrollOffset = scrollPosition;
                    }
                    else
                    {
                        direction = Selection.ScrollDirection.Increment;
                        // When scrolling forward, the tile goes near the end of the current view
                        // by backing off the number of positions currently in view. The scroll
                        // moves forward by at least one position.
                        newScrollOffset = Math.Max(_scrollPosition + 1, (scrollPosition - itemsOccupyingScrollIndex));
                    }

                    double newOffset = GetOffsetFromScrollPosition(newScrollOffset);
                    Tiles.TilesPanelBase.ScrollData scrollData = _panel.ScrollDataInfo;
                    if (_scrollTilesVertically)
                        scrollData._offset.Y = newOffset;
                    else
                        scrollData._offset.X = newOffset;

                    // Once we determine the ideal scroll position above we need to set that (instead of just simply restoring the pixel offset).
                    pixelBasedScrolling = true;

                    // Verify the scroll data so that the next lineup/lindown will be based upon
                    // the new offset; this is important for when the scrollbar offset is restored to an offset
                    // after the current view.
                    scrollData.VerifyScrollData(scrollData._viewport, scrollData._extent);


                    if (direction == Selection.ScrollDirection.Increment)
                    {
                        // After we restore the scroll position we need to ensure that the rectangle is completely visible so we'll
                        // perform additional increments until we find it.
                        this._panel.Measure(_panel.LastMeasureSize);
                        var liRect = li.TargetRect;

                        double lastOffset = -1;
                        // Each pass scrolls one line and measures again until the logical offset
                        // reaches the target or the tile is fully in view. Measuring immediately
                        // makes TargetRect reflect the new scroll position inside the loop.
                        while (this._scrollLogicalOffset != targetOffset)
                        {
                            // Ensure that we don't spin forever if the offset no longer changes.
                            if (lastOffset == this._scrollLogicalOffset)
                                break;

                            lastOffset = this._scrollLogicalOffset;
                            // A width of zero means the tile has not been arranged yet, so
                            // containment would be meaningless and scrolling continues.
                            if (liRect.Width != 0 && Utilities.IsContainedBy(viewPort, liRect, _scrollTilesHorizontally))
                                break;

                            if (_scrollTilesVertically)
                                ((IScrollInfo)this.Panel).LineDown();
                            else
                                ((IScrollInfo)this.Panel).LineRight();
                            this._panel.Measure(_panel.LastMeasureSize);
                            liRect = li.TargetRect;
                        }
                    }
                }
            }

            var liRect2 = li.TargetRect;
            bool invalidateMeasure = this.MakeVisiblePixelScrollingHelper(indentedRectangle, viewPort, liRect2, originalScrollOffset) || pixelBasedScrolling;

            // Returns the rectangle only when the scroll offset was changed; otherwise it returns
            // Rect.Empty.
            if (invalidateMeasure)
            {
                this._panel.InvalidateMeasure();
                this._panel.InvalidateArrange();
                return rectangle;
            }

            return Rect.Empty;
        }
        private bool MakeVisiblePixelScrollingHelper(Rect rectangle, Rect panelRect, Rect liRect, Vector originalScrollOffset)
        {
            // A tile with no size has not been arranged, so no pixel offset is computed for it.
            if (liRect.Width == 0 || liRect.Height == 0)
                return false;

            Tiles.TilesPanelBase.ScrollData scrollData = _panel.ScrollDataInfo;
            

            bool invalidated = false;

            // Pixel adjustments apply only along axes that do not scroll by tile, so an axis
            // driven by scroll positions is left alone here.
            if (!_scrollTilesHorizontally && !Utilities.IsContainedBy(panelRect, rectangle, horizontal: true))
            {
                if (panelRect.Left > rectangle.Left)
                {
                    scrollData._offset.X = Math.Max(originalScrollOffset.X + rectangle.Left , 0);
                }
                else
                {
                    // When the rectangle extends past the far edge, the offset is moved so its
                    // right edge lines up with the viewport's right edge, never below 0.
                    scrollData._offset.X = Math.Max(originalScrollOffset.X + rectangle.Right -
                        scrollData
                        ._viewport.Width , 0);
                }

                this._panel.InvalidateMeasure();
                invalidated = true;
            }

            if (!_scrollTilesVertically &&
                !Utilities.IsContainedBy(panelRect, rectangle, horizontal: false))
            {
                if (panelRect.Top > rectangle.Top)
                {
                    scrollData._offset.Y = Math.Max(originalScrollOffset.Y + rectangle.Top, 0);
                }
                else
                {
                    scrollData._offset.Y = Math.Max(originalScrollOffset.Y + rectangle.Bottom -
                        scrollData
                        ._viewport.Height, 0);
                }

                this._panel.InvalidateMeasure();
                invalidated = true;
            }

            // Verify the scroll data so that the next lineup/lindown will be based upon
            // the new offset; this is important for when the scrollbar offset is restored to an offset
            // after the current view.
            scrollData.VerifyScrollData(scrollData._viewport, scrollData._extent);
            return invalidated;
        }

        internal bool MoveTileHelper(LayoutItem sourceItem, LayoutItem targetItem, bool calledFromDragManager)
        {
            if (_panel == null)
                return false;

            if (sourceItem == null || targetItem == null || sourceItem == targetItem
              || !(sourceItem.Container is FrameworkElement) || !(targetItem.Container is FrameworkElement))
                return false;

            Tiles.ItemInfoBase iiSource = sourceItem.ItemInfo;
            Tiles.ItemInfoBase iiTarget = targetItem.ItemInfo;

            if (iiSource == null || iiTarget == null)
                return false;

            FrameworkElement sourceTile = sourceItem.Container as FrameworkElement;
            FrameworkElement targetTile = targetItem.Container as FrameworkElement;

            if (sourceTile == null || targetTile == null)
                return false;

            Tiles.AllowTileDragging allowTileDragging = _panel.GetAllowTileDragging(sourceTile, iiSource);
            if (allowTileDragging == Tiles.AllowTileDragging.None)
                return false;

            // A swap, or a move between a maximized tile and a normal tile, counts as a container
            // swap. In that case the panel must approve it first and is notified afterward.
            bool eventMovedTileFired = allowTileDragging == Tiles.AllowTileDragging.Swap;

            if (!eventMovedTileFired)
                eventMovedTileFired = iiSource.GetIsMaximized() != iiTarget.GetIsMaximized();

            // When the drag manager is the caller, the CanSwapContainers check is skipped here.
            if (eventMovedTileFired && !calledFromDragManager)
            {
                if (!_panel.CanSwapContainers(sourceTile, iiSource, targetTile, iiTarget))
                    return false;
            }

            if (iiSource.GetIsMaximized() && iiTarget.GetIsMaximized())
            {
                Infragistics.Reveal.Collections.ObservableCollectionExtended<object> maximizedItems = _panel.GetMaximizedItems();

                int sourceIndex = maximizedItems.IndexOf(iiSource.Item);
                int targetIndex = maximizedItems.IndexOf(iiTarget.Item);

                // When both items have the same index, including when both are missing (-1), there
                // is nothing to move.
                if (sourceIndex == targetIndex)
                    return false;

                // BeginUpdate and EndUpdate wrap the remove and insert calls so they act as one
                // batch on the collection. The finally block makes sure EndUpdate runs even if an
                // insert throws.
                maximizedItems.BeginUpdate();
                try
                {
                    if (allowTileDragging == Tiles.AllowTileDragging.Swap)
                    {
                        // swap the indexes
                        if (sourceIndex < targetIndex)
                        {
                            // This is the same index bookkeeping as the sparse array swap, applied
                            // to the maximized items list. Example: source 0 and target 3 remove
                            // at 0 and then at 2, then insert at 0 and at 3.
                            maximizedItems.RemoveAt(sourceIndex);
                            maximizedItems.RemoveAt(targetIndex - 1);

                            maximizedItems.Insert(sourceIndex, iiTarget.Item);
                            maximizedItems.Insert(targetIndex, iiSource.Item);
                        }
                        else
                        {
                            maximizedItems.RemoveAt(targetIndex);
                            maximizedItems.RemoveAt(sourceIndex - 1);

                            maximizedItems.Insert(targetIndex, iiSource.Item);
                            maximizedItems.Insert(sourceIndex, iiTarget.Item);
                        }
                    }
                    else
                    {
                        // shift
                        maximizedItems.RemoveAt(sourceIndex);
                        maximizedItems.Insert(targetIndex, iiSource.Item);
                    }
                }
                finally
                {
                    maximizedItems.EndUpdate();
                }

                if (eventMovedTileFired)
                    _panel.OnContainersSwapped(sourceTile, iiSource, targetTile, iiTarget);

                _panel.InvalidateMeasure();
                return true;
            }
            else if (iiSource.GetIsMaximized() || iiTarget.GetIsMaximized())
            {
                _panel.OnContainersSwapped(sourceTile, iiSource, targetTile, iiTarget);
                _panel.InvalidateMeasure();
                return true;
            }
            else if (!_isInMaximizedMode && this._tileLayoutOrder == Tiles.TileLayoutOrder.UseExplicitRowColumnOnTile)
            {
                // case where we have explicit Rows and Columns on the tile containers
                int columnTarget = Tiles.TilesPanelBase.GetColumn(targetItem.Container);
                int columnSpanTarget = Tiles.TilesPanelBase.GetColumnSpan(targetItem.Container);
                int rowTarget = Tiles.TilesPanelBase.GetRow(targetItem.Container);
                int rowSpanTarget = Tiles.TilesPanelBase.GetRowSpan(targetItem.Container);

                int columnSource = Tiles.TilesPanelBase.GetColumn(sourceItem.Container);
                int columnSpanSource = Tiles.TilesPanelBase.GetColumnSpan(sourceItem.Container);
                int rowSource = Tiles.TilesPanelBase.GetRow(sourceItem.Container);
                int rowSpanSource = Tiles.TilesPanelBase.GetRowSpan(sourceItem.Container);

                // swap them
                Tiles.TilesPanelBase.SetColumn(targetItem.Container, columnSource);
                Tiles.TilesPanelBase.SetColumnSpan(targetItem.Container, columnSpanSource);
                Tiles.TilesPanelBase.SetRow(targetItem.Container, rowSource);
                Tiles.TilesPanelBase.SetRowSpan(targetItem.Container, rowSpanSource);

                Tiles.TilesPanelBase.SetColumn(sourceItem.Container, columnTarget);
                Tiles.TilesPanelBase.SetColumnSpan(sourceItem.Container, columnSpanTarget);
                Tiles.TilesPanelBase.SetRow(sourceItem.Container, rowTarget);
                Tiles.TilesPanelBase.SetRowSpan(sourceItem.Container, rowSpanTarget);

                _panel.InvalidateMeasure();
                _panel.OnContainersSwapped(sourceTile, iiSource, targetTile, iiTarget);
                return true;
            }
            else
            {
                int sourceItemIndex = iiSource.LogicalIndex;
                // A negative logical index means the item's position is not known, so no move is
                // made and the method returns false.
                if (sourceItemIndex >= 0)
                {
                    int targetItemIndex = iiTarget.LogicalIndex;
                    if (targetItemIndex >= 0 && targetItemIndex != sourceItemIndex)
                    {
                        ScrollManagerSparseArray sparseArray = SparseArray;
                        if (allowTileDragging == Tiles.AllowTileDragging.Swap)
                        {
                            // swap the indexes
                            if (sourceItemIndex < targetItemIndex)
                            {
                                // For a swap the higher index is removed second, and it is one
                                // lower by then because the first removal shifted it. Example:
                                // source 2 and target 5 remove at 2, then at 4 (the old 5). They
                                // then insert the target at 2 and the source at 5, so each ends up
                                // at the other's old index.
                                sparseArray.RemoveAt(sourceItemIndex);
                                sparseArray.RemoveAt(targetItemIndex - 1);
                                sparseArray.Insert(sourceItemIndex, iiTarget);
                                sparseArray.Insert(targetItemIndex, iiSource);
                            }
                            else
                            {
                                // This mirrors the branch above with target before source.
                                // Example: target 1 and source 4 remove at 1, then at 3 (the old
                                // 4). They then insert the source at 1 and the target at 4.
                                sparseArray.RemoveAt(targetItemIndex);
                                sparseArray.RemoveAt(sourceItemIndex - 1);
                                sparseArray.Insert(targetItemIndex, iiSource);
                                sparseArray.Insert(sourceItemIndex, iiTarget);
                            }
                        }
                        else
                        {
                            // shift
                            sparseArray.RemoveAt(sourceItemIndex);
                            sparseArray.Insert(targetItemIndex, iiSource);
                        }

                        if (eventMovedTileFired)
                            _panel.OnContainersSwapped(sourceTile, iiSource, targetTile, iiTarget);

                        _panel.InvalidateMeasure();
                        return true;
                    }
                }
            }

            return false;
        }

        internal void OnArrange(out bool itemLocationsAreaTheSame, out bool inViewItemsAreTheSame)
        {
            List<ItemRowColumnSizeInfo> snapshotNew = this.GetItemRowColumnSnapshot();


            // Now compare to see if they changed
            itemLocationsAreaTheSame = true;  // default
            int count = snapshotNew.Count;

            // With no earlier snapshot there is nothing to compare, so locations count as
            // unchanged. The in-view set counts as unchanged only when the new snapshot is also
            // empty.
            if (_lastItemLocations == null)
            {
                itemLocationsAreaTheSame = true;
                inViewItemsAreTheSame = snapshotNew.Count == 0;
            }
            else if (_lastItemLocations.Count != count)
            {
                itemLocationsAreaTheSame = false;
                inViewItemsAreTheSame = false;
            }
            else
            {
                inViewItemsAreTheSame = true;
                for (int i = 0; i < count; i++)
                {
                    ItemRowColumnSizeInfo newItemSize = snapshotNew[i];
                    ItemRowColumnSizeInfo oldItemSize = _lastItemLocations[i];

                    // A different item at the same position means both the in-view set and the
                    // locations have changed. The loop stops at the first difference, so later
                    // entries are never compared.
                    if (newItemSize.Info != oldItemSize.Info)
                    {
                        inViewItemsAreTheSame = false;
                        itemLocationsAreaTheSame = false;
                        break;
                    }

                    // The same item with a different row, column or preferred size changes only
                    // the locations. inViewItemsAreTheSame stays true here.
                    if (newItemSize.Row != oldItemSize.Row ||
                        newItemSize.Column != oldItemSize.Column ||
                        newItemSize.PreferredSize != oldItemSize.PreferredSize)
                    {
                        itemLocationsAreaTheSame = false;
                        break;
                    }
                }
            }


            // The stored snapshot is replaced only on the first call or when a location changed.
            // When only the alignment changes, the older snapshot is kept, and it is equal to the
            // new one anyway.
            if (_lastItemLocations == null || !itemLocationsAreaTheSame)
            {
                _lastItemLocations = snapshotNew;
            }

            // we need to check for a change in the alignment before we return
            // because when we get back into the maximized mode, the alignment has changed
            // but the item locations have not so we need to raise the event in that scenario.
            HorizontalAlignment horzAlignment = _panel.GetHorizontalTileAreaAlignment();
            VerticalAlignment vertAlignment = _panel.GetVerticalTileAreaAlignment();
            if (horzAlignment != _lastHorizontalTileAreaAlignment ||
                vertAlignment != _lastVerticalTileAreaAlignment)
            {
                itemLocationsAreaTheSame = false;
                _lastHorizontalTileAreaAlignment = horzAlignment;
                _lastVerticalTileAreaAlignment = vertAlignment;
            }
        }
    }
}
