/*
 * Shows a scrollable grid of tiles. A layout definition, built from a data source, gives each item
 * a column, row, width and height in blocks, and block size times those counts gives every tile's
 * pixel rectangle. Only items whose rectangle meets the viewport get cells: ArrangeItems asks the
 * data source for new ones and hides the rest into per-identifier reuse queues. A maximized mode
 * shows one item per viewport width with paging, and an edit mode draws an outline and resize
 * handles that report moves and resizes to an edit delegate. Arrow keys move focus between tiles
 * by block position. Setup must run before SetDataSource, because the capture panel that hosts
 * every cell, outline and handle is created there.
 */
using System;
using System.Web;

namespace Infragistics
{
    /// <summary>
    /// Acts as the capture panel's resize delegate and as a focus container whose elements are the
    /// visible cells. Most layout work funnels through ArrangeItems, which runs on every scroll,
    /// size change and edit.
    /// </summary>
    public class FlowLayoutView : CPScrollView, FlowLayoutViewCaptureViewDelegate, DynamicFocusableContainer
    {
        /// Variables
        FlowLayoutDefinition _definition;
        /// <summary>
        /// Cells placed in the panel. ArrangeItems rebuilds this list on every pass in ascending
        /// item order, so index 0 is the lowest visible item. ArrangeItems creates it the first
        /// time it runs with a definition; until then it is null.
        /// </summary>
        CPList _visibleCells;
        /// <summary>
        /// Recycled cells keyed by reuse identifier. Each value is a CPList used as a queue:
        /// UnhookCell appends and DequeueReusableCell takes from the front. DequeueReusableCell and
        /// GetFlowLayoutItem create it lazily.
        /// </summary>
        CPDictionary _availableCells;
        /// <summary>
        /// Content view that holds the cells, outlines and handles. It also serves as the scroll
        /// delegate and keeps the selection, the edit delegate, the item delegate and the
        /// editable/maximized flags.
        /// </summary>
        FlowLayoutViewCaptureView _childrenPanel;
        /// <summary>
        /// Held weakly. ArrangeItems calls its GetCell for each item that becomes visible without
        /// an existing cell.
        /// </summary>
        [Weak]FlowLayoutViewDataSource _ds;
        /// <summary>
        /// Index of the item being edited, or -1. ArrangeItems keeps this item's cell visible even
        /// when it is scrolled out of the viewport, so a drag or resize never loses its cell.
        /// </summary>
        int _editingCell;
        bool _isResizing;
        /// <summary>
        /// True between StartDraggingFlowLayoutEditItem and EndDraggingFlowLayoutEditItem. While it
        /// is set the dragged cell is drawn at half opacity and ArrangeItems leaves the resizer
        /// alone.
        /// </summary>
        bool _isDraggingEditCell;
        /// <summary>
        /// Timer behind the animated three-argument ScrollTo. It is null when no such scroll is
        /// running.
        /// </summary>
        CPTimer _scrollTimer;
        /// <summary>
        /// Handle under the pointer or being dragged. LayoutHandle draws that handle at double
        /// size.
        /// </summary>
        FlowLayoutResizeHandleLocation _activeResizeHandleLocation;
        /////////

        public FlowLayoutView(string contextId) : base(contextId)
        {
            // Lets the keyboard focus manager treat this view as a focus target.
            IsFocusable = true;
        }

        /// <summary>
        /// Order matters here: _childrenPanel must exist before SetupResizeViews, because each
        /// outline and handle is added to it as a subview.
        /// </summary>
        public override void Setup()
        {
            base.Setup();
            _resizable = true;
            // -1 means no item is being edited.
            _editingCell = -1;
            _isResizing = false;
            _activeResizeHandleLocation = FlowLayoutResizeHandleLocation.None;

            PinchGestureEnabled = false;

            _childrenPanel = new FlowLayoutViewCaptureView(this);
            _childrenPanel.ResizeDelegate = this;
            ScrollDelegate = _childrenPanel;
            AddSubview(_childrenPanel);
            SetupResizeViews();

            // 15 units scaled to the screen density. LayoutResizeView uses this as the diameter of
            // each handle.
            _resizeHandleSize = (int)NativeUIUtility.Utility().Densify(15);

            SetScrollbarsAlwaysVisible(false, true);
        }

        public override void Enable()
        {
            base.Enable();
            _childrenPanel.Enable();
        }

        public override void Disable()
        {
            base.Disable();
            _childrenPanel.Disable();
        }

        /////////Resize Views/////////
        CPViewBase _resizeOutlineTop;
        /// <summary>
        /// Four thin accent-colored bars that LayoutResizeView places along the edges of the
        /// selected item.
        /// </summary>
        CPViewBase _resizeOutlineLeft;
        CPViewBase _resizeOutlineRight;
        CPViewBase _resizeOutlineBottom;

        /// <summary>
        /// Circular handles on the right edge, the bottom edge and the bottom-right corner. They
        /// are shown only when the selected item can be resized.
        /// </summary>
        CPCircleView _resizeHandleRight;
        CPCircleView _resizeHandleBottom;
        CPCircleView _resizeHandleBottomRight;

        /// <summary>
        /// Set through UpdateReizerStates, and for the selected item by
        /// UpdateCurrentResizeHandleState. These decide which parts of the resizer LayoutResizeView
        /// shows.
        /// </summary>
        bool _canResizerDrag;
        bool _canResizerResize;
        bool _isHandleVisible;
        int _resizeHandleSize;

        /// <summary>
        /// Creates all seven views once, with no position yet. After that LayoutResizeView only
        /// moves, shows or hides them.
        /// </summary>
        private void SetupResizeViews()
        {
            _resizeOutlineLeft = CreateResizeOutline();
            _resizeOutlineTop = CreateResizeOutline();
            _resizeOutlineRight = CreateResizeOutline();
            _resizeOutlineBottom = CreateResizeOutline();

            _resizeHandleBottom = CreateResizeHandle();
            _resizeHandleRight = CreateResizeHandle();
            _resizeHandleBottomRight = CreateResizeHandle();
        }

        /// <summary>
        /// Each outline is a plain accent-filled view, added to the panel so it scrolls with the
        /// cells.
        /// </summary>
        private CPViewBase CreateResizeOutline()
        {
            CPViewBase v = new CPViewBase(ContextId);
            v.SetBackgroundColor(CurrentTheme.AccentColor.Native);
            _childrenPanel.AddSubview(v);
            return v;
        }

        /// <summary>
        /// ClipToBounds keeps the accent fill inside the circle shape.
        /// </summary>
        private CPCircleView CreateResizeHandle()
        {
            CPCircleView handle = new CPCircleView(ContextId);
            handle.SetBackgroundColor(CurrentTheme.AccentColor.Native);
            handle.ClipToBounds = true;
            _childrenPanel.AddSubview(handle);
            return handle;
        }

        /// <summary>
        /// These three members pass straight to the capture panel, which keeps the selection state.
        /// </summary>
        public void ShowResizeHandle(int index)
        {
            _childrenPanel.ShowResizeHandle(index);
        }

