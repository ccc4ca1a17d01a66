/*
 * Scrolls a list of item views supplied by a delegate, in one of two layouts: a vertical list of
 * full-width rows, or, in restricted mode, columns that fill the height and page horizontally.
 * Each SizeChanged works out which rows or columns are visible, fetches or reuses their views
 * through a recycle helper keyed by item id, and recycles the views no longer shown. Scrolling
 * re-runs the layout, and in restricted mode a horizontal scroll snaps to a page, with page
 * changes reported through PageChangedBlock. A flag stops the layout from running again while it
 * sets the content size or resets the scroll.
 */
using Core.NetStandard;
using System;

namespace Infragistics
{
    public class CPWrappingListView : CPScrollView
    {
        [WeakAttribute]
        CPWrappingListViewDataDelegate _dsh;

        CPViewBase _panel;

        CPRecycleViewUtility _recycleUtil;

        /// <summary>
        /// Set while this view changes its own content size or scroll position, so the SizeChanged
        /// that this causes returns early.
        /// </summary>
        bool _ignoreLayout;

        public CPWrappingListView(string contextId, CPWrappingListViewDataDelegate dsh) : base(contextId)
        {
            _dsh = dsh;

            ItemSpacing = CurrentTheme.Padding10;

            MinItemWidth = NativeUIUtility.Utility().Densify(425);
            MinItemHeight = CurrentTheme.MediumHitSize;

            // -1 means no paging; snapping stays off until a restricted layout sets a page.
            _currentPage = -1;

            PinchGestureEnabled = false;

            _panel = new CPViewBase(contextId);
            _panel.SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);

            AddSubview(_panel);

            // The end of a horizontal scroll is redirected to a page boundary.
            SetInterceptHorizontalScroll((x, v) =>
            {
                return HandleFinishedScrolling(x, v);
            });

            // Views are created and cleaned up by the data delegate, keyed by recycling id.
            _recycleUtil = new CPRecycleViewUtility(contextId, (rid) => {
                return CreateItemView(rid);
            }, (rid, v) => {
                CleanupItemView(rid, v);
            });
        }

        CPViewBase CreateItemView(string recyclingId)
        {
            return _dsh.CreateItemView(recyclingId);
        }

        private void CleanupItemView(string recyclingId, CPViewBase view)
        {
            _dsh.CleanupItemView(recyclingId, view);
        }

        public double ItemSpacing { get; set; }

        public double MinItemHeight { get; set; }

        public double MinItemWidth { get; set; }

        public bool LayoutInRestrictedState { get; set; }

        protected virtual int DataCount
        {
            get
            {
                return _dsh.ResolveDataCount();
            }
        }

        protected virtual object ResolveDataItemForIndex(int index)
        {
            return _dsh.ResolveItemDataForIndex(index);
        }

        int _numberOfPages;

        public int NumberOfPages { get { return _numberOfPages; } }

        int _currentPage;
        int _lastCheckForNumberOfPages;

        double _currentTotalWidthPerItem;

        public int CurrentPage { get { return _currentPage; } }

        /// <summary>
        /// A page's position is the page number times the column width, capped at the furthest
        /// scroll. Example: column width 200, content 1000, view 600: page 3 gives min(600, 400) =
        /// 400.
        /// </summary>
        double ResolveLocationForPage(int page)
        {
            double maxScroll = GetContentWidth() - CurrentWidth;
            return Math.Min(_currentTotalWidthPerItem * page, maxScroll);
        }

        public void ScrollToPage(int index)
        {
            AnimateScrollTo(ResolveLocationForPage(index), 0);
        }

        double HandleFinishedScrolling(double x, double velocity)
        {
            // With no paging, the scroll ends where the user left it.
            if (_currentPage == -1)
            {
                return x;
            }

            int page = ResolvePageForScrollPos(x);

            // If the nearest page is still the current one but the fling has speed, the scroll
            // moves one page in the fling's direction, kept between 0 and the last page.
            if (_currentPage == page && velocity !=0)
            {
                if (velocity > 0)
                {
                    if (page < _numberOfPages - 1)
                    {
                        page++;
                    }
                }   
                else  if (page > 0)
                {
                    page--;
                }
            }

            return ResolveLocationForPage(page);
        }

        public ExecutionBlock PageChangedBlock { get; set; }