        public void HideResizeHandle()
        {
            _childrenPanel.HideResizeHandle();
        }

        public int GetSelectedIndex()
        {
            return _childrenPanel.GetSelectedIndex();
        }

        /// <summary>
        /// Does nothing when there is no definition or the direction is unchanged. Portrait bounces
        /// horizontally and any other direction bounces vertically. Update(true) recomputes
        /// positions, but nothing is re-arranged here; the next Refresh or scroll places the cells.
        /// </summary>
        public void SetDirection(FlowLayoutDirection direction)
        {
            if (_definition != null && _definition.Direction != direction)
            {
                if (direction == FlowLayoutDirection.Portrait)
                {
                    AlwaysBounceVertical = false;
                    AlwaysBounceHorizontal = true;
                }
                else
                {
                    AlwaysBounceVertical = true;
                    AlwaysBounceHorizontal = false;
                }
                _definition.Direction = direction;
                _definition.Update(true);
            }
        }

        /// <summary>
        /// A new definition is always built in Portrait direction with the flag false. A null
        /// source clears the definition. The panel gets the same definition, and Refresh(true) then
        /// sizes the content and arranges, provided the view already has a non-zero size.
        /// </summary>
        public void SetDataSource(FlowLayoutViewDataSource ds)
        {
            _ds = ds;
            if (ds != null)
            {
                _definition = FlowLayoutManager.BuildFlowLayoutDefinition(ds, false, FlowLayoutDirection.Portrait);
            }
            else
            {
                _definition = null;
            }
            _childrenPanel.SetDefinition(_definition);
            Refresh(true);
        }

        public void SetEditDelegate(FlowLayoutViewEditDelegate editDelegate)
        {
            _childrenPanel.EditDelegate = editDelegate;
        }

        public void SetItemDelegate(FlowLayoutItemViewDelegate itemDelegate)
        {
            _childrenPanel.ItemDelegate = itemDelegate;
        }

        /// <summary>
        /// The setter re-arranges so every visible cell picks up the new IsEditMode, and so the
        /// resizer is laid out again.
        /// </summary>
        public bool IsEditable
        {
            get { return _childrenPanel.IsEditable; }
            set
            { _childrenPanel.IsEditable = value;
                ArrangeItems();
            }
        }
        /// <summary>
        /// Raised when maximizing completes and at the start of Minimize, before the layout changes
        /// back.
        /// </summary>
        public ExecutionBlock MaximzedStateChanged;
        /// <summary>
        /// Carries the page index. Raised when maximizing completes and when keyboard focus moves
        /// to another page while maximized.
        /// </summary>
        public IntBlock MaximizedIndexChanged;
        public bool IsMaximized
        {
            get
            {
                if (_definition == null)
                    return false;
                return _definition.IsMaximized;
            }
        }

        /// <summary>
        /// Ignored when there is no definition or already maximized. Both the panel and the
        /// definition are flagged before Update(true), so the recomputed layout is the maximized
        /// one. Paging snaps to whole viewport widths. The focused item loses its highlight, since
        /// focus is not drawn while maximized.
        /// </summary>
        public void MaximizeItem(int index, bool animate)
        {
            if (_definition != null && !_definition.IsMaximized)
            {
                _childrenPanel.IsMaximized = true;
                _definition.IsMaximized = true;
                PagingEnabled = true;
                AlwaysBounceVertical = false;
                _definition.Update(true);
                if (_currentFocusItem != null)
                {
                    _currentFocusItem.ElementLostFocus();
                }

                // Viewport size is captured here. Completion scrolls to w * index, so each item
                // becomes one page of width w placed side by side.
                double w = CurrentWidth;
                double h = CurrentHeight;
                if (animate)
                {
                    double offsetX = GetContentOffsetX();
                    double offsetY = GetContentOffsetY();
                    // The animation block sends the chosen cell to fill the viewport and pushes
                    // every other cell one viewport away, toward whichever side it lies on
                    // relative to the chosen cell.
                    _childrenPanel.Animate(CurrentTheme.AnimationDuration, delegate()
                    {
                        // GetVisibleCell already sees IsMaximized as true here, so it returns the
                        // first visible cell. When there are no visible cells the block moves
                        // nothing.
                        FlowLayoutItemView maxCell = GetVisibleCell(index);
                        if (maxCell == null)
                            return;
                        double maxCellX = maxCell.CurrentX;
                        double maxCellY = maxCell.CurrentY;
                        for (int i = _visibleCells.Count, j = 0; j < i; j++)
                        {
                            FlowLayoutItemView cell = (FlowLayoutItemView)_visibleCells[j];
                            if (cell.Info.Index == index)
                            {
                                _childrenPanel.MeasureView(cell, GetContentOffsetX(), GetContentOffsetY(), w, h, 1);
                            }
                            else
                            {
                                // Worked example with viewport 400x300 at offset (0,120): a cell
                                // above and left of the chosen one goes to (-400, -180), and a
                                // cell below and right goes to (400, 420).
                                double cx = cell.CurrentX <= maxCellX ? -w : w;
                                double cy = cell.CurrentY <= maxCellY ? -h : h;
                                cx += offsetX;
                                cy += offsetY;
                                _childrenPanel.MeasureView(cell, cx, cy, cell.CurrentWidth, cell.CurrentHeight, 1);
                            }
                        }
                    }, delegate(bool finished)
                    {
                        MaximizeCompleted(index, w);
                    });
                }
                else
                {
                    MaximizeCompleted(index, w);
                }
            }
        }

        /// <summary>
        /// Refresh(false) resizes the content for the maximized layout without arranging. The
        /// scroll puts page index in view, and only then does ArrangeItems place cells, so
        /// virtualization uses the new offset.
        /// </summary>
        private void MaximizeCompleted(int index, double w)
        {
            Refresh(false);
            ScrollTo(w * index, 0);
            ArrangeItems();
            if(MaximzedStateChanged != null)
            {
                MaximzedStateChanged();
            }

            if(MaximizedIndexChanged != null)
            {
                MaximizedIndexChanged(index);
            }
        }

        /// <summary>
        /// Page index from the horizontal offset, truncated. An offset of 850 with width 400 gives
        /// page 2.
        /// </summary>
        public int GetCurrentMaximizedIndex()
        {
            return (int)(GetContentOffsetX() / CurrentWidth);
        }

        /// <summary>
        /// Ignored unless maximized. Before the flags flip it records the current page, so the same
        /// item can be scrolled into view in the grid and animated out of its full-screen frame.
        /// </summary>
        public void Minimize(bool animate)
        {
            if (_definition != null && _definition.IsMaximized)
            {
                double cw = CurrentWidth;
                double x = GetContentOffsetX();
                int index = GetCurrentMaximizedIndex();
                double cx = x;
                // Brings cx into (-cw, 0]: an offset of 800 with width 400 ends at 0, and an
                // offset of 850 ends at -350. That becomes the maximized cell's starting x after
                // the scroll resets to x 0.
                while (cx > 0)
                {
                    cx -= cw;
                }
                _childrenPanel.IsMaximized = false;
                _definition.IsMaximized = false;

                if (MaximzedStateChanged != null)
                {
                    MaximzedStateChanged();
                }

                _definition.Update(true);
                _definition.ResolveUISingleBlockWidth();
                // h is the grid block height after Update(true). It is used for the target scroll
                // and the starting row positions below.
                double h = _definition.ResolveUISingleBlockHeight();
                FlowlayoutItemInfo maxInfo = (FlowlayoutItemInfo)_definition.Items[index];
                double maxCellHeight = h * maxInfo.Height;
                double maxCellY = (h * maxInfo.Row);
                double ch = CurrentHeight;
                Refresh(false);
                double scrollableHeight = GetContentHeight() - ch;

                double cy = 0;
                // The page's item is scrolled to its top row only when its bottom would be below
                // the first screen. Example: block 100, row 4, height 2 gives top 400 and bottom
                // 600, which exceeds a 500-high view, so cy is 400. With a 800-high content the
                // cap of 300 then applies.
                if (maxCellY + maxCellHeight > ch)
                {
                    cy = maxCellY;
                }
                cy = Math.Min(cy, scrollableHeight);
                ScrollTo(0, cy);
                ArrangeItems();
                PagingEnabled = false;
                AlwaysBounceVertical = true;
                // Places cells where they appear to come from before the animation. The former
                // page stays full-screen at (cx, cy), and each other cell sits one viewport width
                // per index step away, at its grid row. The animation below then moves them all
                // into the grid.
                for (int i = _visibleCells.Count, j = 0; j < i; j++)
                {
                    FlowLayoutItemView cell = (FlowLayoutItemView)_visibleCells[j];
                    if (cell.Info.Index == index)
                    {
                        _childrenPanel.MeasureView(cell, cx, cy, CurrentWidth, CurrentHeight, 1);
                    }
                    else
                    {
                        double clx = (cell.Info.Index - index) * CurrentWidth;
                        double cly = h * cell.Info.Row;
                        _childrenPanel.MeasureView(cell, clx, cly, cell.CurrentWidth, cell.CurrentHeight, 1);
                    }
                }
                // Focus is drawn again only in edit mode.
                if (_currentFocusItem != null && IsEditable)
                {
                    _currentFocusItem.ElementGotFocus();
                }
                if (animate)
                {
                    _childrenPanel.Animate(CurrentTheme.AnimationDuration, delegate()
                    {
                        ArrangeItems();
                    }, delegate(bool finished)
                    {
                    });
                }
                else
                {
                    ArrangeItems();
                }
            }
        }

        /// <summary>
        /// Does nothing while the view has no size. A vertical scrollbar counts only when content
        /// plus bottom inset exceeds the height, the view is not maximized, and items are
        /// resizable. When that state flips, the container width changes, so block widths and
        /// content size must be recomputed and a full arrange is forced even if the caller passed
        /// false.
        /// </summary>
        public void Refresh(bool arrange)
        {
            if (CurrentWidth > 0 && CurrentHeight > 0 )
            {
                if (_definition != null)
                {
                    UpdateContentSize();
                    bool hasVertScroll = GetContentHeight() + BottomInset > CurrentHeight && !IsMaximized && CanItemsResize();
                    if (!_hasVertScroll && hasVertScroll)
                    {
                        // Narrows the layout by the scrollbar padding and the edit-mode right
                        // inset, so tiles do not sit under the scrollbar.
                        _definition.UIContainerWidth = CurrentWidth - CurrentTheme.ScrollbarPadding - ViewRightInset;
                        arrange = true;
                        UpdateContentSize();
                    }
                    else if (_hasVertScroll && !hasVertScroll)
                    {
                        _definition.UIContainerWidth = CurrentWidth;
                        arrange = true;
                        UpdateContentSize();
                    }
                    _hasVertScroll = hasVertScroll;
                }
                else
                {
                    // With no definition the content simply matches the viewport.
                    SetContentSize(CurrentWidth, CurrentHeight);
                }
                if (arrange)
                {
                    ArrangeItems();
                }
            }
        }

        /// <summary>
        /// Content is block count times block size on each axis, never smaller than the viewport.
        /// Example: 4 columns of 120 in a 400-wide view gives 480.
        /// </summary>
        private void UpdateContentSize()
        {
            double w = _definition.ResolveUISingleBlockWidth();
            double h = _definition.ResolveUISingleBlockHeight();
            int cw = _definition.ContentWidth;
            int ch = _definition.ContentHeight;
            SetContentSize(Math.Max(cw * w, CurrentWidth), Math.Max(ch * h, CurrentHeight));
        }

        /// <summary>
        /// Asks the edit delegate about item 0 only. Without an edit delegate nothing counts as
        /// resizable, so Refresh never reserves scrollbar width.
        /// </summary>
        private bool CanItemsResize()
        {
            return _childrenPanel.EditDelegate != null  && _childrenPanel.EditDelegate.IsFlowLayoutItemResizable(this, 0);
        }

        /// <summary>
        /// Updates the drag and resize flags from the edit delegate for the selected item. When
        /// nothing is selected (index below 0) the flags keep their previous values.
        /// </summary>
        private void UpdateCurrentResizeHandleState()
        {        
            int currentIndex = _childrenPanel.GetSelectedIndex();        
            if(currentIndex >= 0)
            {
                _canResizerDrag = _childrenPanel.EditDelegate.IsFlowLayoutItemMovable(this, currentIndex);         
                _canResizerResize = _childrenPanel.EditDelegate.IsFlowLayoutItemResizable(this, currentIndex);
            }
        }

        /// <summary>
        /// Linear search over the visible cells. While maximized it returns the first visible cell
        /// whatever index is asked for. It returns null when there are no visible cells, or when no
        /// visible cell has that index.
        /// </summary>
        public FlowLayoutItemView GetVisibleCell(int index)
        {
            if (_visibleCells != null)
            {
                for (int i = _visibleCells.Count, j = 0; j < i; j++)
                {
                    FlowLayoutItemView cell = (FlowLayoutItemView)_visibleCells[j];
                    if (cell.Info.Index == index || IsMaximized)
                        return cell;
                }
            }
            return null;
        }

        /// <summary>
        /// Only acts after ArrangeItems has created the visible list. Every visible cell is
        /// recycled and the definition recomputed. The closing ArrangeItems then fetches each
        /// visible item again from the data source, because no cell counts as already visible.
        /// Without keepCurrentItem, selection, resizer position and focus go back to their initial
        /// values.
        /// </summary>
        public void Reset(bool keepCurrentItem)
        {
            if (_visibleCells != null)
            {
                for (int i = _visibleCells.Count, j = 0; j < i; j++)
                {
                    FlowLayoutItemView cell = (FlowLayoutItemView)_visibleCells[j];
                    UnhookCell(cell);
                }
                _visibleCells.Clear();
                _definition.Update(true);
                if(!keepCurrentItem)
                {
                    _currentResizerIndex = 0;
                    _childrenPanel.Reset();
                    _currentFocusItem = null;
                    _currentFocusInfoIndex = -1;
                }
                 
                ArrangeItems();
            }
        }