        void PageChanged(int index)
        {
            // Also fires when the page count changed with the same index, so observers see the new
            // page total.
            if (_currentPage != index || _lastCheckForNumberOfPages!=_numberOfPages)
            {
                _lastCheckForNumberOfPages = _numberOfPages;
                _currentPage = index;

                if (PageChangedBlock != null)
                {
                    PageChangedBlock();
                }
            }
        }

        int ResolvePageForScrollPos(double x)
        {
            double maxScroll = GetContentWidth() - CurrentWidth;

            // At the right edge the last page is reported, even where rounding would give a lower
            // one.
            if (x == maxScroll)
            {
                return _numberOfPages-1;
            }

            // Rounds to the nearest column: with width 200, x 250 gives 1.25 and page 1, and x 300
            // gives 1.5 and page 2.
            double decDist = x / (double)_currentTotalWidthPerItem;
            int floorInt = (int)Math.Floor(decDist);

            if (decDist - floorInt >= .5)
            {
                return floorInt + 1;
            }
            else
            {
                return floorInt;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (_ignoreLayout)
            {
                return;
            }

            int count = DataCount;

            if (count > 0)
            {
                double gap = ItemSpacing;
                double height = MinItemHeight;
                double width = MinItemWidth;

                double itemHeight = (height + gap);
                double itemWidth = (width + gap);

                // total height of the content
                double neededHeight = gap + (count * itemHeight);
                double neededWidth = w;

                // this is the item range in terms of index
                int start = 0;
                int end = 0;

                int numInARow = 0;
                bool restricted = false;

                // Reset on each pass; only the restricted branch sets more than one page.
                _numberOfPages = 1;

                if (LayoutInRestrictedState)
                {
                    start = 0;
                    restricted = true;

                    // we are going to make sure things space out by making sure there is enough space left over... if there is not, the last one is hidden and space is distributed throughout
                    double calc = (double)(h - gap) / itemHeight;
                    double floorVal = Math.Floor(calc);
                    end = (int)floorVal;

                    // If all items fit in one column, end is the last index; otherwise the
                    // leftover fraction is shared among the rows. Example: h 330, gap 10, item
                    // height 60: calc = 320 / 70 ≈ 4.57, extra = 70 × 0.57 / 4 ≈ 10, end becomes 3
                    // and height 70, so each column holds 4 rows.
                    if (end >= count)
                    {
                        end = count - 1;
                    }
                    else if (floorVal > 0)
                    {
                        // One row is dropped so end becomes a row index, and any leftover is
                        // spread into the remaining rows' height.
                        double leftOver = calc - floorVal;
                        double extra = (itemHeight * leftOver)/end;
                        end--;

                        height += (double)extra;
                        itemHeight = height + gap;

                    }

                    // Restricted mode does not scroll vertically, so any vertical offset is
                    // cleared.
                    if (GetContentOffsetY() != 0)
                    {
                        ResetScrollPosition();
                    }

                    // Items stacked in each column.
                    numInARow = end + 1;

                    double leftOverWidth = w - gap;
                    // The column count is the nearest whole number of minimum-width columns, at
                    // least one, and the column width is then stretched to fill exactly. Example:
                    // w 1000, gap 10, width 425: 990 / 435 ≈ 2.28, so 2 columns of 495.
                    int numAcross = Math.Max(1, (int)Math.Round(leftOverWidth / (double)itemWidth));
                    itemWidth = (double)(leftOverWidth / numAcross);

                    width = itemWidth - gap;

                    double scrollPos = GetContentOffsetX();

                    // this is the other edge of the screen to determine which items are currently on screen
                    double otherSide = scrollPos + w;

                    // Columns needed to hold every item, with the last one possibly partly filled.
                    int totalPages = (int)Math.Ceiling((double)count / (double)numInARow);

                    // Visible column range from the horizontal scroll, clamped to the columns that
                    // exist.
                    start = (int)Math.Floor((double)scrollPos / (double)itemWidth);
                    end = (int)Math.Floor((double)otherSide / (double)itemWidth);

                    if (start < 0)
                    {
                        start = 0;
                        
                    }

                    if (end >= totalPages)
                    {
                        end = totalPages - 1;
                    }

                    _currentTotalWidthPerItem = itemWidth;
                    neededWidth = (totalPages * itemWidth) + gap;

                    // Each column starts a page, but the last numAcross columns share one final
                    // page. Example: 10 columns with 2 across gives 9 pages.
                    _numberOfPages = Math.Max(1, totalPages - (numAcross - 1));

                    PageChanged(ResolvePageForScrollPos(GetContentOffsetX()));

                    neededHeight = h;

                }
                else
                {
                    double scrollPos = GetContentOffsetY();

                    // this is the other edge of the screen to determine which items are currently on screen
                    double otherSide = scrollPos + h;

                    start = (int)Math.Floor((double)scrollPos / (double)itemHeight);
                    end = (int)Math.Floor((double)otherSide / (double)itemHeight);

                    if (start < 0)
                    {
                        start = 0;
                    }

                    if (end >= count)
                    {
                        end = count - 1;
                    }

                    // Vertical mode reports no page.
                    PageChanged(-1);
                }

                // Starts as every visible item id; each item laid out again is removed, so
                // whatever remains is recycled below.
                CPList prevItems = _recycleUtil.ResolveListOfVisibleItemIds();

                if (restricted)
                {
                    AlwaysBounceVertical = false;
                    AlwaysBounceHorizontal = true;

                    ShouldDecelerateFast(true);
                    
                    // after the width computation... we know the width we need to choose
                    for (int i = start; i <= end; i++)
                    {
                        // colH is the column's x offset, and rowX moves down the column by one row
                        // height per item.
                        double colH = itemWidth * i;

                        // Column i holds items from i × numInARow up to the next column's start,
                        // cut off at the last item.
                        int itemIndex = i * numInARow;

                        int endColIndex = itemIndex + (numInARow - 1);

                        if (endColIndex >= count)
                        {
                            endColIndex = count - 1;
                        }

                        double rowX = 0;

                        for (int k = itemIndex; k <= endColIndex; k++)
                        {
                            object data = ResolveDataItemForIndex(k);

                            CPViewBase v = ResolveViewForLayout(data, prevItems);

                            if (v != null)
                            {
                                _panel.MeasureView(v, colH + gap, rowX + gap, width, height);
                            }

                            rowX += itemHeight;
                        }   
                    }
                }
                else
                {
                    AlwaysBounceVertical = !LayoutInRestrictedState;
                    AlwaysBounceHorizontal = false;

                    ShouldDecelerateFast(false);
                    
                    // Vertical rows take the full width minus a gap on each side.
                    width = w - (gap * 2);

                    for (int i = start; i <= end; i++)
                    {
                        double rowY = (itemHeight * i);

                        object data = ResolveDataItemForIndex(i);

                        CPViewBase v = ResolveViewForLayout(data, prevItems);

                        if (v != null)
                        {
                            _panel.MeasureView(v, gap, rowY + gap, width, height);
                        }
                    }

                    
                }

                // Items that were visible before but were not laid out now go back to the recycle
                // pool.
                for (int i = 0; i < prevItems.Count; i++)
                {
                    string itemId = (string)prevItems[i];
                    _recycleUtil.RecycleView(itemId);
                }

                // The content is at least the view size; the flag keeps the resulting size change
                // from running the layout again.
                _ignoreLayout = true;
                SetContentSize(Math.Max(w, neededWidth), Math.Max(h, neededHeight));
                _ignoreLayout = false;

            }
        }

        private CPViewBase ResolveViewForLayout(object itemData, CPList noLongerVisibleItems)
        {
            // An item without a unique id gets no view and is skipped.
            string itemId = _dsh.ResolveUniqueIdForItemData(itemData);

            if (itemId != null)
            {
                string recycleId = _dsh.ResolveRecyclingIdForItemData(itemData);

                // The hookup callback hands this item's data to the delegate to fill the view.
                CPViewBase v = _recycleUtil.GetViewForItemId(itemId, recycleId, _panel, (o) => {
                    HookupItem(itemData, o);
                });

                noLongerVisibleItems.Remove(itemId);

                return v;
            }

            return null;
        }

        private void HookupItem(object data, CPViewBase view)
        {
            _dsh.HookupItemView(data, view);
        }

        void ResetScrollPosition()
        {
            _ignoreLayout = true;
            ScrollTo(0, 0);
            _ignoreLayout = false;
        }

        public override void OnScrollChanged(double x, double y)
        {
            base.OnScrollChanged(x, y);
            // Any scroll re-runs the layout so that newly visible items get views.
            TriggerSizeChanged();
        }
    }
}