        /// <summary>
        /// Runs in two passes over shared state. The first pass keeps previous cells whose item
        /// still exists and still meets the viewport (or is being edited), and recycles the others.
        /// The second pass walks every item in order, reusing a kept cell or fetching a new one,
        /// and measures it into place. Rectangles are in content coordinates. Example: blocks of
        /// 100x80 and an item at column 2, row 1, 2 wide and 1 high give (200, 80, 200, 80).
        /// </summary>
        public void ArrangeItems()
        {
            if (_definition == null)
                return;
            if (_visibleCells == null)
                _visibleCells = new CPList();
            double w = _definition.ResolveUISingleBlockWidth();
            double h = _definition.ResolveUISingleBlockHeight();

            // Zero-sized blocks mean the definition has no usable container size yet, so no cell
            // is touched.
            if (w == 0 || h == 0)
                return;

            double cw = CurrentWidth;
            double ch = CurrentHeight;

            double x = GetContentOffsetX();
            double y = GetContentOffsetY();


            int defSize = _definition.Items.Count;

            CPDictionary visibleCells = new CPDictionary();
            for (int i = _visibleCells.Count, j = 0; j < i; j++)
            {
                FlowLayoutItemView cell = (FlowLayoutItemView)_visibleCells[j];
                // The item count can shrink after a data change. Cells for indices past the end
                // are recycled at once, before the lookup below could go out of range.
                if (cell.Info.Index >= defSize)
                {
                    UnhookCell(cell);
                    continue;
                }
                // The cell keeps its index, but its Info is replaced with the definition's current
                // entry because Update may have moved or resized the item.
                cell.Info = (FlowlayoutItemInfo)_definition.Items[cell.Info.Index];
                double cwidth = w * cell.Info.Width;
                double cheight = h * cell.Info.Height;
                double cx = w * cell.Info.Column;
                double cy = h * cell.Info.Row;
                bool visible = CPMathUtility.RectsIntersect(x, y, cw, ch, cx, cy, cwidth, cheight) || cell.Info.Index == _editingCell;
                if (visible )
                {
                    // Keyed by the index as a string so the second pass can find a kept cell by
                    // its item index.
                    visibleCells[cell.Info.Index.ToString()] = cell;
                }
                else 
                {
                    UnhookCell(cell);

                }

            }

            // Cleared here and refilled in item order below. Kept cells survive only through the
            // visibleCells dictionary.
            _visibleCells.Clear();

            // The resizer is positioned from the definition here. During a drag RefreshChildren
            // positions it instead.
            if(_isHandleVisible && !_isDraggingEditCell)
            {
                UpdateResizer();
            }

            for (int i = 0; i < defSize; i++)
            {
                FlowlayoutItemInfo info = (FlowlayoutItemInfo)_definition.Items[i];
                double cwidth = w * info.Width;
                double cheight = h * info.Height;
                double cx = w * info.Column;
                double cy = h * info.Row;
                string key = info.Index.ToString();
                bool alreadyVisible = NativeDictionaryUtility.ContainsKey(visibleCells, key);
                if (CPMathUtility.RectsIntersect(x, y, cw, ch, cx, cy, cwidth, cheight) || info.Index == _editingCell)
                {
                    FlowLayoutItemView cell = null;
                    if (!alreadyVisible)
                    {
                        // The data source supplies the cell, which may be a recycled one that
                        // still has a parent. That is why the cell is added to the panel only when
                        // it has no parent.
                        cell = _ds.GetCell(this, info.Index);
                        cell.Info = info;
                        // Focus is tracked by item index, so a tile that scrolls away and comes
                        // back gets its focus restored on whatever cell now shows it.
                        if(_currentFocusInfoIndex == info.Index)
                        {                        
                            SetCurrentFocusItem(cell);                        
                        }

                        cell.FlowLayout = this;
                        cell.IsHidden = false;
                        if (cell.GetParent() == null)
                        {
                            _childrenPanel.AddSubview(cell);
                        }
                    }
                    else
                    {
                        cell = (FlowLayoutItemView)visibleCells[key];
                    }
                    cell.IsEditMode = IsEditable;
                    cell.IsMaximized = IsMaximized;
                    // The cell being dragged is drawn half transparent.
                    float opacity = _isDraggingEditCell && _editingCell == cell.Info.Index ? 0.5f : 1f;
                    _childrenPanel.MeasureView(cell, cx, cy, cwidth, cheight, opacity);
                    _visibleCells.Add(cell);
                }
                else if (alreadyVisible)
                {
                    UnhookCell((FlowLayoutItemView)visibleCells[key]);
                }
            }
        }                

        /// <summary>
        /// Returns the first visible cell with that reuse identifier. Otherwise it returns the
        /// front of that identifier's recycle queue without removing it. A null identifier, or no
        /// match, gives null.
        /// </summary>
        public FlowLayoutItemView GetFlowLayoutItem(string identifier)
        {
            if (identifier != null) {
                for (int i = 0; i < _visibleCells.Count; i++)
                {
                    FlowLayoutItemView cell = (FlowLayoutItemView)_visibleCells[i];
                    if (cell.ReuseIdentifier == identifier)
                    {
                        return cell;
                    }
                }
                if (_availableCells == null)
                    _availableCells = new CPDictionary();
                if (NativeDictionaryUtility.ContainsKey(_availableCells, identifier))
                {
                    CPList cells = (CPList)_availableCells[identifier];
                    if (cells.Count > 0)
                        return (FlowLayoutItemView)cells[0];
                }
            }
            return null;
        }

        /// <summary>
        /// Takes the oldest recycled cell for the identifier out of the queue. Its focus highlight
        /// is cleared, since it will show a different item, and it is attached to this view again.
        /// Returns null when the queue is missing or empty, so the caller must build a new cell.
        /// </summary>
        public FlowLayoutItemView DequeueReusableCell(string identifier)
        {
            if (_availableCells == null)
                _availableCells = new CPDictionary();
            if (NativeDictionaryUtility.ContainsKey(_availableCells, identifier))
            {
                CPList cells = (CPList)_availableCells[identifier];

                //check if the cell we want is in the queue
                if (cells.Count > 0)
                {
                    FlowLayoutItemView cell = (FlowLayoutItemView)cells[0];
                    cells.RemoveAt(0);
                    cell.ElementLostFocus();
                    cell.FlowLayout = this;
                    return cell;
                }
            }
            return null;
        }

        /// <summary>
        /// Appends to the identifier's queue, creating the list on first use. Relies on
        /// _availableCells already existing.
        /// </summary>
        private void EnqueueReusableCell(FlowLayoutItemView cell, string identifier)
        {
            CPList cells;
            if (!NativeDictionaryUtility.ContainsKey(_availableCells, identifier))
            {
                cells = new CPList();
                _availableCells[identifier] = cells;
            }
            else
            {
                cells = (CPList)_availableCells[identifier];
            }
            cells.Add(cell);
        }

        /// <summary>
        /// The cell stays a subview of the panel and is only hidden and detached, which lets the
        /// next use skip AddSubview. Its Info is cleared so nothing reads a stale item from it.
        /// </summary>
        private void UnhookCell(FlowLayoutItemView cell)
        {
            cell.Info = null;
            EnqueueReusableCell(cell, cell.ReuseIdentifier);
            
            cell.FlowLayout = null;
            cell.IsHidden = true;
        }

        /// <summary>
        /// Unloads every visible cell and every queued cell, then empties the visible list.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            if (_visibleCells != null)
            {
                for (int i = _visibleCells.Count, j = 0; j < i; j++)
                {
                    ((FlowLayoutItemView)_visibleCells[j]).Unload();
                }
                _visibleCells.Clear();
            }
            if (_availableCells != null)
            {
                CPList keys = NativeDictionaryUtility.GetKeys(_availableCells);
                for (int i = keys.Count, j = 0; j < i; j++)
                {
                    string identifier = (string)keys[j];
                    CPList cells = (CPList)_availableCells[identifier];
                    for (int k = cells.Count, l = 0; l < k; l++)
                    {
                        ((FlowLayoutItemView)cells[l]).Unload();
                    }
                }
            }
        }

        /// <summary>
        /// Extra room on the right in edit mode. Refresh subtracts it only while the vertical
        /// scrollbar is shown.
        /// </summary>
        private double ViewRightInset
        {
            get 
            {
                if (!IsEditable)
                    return 0;
                return CurrentTheme.Padding20;
            }
        }

        /// <summary>
        /// Width from the previous SizeChanged. It is used to recover the page index when the width
        /// changes while maximized.
        /// </summary>
        double _pw;
        public override void SizeChanged(double w, double h)
        {
            // The old width and offset are read before base.SizeChanged and the _pw update, so the
            // page being shown can be worked out from values that have not yet changed.
            double previousWidth = _pw;
            double offsetX = GetContentOffsetX();
            base.SizeChanged(w, h);
            _pw = w;

            if (_definition != null)
            {
                // Cleared so Refresh decides about the scrollbar again from the full new width.
                _hasVertScroll = false;
                _definition.UIContainerHeight = h;
                _definition.UIContainerWidth = w;
                _definition.Update(false);
                UpdateCurrentResizeHandleState();

                // While maximized the arrange is deferred until the scroll below has restored the
                // page.
                Refresh(!_definition.IsMaximized);

                if (_definition.IsMaximized)
                {
                    int index = 0;
                    if (previousWidth > 0)
                    {
                        // Adding 0.001 absorbs floating-point error in the division. 799.9996 /
                        // 400 is 1.999999, which becomes 2 rather than truncating to 1.
                        index = (int)((offsetX / previousWidth) + 0.001);
                    }

                    ScrollTo((index * w), 0);
                    ArrangeItems();
                }
            }
        }

        /// <summary>
        /// Every scroll re-virtualizes, so cells appear and disappear as tiles enter and leave the
        /// viewport.
        /// </summary>
        public override void OnScrollChanged(double x, double y)
        {
            ArrangeItems();
            ForceMeasureAndLayout();
        }

        /// <summary>
        /// Content is never smaller than the viewport on either axis.
        /// </summary>
        public override void SetContentSize(double width, double height)
        {
            if (CurrentHeight > height)
            {
                height = CurrentHeight;
            }
            if (CurrentWidth > width)
            {
                width = CurrentWidth;
            }
            base.SetContentSize(width, height);
        }

        /// <summary>
        /// Fits the resizer to the item at _currentResizerIndex using the definition's block
        /// geometry. With no items it passes a zero rectangle, and LayoutResizeView then hides
        /// everything.
        /// </summary>
        private void UpdateResizer()
        {
            double w = _definition.ResolveUISingleBlockWidth();
            double h = _definition.ResolveUISingleBlockHeight();
            if (_isHandleVisible)
            {
                double cw = 0;
                double ch = 0;
                double x = 0;
                double y = 0;
                if (_definition.Items.Count > 0)
                {
                    FlowlayoutItemInfo finfo = (FlowlayoutItemInfo)_definition.Items[_currentResizerIndex];
                    cw = w * finfo.Width;
                    ch = h * finfo.Height;
                    x = w * finfo.Column;
                    y = h * finfo.Row;
                }                
                LayoutResizeView(x, y, cw, ch);
            }
        }

        /// <summary>
        /// Lays out the resizer around a given rectangle and refreshes the grid. During a drag with
        /// animation the outline first snaps to the exact rectangle. The rectangle then grows by 5
        /// density units on every side, so x 100 and width 200 become x 95 and width 210. The
        /// copies below are captured by the animation block.
        /// </summary>
        public void RefreshChildren(double x, double y, double w, double h, bool animate)
        {
            if (_isDraggingEditCell)
            {
                if (animate)
                {
                    LayoutResizeView(x, y, w, h);
                }
                double offset = NativeUIUtility.Utility().Densify(5);
                x -= offset;
                y -= offset;
                w += offset * 2;
                h += offset * 2;
            }

            if (animate)
            {
                double lx = x;
                double ly = y;
                double lw = w;
                double lh = h;
                _childrenPanel.Animate(CurrentTheme.AnimationDuration, delegate()
                {
                    LayoutResizeView(lx, ly, lw, lh);
                    Refresh(true);
                }, delegate(bool finished) { });
            }
            else
            {
                LayoutResizeView(x, y, w, h);
                Refresh(true);   
            }
        }

        /// <summary>
        /// Hides all seven views unless the resizer is visible and there are items. Handle origins
        /// put each handle's centre on an edge, pulled in by half the focused cell's border.
        /// Example: rectangle (0, 0, 200, 100), handle 15, border 2 gives hx 191.5, hy 91.5 and vy
        /// 41.5. Outlines are 1-unit bars and are shown when the item can be dragged or resized.
        /// </summary>
        private void LayoutResizeView(double x, double y, double w, double h)
        {
            if (_isHandleVisible  && _definition.Items.Count > 0 )
            {
                double handleSize = _resizeHandleSize;
                double borderOffset = 0;
                if (_currentFocusItem != null)
                {
                    borderOffset = _currentFocusItem.GetBorderWidth() / 2;
                }

                double hx = (double)(x + w - (handleSize / 2) - borderOffset);
                double hy = (double)(y + h - (handleSize / 2) - borderOffset);
                double vy = (double)(y + (h / 2) - (handleSize / 2) - borderOffset);
                double ux = (double)(x + (w / 2) - (handleSize / 2) - borderOffset);
                if (_canResizerResize)
                {
                    LayoutHandle(_resizeHandleRight, hx, vy, handleSize, _activeResizeHandleLocation == FlowLayoutResizeHandleLocation.Right);
                    LayoutHandle(_resizeHandleBottom, ux, hy, handleSize, _activeResizeHandleLocation == FlowLayoutResizeHandleLocation.Bottom);
                    LayoutHandle(_resizeHandleBottomRight, hx, hy, handleSize, _activeResizeHandleLocation == FlowLayoutResizeHandleLocation.BottomRight);
                }
                if (_canResizerDrag || _canResizerResize)
                {
                    double offset = NativeUIUtility.Utility().Densify(1);
                    LayoutResizeOutline(_resizeOutlineTop, x, y, w, offset);
                    LayoutResizeOutline(_resizeOutlineLeft, x, y, offset, h);
                    LayoutResizeOutline(_resizeOutlineBottom, x, y + h - offset, w, offset);
                    LayoutResizeOutline(_resizeOutlineRight, x + w - offset, y, offset, h);
                }
                
                if(_canResizerResize)
                {
                    _resizeHandleRight.IsHidden = false;
                    _resizeHandleBottom.IsHidden = false;
                    _resizeHandleBottomRight.IsHidden = false;
                }
                else
                {
                    _resizeHandleRight.IsHidden = true;
                    _resizeHandleBottom.IsHidden = true;
                    _resizeHandleBottomRight.IsHidden = true;                
                }
            }
            else
            {
                _resizeHandleRight.IsHidden = true;
                _resizeHandleBottom.IsHidden = true;
                _resizeHandleBottomRight.IsHidden = true;
                _resizeOutlineTop.IsHidden = true;
                _resizeOutlineLeft.IsHidden = true;
                _resizeOutlineBottom.IsHidden = true;
                _resizeOutlineRight.IsHidden = true;
            }
        }

        /// <summary>
        /// The active handle keeps its centre but doubles in size: size 15 gives offset 15, the
        /// origin moves back 7.5, and the size becomes 30. BringToFront keeps handles above cells
        /// added later.
        /// </summary>
        private void LayoutHandle(CPView handle, double x, double y, double size, bool isActiveResizeHandle)
        {
            if(isActiveResizeHandle)
            {
                double sizeMultiplier = 1.0;
                double offset = (double)(size * sizeMultiplier);
                x -= offset / 2;
                y -= offset / 2;
                size += offset;
            }
            handle.IsHidden = false;
            _childrenPanel.MeasureView(handle, x, y, size, size, 1);
            handle.BringToFront();
        }

        /// <summary>
        /// Brought to front for the same reason as the handles: cells added later would otherwise
        /// cover the outline.
        /// </summary>
        private void LayoutResizeOutline(CPViewBase outline, double x, double y, double w, double h)
        {
            outline.IsHidden = false;
            _childrenPanel.MeasureView(outline, x, y, w, h, 1);
            outline.BringToFront();
        }

        /// <summary>
        /// Default true from Setup. UpdateReizerStates combines it with the caller's value, so when
        /// it is false resize handles are never shown.
        /// </summary>
        private bool _resizable;
        /// <summary>
        /// The setter re-applies the resizer state, so the new value is combined into the resize
        /// flag, then lays the resizer out again.
        /// </summary>
        public bool Resizable
        {
            get { return _resizable; }
            set
            {
                _resizable = value;
                UpdateReizerStates(_canResizerDrag, _canResizerDrag, _isHandleVisible, _currentResizerIndex);
                UpdateResizer();
            }
        }

        /// <summary>
        /// Resizing is allowed only when both the caller and Resizable allow it. The values take
        /// effect at the next UpdateResizer or LayoutResizeView.
        /// </summary>
        public void UpdateReizerStates(bool canDrag, bool canResize, bool isVisible, int index)
        {
            _canResizerDrag = canDrag;
            _canResizerResize = canResize && _resizable;
            _isHandleVisible = isVisible;
            _currentResizerIndex = index;
        }

        /// <summary>
        /// Only a dimension that changed goes to the edit delegate, whose returned value is kept.
        /// If both final values equal the starting ones nothing happens. Otherwise the definition
        /// is recomputed and the handle shown again on the item, inside an animation block when
        /// asked.
        /// </summary>
        public void ResizeItem(int item, int fromWidth, int fromHeight, int toWidth, int toHeight, bool animate)
        {
            if (toWidth != fromWidth)
            {
                toWidth = _childrenPanel.EditDelegate.NewWidthForFlowLayoutItem(this, toWidth, item);
            }
            if (toHeight != fromHeight)
            {
                toHeight = _childrenPanel.EditDelegate.NewHeightForFlowLayoutItem(this, toHeight, item);
            }
            if (toWidth != fromWidth || toHeight != fromHeight)
            {
                _definition.Update(true);
                if (animate)
                {
                    _childrenPanel.Animate(CurrentTheme.AnimationDuration, delegate()
                    {
                        _childrenPanel.ShowResizeHandle(item);
                    }, delegate(bool val)
                    {
                    });
                }
                else
                {
                    _childrenPanel.ShowResizeHandle(item);
                }
            }
        }

        /// <summary>
        /// The edit delegate decides the final index. The item is removed first and then inserted,
        /// so toIndex refers to the list after removal. Example: moving index 1 to 3 in [A,B,C,D,E]
        /// gives [A,C,D,B,E]. The resizer then follows the item to its new index.
        /// </summary>
        public void MoveItem(int fromIndex, int toIndex, bool animate)
        {
            toIndex = _childrenPanel.EditDelegate.MoveFlowLayoutItemTo(this, fromIndex, toIndex);
            if (fromIndex != toIndex)
            {
                FlowlayoutItemInfo finfo = (FlowlayoutItemInfo)_definition.Items[fromIndex];
                _definition.Items.RemoveAt(fromIndex);
                _definition.Items.Insert(toIndex, finfo);
                _definition.Update(true);
                if(animate)
                {
                    int finalToIndex = toIndex;
                    _childrenPanel.Animate(CurrentTheme.AnimationDuration, delegate()
                    {
                        _childrenPanel.ShowResizeHandle(finalToIndex);
                    }, delegate(bool val)
                   {
                   });
                }
                else
                {
                    _childrenPanel.ShowResizeHandle(toIndex);
                }
            }
        }

        public bool CanResize()
        {
            return Resizable;
        }

        /// <summary>
        /// A location of None means the item is being moved rather than resized.
        /// </summary>
        public void StartEditingItem(int index, FlowLayoutResizeHandleLocation location)
        {
            _editingCell = index;
            _isResizing = location != FlowLayoutResizeHandleLocation.None;
            
            _activeResizeHandleLocation = location;
        }
        /// <summary>
        /// Item index the resizer outlines. Reset sets it to 0 and a finished drag sets it to the
        /// drag's end index.
        /// </summary>
        int _currentResizerIndex;
        /// <summary>
        /// Only records the handle under the pointer, so the next layout pass draws it enlarged.
        /// </summary>
        public void MouseEnterResizeHandle(int index, FlowLayoutResizeHandleLocation location)
        {
            _activeResizeHandleLocation = location;
        }

        public bool IsDraggingEditItem
        {
            get
            {
                return _isDraggingEditCell;
            }
        }

        public bool IsResizing
        {
            get
            {
                return _isResizing;
            }
        }

        public void StartDraggingFlowLayoutEditItem()
        {
            _isDraggingEditCell = true;
        }

        /// <summary>
        /// The resizer follows the item to its final index. The delegate hears about the move only
        /// when the index actually changed.
        /// </summary>
        public void EndDraggingFlowLayoutEditItem(int startIndex, int endIndex)
        {
            _currentResizerIndex = endIndex;
            _isDraggingEditCell = false;

            if (startIndex != endIndex)
            {
                _childrenPanel.EditDelegate.FinishedMovingItem(this, startIndex, endIndex);
            }
        }

        public void MouseLeaveResizeHandle()
        {
            _activeResizeHandleLocation = FlowLayoutResizeHandleLocation.None;
        }

        /// <summary>
        /// Compares the definition's current size for the item with its size at the start. The
        /// delegate is told only when either dimension differs.
        /// </summary>
        public void EndResizingFlowLayoutEditItem(int index, int startWidth, int startHeight)
        {
            FlowlayoutItemInfo finfo = (FlowlayoutItemInfo)_definition.Items[index];
            
            _isResizing = false;
            _activeResizeHandleLocation = FlowLayoutResizeHandleLocation.None;

            if (finfo.Width != startWidth || finfo.Height != startHeight)
            {
                _childrenPanel.EditDelegate.FinishedResizingItem(this, index, startWidth, startHeight, finfo.Width, finfo.Height);
            }
        }

        /////Keyboard Handling////////
        FlowLayoutItemView _currentFocusItem;
        /// <summary>
        /// Index of the focused item, or -1. ArrangeItems uses it to re-attach focus when a new
        /// cell is fetched for that index.
        /// </summary>
        int _currentFocusInfoIndex = -1;

        public FlowLayoutItemView GetCurrentFocusItem()
        {
            return _currentFocusItem;
        }

        /// <summary>
        /// Requires a non-null item with non-null Info, because the index is read from it straight
        /// away.
        /// </summary>
        private void SetCurrentFocusItem(FlowLayoutItemView item)
        {
            _currentFocusItem = item;
            _currentFocusInfoIndex = _currentFocusItem.Info.Index;
        }

        /// <summary>
        /// Not drawn while maximized. The first visible cell is the lowest-index item on screen,
        /// because ArrangeItems fills the list in item order.
        /// </summary>
        public void ContainerGotForwardFocus()
        {         
            if(!IsMaximized)
            { 
                if(_currentFocusItem != null)
                {
                    _currentFocusItem.ElementGotFocus();
                }
                else if (_visibleCells.Count > 0)
                {
                    SetCurrentFocusItem((FlowLayoutItemView)_visibleCells[0]);         
                    if(!IsMaximized)
                    {
                        _currentFocusItem.ElementGotFocus();
                    }
                }
            }
        }

        /// <summary>
        /// Same as forward focus, but entering from behind starts at the last, highest-index
        /// visible cell.
        /// </summary>
        public void ContainerGotBackwardFocus()
        {
            if (!IsMaximized)
            {
                if (_currentFocusItem != null)
                {
                    _currentFocusItem.ElementGotFocus();
                }
                else if (_visibleCells.Count > 0)
                {
                    SetCurrentFocusItem((FlowLayoutItemView)_visibleCells[_visibleCells.Count - 1]);
                    if (!IsMaximized)
                    {
                        _currentFocusItem.ElementGotFocus();
                    }
                }
            }
        }

        /// <summary>
        /// Focus can enter only while at least one cell is on screen.
        /// </summary>
        public bool ContainerHasFocusableElements()
        {
            return _visibleCells != null && _visibleCells.Count > 0;
        }

        /// <summary>
        /// Elements that are not item views are ignored. For an item, the old highlight is removed,
        /// the item becomes current, and this view is made the active element so key commands route
        /// here.
        /// </summary>
        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
            if( element is FlowLayoutItemView)
            {
                if(_currentFocusItem != null)
                {
                    _currentFocusItem.ElementLostFocus();
                }
                SetCurrentFocusItem((FlowLayoutItemView)element);
                if (!IsMaximized)
                {
                    _currentFocusItem.ElementGotFocus();
                }
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().SetCurrentActiveElement(this, true);
            }
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            if(_currentFocusItem != null)
            {
                _currentFocusItem.ElementLostFocus();
            }
        }

        /// <summary>
        /// Works out item edges truncated to whole pixels. On each axis the top or left edge wins
        /// over the bottom or right edge. A value of -1 means that axis stays put. Example:
        /// viewport y 0, height 500, and an item at y 400, height 200 give offsetY 100. When no
        /// scroll is needed, finished runs at once.
        /// </summary>
        public void ScrollItemIntoView(FlowlayoutItemInfo layoutInfo, ExecutionBlock finished)
        {
            double w = _definition.ResolveUISingleBlockWidth();
            double h = _definition.ResolveUISingleBlockHeight();

            double x = GetContentOffsetX();
            double y = GetContentOffsetY();
            double width = CurrentWidth;
            double height = CurrentHeight;
            double fcx1 = (int)(layoutInfo.Column * w);
            double fcy1 = (int)(layoutInfo.Row * h);
            double fcw = (int)(layoutInfo.Width * w);
            double fch = (int)(layoutInfo.Height * h);

            bool invalidRealign = fcy1 < y;
            bool invalidLeftAlign = fcx1 < x ;
            bool invalidBottomAlign = fcy1 + fch > y + height;
            bool invalidRightAlign = fcx1 + fcw > x + width;

            double offsetX = -1;
            double offsetY = -1;
            if (invalidRealign)
            {
                offsetY = fcy1;
            }
            else if (invalidBottomAlign)
            {
                offsetY = fcy1 + fch - height;
            }
            if (invalidLeftAlign)
            {
                offsetX = fcx1;
            }
            else if (invalidRightAlign)
            {
                offsetX = fcx1 + fcw - width;
            }
            if (offsetX != -1 || offsetY != -1)
            {
                ScrollTo(offsetX == -1 ? GetContentOffsetX() : offsetX, offsetY == -1 ? GetContentOffsetY() : offsetY, delegate()
                {
                    if(finished != null)
                    {
                        finished();
                    }
                });
            }
            else {
                finished();
            }
        }

        /// <summary>
        /// Animates from the current offset over the theme duration. A running scroll is stopped
        /// first, so a newer request replaces it. finishedBlock runs from the tick that reaches 100
        /// percent.
        /// </summary>
        private void ScrollTo(double x, double y, ExecutionBlock finishedBlock)
        {
            if (_scrollTimer == null)
            {
                _scrollTimer = new CPTimer(ContextId);
            }
            else
                _scrollTimer.Stop();
            double fx = GetContentOffsetX();
            double fy = GetContentOffsetY();
            _scrollTimer.StartAnimationTimer(CurrentTheme.AnimationDuration, delegate(double percent)
            {
                ScrollTick(fx, fy, x, y, percent, finishedBlock);
            }, delegate()
            {
                ScrollTimerCompleted();
            });
        }

        /// <summary>
        /// Drops the timer so the next animated scroll starts from a fresh one.
        /// </summary>
        private void ScrollTimerCompleted()
        {
            if (_scrollTimer != null)
            {
                _scrollTimer.Stop();
                _scrollTimer = null;
            }
        }

        /// <summary>
        /// Each tick interpolates between the start and target offsets and calls the two-argument
        /// ScrollTo directly. The finish block fires only when p is exactly 1.
        /// </summary>
        private void ScrollTick(double fx, double fy, double tx, double ty, double p, ExecutionBlock finishBlock)
        {
            ScrollTo(
                     CPMathUtility.TransitionDouble(fx, tx, p),
                     CPMathUtility.TransitionDouble(fy, ty, p)
                     );
            if (p == 1)
            {
                if (finishBlock != null)
                {
                    finishBlock();
                }
            }
        }

        /// <summary>
        /// Whether the last Refresh decided a vertical scrollbar was needed. While true the layout
        /// width is narrowed.
        /// </summary>
        bool _hasVertScroll;
        /// <summary>
        /// Returns false for index -1 or the item that already has focus, which lets the direction
        /// scans keep searching. Returns true as soon as scrolling starts. The focus switch itself
        /// runs in the scroll's finish block, where the cell is looked up by index, and while
        /// maximized it raises MaximizedIndexChanged instead of drawing focus. Requires a current
        /// focus item.
        /// </summary>
        private bool SetFocusItemByIndex(int index)
        {
            if(index > -1 && _currentFocusItem.Info.Index != index) 
            {
                ScrollItemIntoView((FlowlayoutItemInfo)_definition.Items[index], delegate()
                {
                    _currentFocusItem.ElementLostFocus();
                    SetCurrentFocusItem((FlowLayoutItemView)GetVisibleCell(index));                    
                    if(_isHandleVisible)
                    {
                        _currentResizerIndex = index;
                        UpdateResizer();
                    }
                    if(IsMaximized)
                    {
                        if(_visibleCells.Count > 0 && MaximizedIndexChanged != null)
                        {
                            MaximizedIndexChanged(index);
                        }
                    }
                    else
                    {
                        _currentFocusItem.ElementGotFocus();
                    }            
                });
                return true;
            }
            return false;
        }

        /// <summary>
        /// Maps a block coordinate to the index of the item covering it. The caller treats an index
        /// below 0 as empty.
        /// </summary>
        private bool SetFocusItemByColRow(int col, int row)
        {
            int index = _definition.ResolveItemAtBlock(col, row);
            return SetFocusItemByIndex(index);
        }

        /// <summary>
        /// Searches columns from just left of the item towards 0. Within each column it checks rows
        /// from the item's top row downward. Example: an item at column 3, row 2 tries (2,2), (2,3)
        /// and so on, then (1,2). The first different item wins. While maximized it just pages to
        /// the previous index.
        /// </summary>
        private void MoveFocusItemLeft()
        {
            if(_currentFocusItem != null)
            {
                if (!IsMaximized)
                {
                    for (int i = _currentFocusItem.Info.Column - 1; i >= 0; i--)
                    {
                        for (int j = _currentFocusItem.Info.Row; j < _definition.TotalPossibleHeight; j++)
                        {
                            if (SetFocusItemByColRow(i, j))
                            { return; }
                        }
                    }
                }
                else
                {
                    if(_currentFocusItem.Info.Index > 0)
                    {
                        SetFocusItemByIndex(_currentFocusItem.Info.Index - 1);
                    }
                }
            }
        }

        /// <summary>
        /// Starts at the first column past the item's right edge (Column + Width).
        /// NumberOfVerticalBlocks is used as the column bound. While maximized it pages to the next
        /// index, stopping at the last item.
        /// </summary>
        private void MoveFocusItemRight()
        {
            if (_currentFocusItem != null)
            {
                if (!IsMaximized)
                {
                    for (int i = _currentFocusItem.Info.Column + _currentFocusItem.Info.Width; i < _definition.NumberOfVerticalBlocks; i++)
                    {
                        for (int j = _currentFocusItem.Info.Row; j < _definition.TotalPossibleHeight; j++)
                        {
                            if (SetFocusItemByColRow(i, j))
                            { return; }
                        }
                    }
                }
                else
                {
                    if (_currentFocusItem.Info.Index < _definition.NumberOfItems - 1)
                    {
                        SetFocusItemByIndex(_currentFocusItem.Info.Index + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Searches rows above the item, nearest first. Within each row it checks columns from the
        /// item's left column rightward. The Up key is not registered while maximized.
        /// </summary>
        private void MoveFocusItemUp()
        {
            if (_currentFocusItem != null)
            {
                for (int i = _currentFocusItem.Info.Row - 1; i >= 0; i--)
                {
                    for (int j = _currentFocusItem.Info.Column; j < _definition.NumberOfVerticalBlocks; j++)
                    {
                        if (SetFocusItemByColRow(j, i))
                        { return; }
                    }
                }
            }
        }

        /// <summary>
        /// Searches rows below the item's bottom edge, nearest first. Each row is scanned right
        /// from the item's column, then left back to column 0. Example for column 2: 2, 3, 4 and so
        /// on, then 2, 1, 0.
        /// </summary>
        private void MoveFocusItemDown()
        {
            if (_currentFocusItem != null)
            {
                for (int i = _currentFocusItem.Info.Row + _currentFocusItem.Info.Height; i < _definition.TotalPossibleHeight; i++)
                {
                    for (int j = _currentFocusItem.Info.Column; j < _definition.NumberOfVerticalBlocks; j++)
                    {
                        if (SetFocusItemByColRow(j, i))
                        { return; }
                    }
   
                    for (int j = _currentFocusItem.Info.Column; j >= 0; j--)
                    {
                        if (SetFocusItemByColRow(j, i))
                        { return; }
                    }
                }
            }
        }

        /// <summary>
        /// The command set reflects state at the moment of the call. Up and Down are added only
        /// when not maximized. Return, overflow and close need a focused item, and close minimizes
        /// only when that item is maximized.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList commands = base.GetSupportedKeyCommands();
            commands.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Left), delegate(CPKeyCombo k)
            {
                MoveFocusItemLeft(); 
            }));
            commands.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Right), delegate(CPKeyCombo k)
            {
                MoveFocusItemRight(); 
            }));
            if (!IsMaximized)
            {
                commands.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Up), delegate(CPKeyCombo k)
                {
                    MoveFocusItemUp();
                }));
                commands.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Down), delegate(CPKeyCombo k)
                {
                    MoveFocusItemDown();
                }));
            }
            if(_currentFocusItem != null)
            { 
                // Return acts like a tap: the panel sends the click for the focused cell.
                commands.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Return), delegate(CPKeyCombo k)
                {
                    if(_currentFocusItem != null && _childrenPanel != null)
                    {
                        _childrenPanel.TriggerClick(_currentFocusItem);
                    }
                }));
                if (_currentFocusItem.SupportsOverflow())
                {
                    commands.Add(new CPKeyCommand(CPKeyCombo.Option, delegate(CPKeyCombo k)
                    { if(_currentFocusItem != null) {
                        _currentFocusItem.TriggerOverflow();
                    } }));
                }
                if (_currentFocusItem.IsMaximized)
                {
                    commands.Add(new CPKeyCommand(CPKeyCombo.Close, delegate(CPKeyCombo k)
                    { Minimize(true); }));
                }
            }
            return commands;
        }
    }
}
