/*
 * Lays out item views in rows of proportionally sized cells inside a scroll view. In edit mode it
 * lets the user resize rows and items by dragging separators, and move items by dragging them onto
 * drop targets. UpdateMap turns the row layout model into a map of pixel rectangles for rows,
 * separators and items. PerformLayout then walks the visible part of that map and places pooled
 * views on three stacked panels. During a drag, edits go to a clone of the model (CurrentLayout);
 * on release that clone's changes are pushed onto the undo manager as a string and merged into the
 * live model. Undo and redo rebuild the model by replaying stored changes onto the snapshot taken
 * in SetLayout, so SetLayout must run before any layout or editing.
 */
using System;
using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// Claims UI interaction for itself, and in edit mode intercepts presses, moves and releases
    /// before the base handling sees them.
    /// </summary>
    public class CPRowLayoutPanel : CPViewBase
    {
        /// <summary>
        /// The three callbacks come from the host. contentSizeBlock receives the mapped content
        /// size after each full layout pass. autoScrollBlock receives the pointer's y in
        /// scroll-view coordinates while an item drag is over no drop target. cancelAutoScrollBlock
        /// stops that scrolling.
        /// </summary>
        public CPRowLayoutPanel(string contextId, SizeChangeBlock contentSizeBlock, CancellableLayoutNumberBlock autoScrollBlock, ExecutionBlock cancelAutoScrollBlock)
            : base(contextId)
        {
            SetBackgroundColor(CPTheme.ClearColor().Native);
            _undoRedoManager = new CPUndoRedoManager();
            // Views are pooled by id: CreateNewItemView builds the separator and new-row views,
            // and UnhookItem detaches item views as they return to the pool.
            _recycleUtil = new CPRecycleViewUtility(ContextId, recyclingId => CreateNewItemView(recyclingId), UnhookItem);
            
            var theme = CurrentTheme;
            ExpandedItemOuterPadding = theme.Padding40;
            // Densify scales these design sizes for the device; MinItemWidth is the floor
            // UpdateMap gives every item before sharing out the remaining width.
            MinItemWidth = NativeUIUtility.Utility().Densify(225);
            MinItemHeight = NativeUIUtility.Utility().Densify(235);
            MaxLayoutWidth = NativeUIUtility.Utility().Densify(2000);
            RowSpacing = theme.Padding30;
            ItemSpacing = theme.Padding30;
            InternalRowSpacing = theme.Padding5;
            _contentSizeBlock = contentSizeBlock;
            _autoScrollBlock = autoScrollBlock;
            _stopAutoScrollBlock = cancelAutoScrollBlock;
            
            // The order of the three AddSubview calls sets the stacking: item views at the bottom,
            // the floating drag view above them, and drop-target adorners on top.
            _childItemPanel = new CPPassThroughPanel(ContextId);
            _childItemPanel.ChangeAnimationType(AnimationType.Visualize);
            AddSubview(_childItemPanel);
            
            _draggingPanel = new CPPassThroughPanel(ContextId);
            _draggingPanel.ChangeAnimationType(AnimationType.Visualize);
            AddSubview(_draggingPanel);
            
            _adornerPanel = new CPPassThroughPanel(ContextId);
            _adornerPanel.ChangeAnimationType(AnimationType.Visualize);
            AddSubview(_adornerPanel);
        }
        private CPPassThroughPanel _childItemPanel;
        private CPPassThroughPanel _draggingPanel;
        private CPPassThroughPanel _adornerPanel;
        /// <summary>
        /// The four drop-target adorners are created together by EnsureAdorments, so a null
        /// _leftAdornment means none of them exist yet.
        /// </summary>
        private CPRowLayoutItemAdornerView _leftAdornment;
        private CPRowLayoutItemAdornerView _rightAdorment;
        private CPRowLayoutItemAdornerView _topAdorment;
        private CPRowLayoutItemAdornerView _bottomAdorment;
        private CPInteractionView _captureClickPanel;
        /// <summary>
        /// _layout is the committed model; while a drag is active, edits go to _draggingItemLayout
        /// instead (see CurrentLayout).
        /// </summary>
        private CPRowLayoutInfo _layout;
        private CancellableLayoutNumberBlock _autoScrollBlock;
        private ExecutionBlock _stopAutoScrollBlock;
        private CPRowLayoutViewItemSet _itemSetBlock;
        /// <summary>
        /// Last viewport size and scroll offset passed to LayoutItems. TriggerLayout and UpdateMap
        /// reuse them, and a zero width or height means no layout has run yet.
        /// </summary>
        private double _prevDisplayPortWidth;
        private double _prevDisplayPortHeight;
        private double _prevScrollTop;
        private SizeChangeBlock _contentSizeBlock;
        private CPRecycleViewUtility _recycleUtil;
        
        /// <summary>
        /// Recycling ids for the internal views that CreateNewItemView can build; item views use
        /// their own RecyclingIdentifier.
        /// </summary>
        private static string ItemSepRecyclingId = "itemSep";
        private static string RowSepRecyclingId = "rowSep";
        private static string AddRowAdornerRecyclingId = "addRow";
        /// <summary>
        /// Appended to row and item ids to key separator and new-row adorner views, which keeps
        /// them apart from item views in the same recycle pool.
        /// </summary>
        private static string SepSuffix = "_sep";
        private static string AdornderSuffix = "_adorner";
        private bool _editMode;
        
        /// <summary>
        /// Changing the mode recycles every pooled view, so separators appear or vanish on the next
        /// pass. It then lays out again and pushes the new mode to the item views placed by the
        /// last pass. Setting the current value does nothing.
        /// </summary>
        public bool EditMode
        {
            get
            {
                return _editMode;
            }
            set
            {
                if (_editMode != value)
                {
                    _editMode = value;
                    _recycleUtil.RecycleAll();
                    TriggerLayout(null);
                    
                    // Holds the ids placed by the most recent layout pass, and is null before the
                    // first pass.
                    if (_currentlyVisibleItemIds != null)
                    {
                        for (var i = 0; i < _currentlyVisibleItemIds.Count; i++)
                        {
                            var itemId = _currentlyVisibleItemIds[i] as string;
                            
                            var itemView = _recycleUtil.ResolveViewById(itemId) as CPRowLayoutItemView;
                            
                            if (itemView != null)
                            {
                                itemView.EditMode = value;
                            }
                        }
                    }
                }
            }
        }

        public double MinItemWidth { get; set; }
        public double MinItemHeight { get; set; }
        public double ItemSpacing { get; set; }
        public double RowSpacing { get; set; }
        public double InternalRowSpacing { get; set; }
        public double ExpandedItemOuterPadding { get; set; }
        public double MaxLayoutWidth { get; set; }
        
        /// <summary>
        /// Side length of each square drop-target adorner and of the new-row adorners.
        /// </summary>
        protected double AdornmentSize => CurrentTheme.VerySmallHitSize;

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        /// <summary>
        /// For separator drags this holds the pointer position where the drag began. For item drags
        /// it is the grab point inside the floating view, so subtracting it from the pointer gives
        /// the view's origin.
        /// </summary>
        private System.Windows.Point _draggingOffsetPoint;
        private double _draggingWidth;
        private double _draggingHeight;
        private CPRowLayoutDraggingView _draggingView;
        private CPRowLayoutMappedRow _draggingRow;
        private CPRowLayoutMap _draggingMap;
        private string _draggingItemId;
        /// <summary>
        /// The adorner the pointer was over on the previous drag move. A layout move is applied
        /// only when this changes, so hovering on one target does not repeat the move.
        /// </summary>
        private CPRowLayoutAdornerLocation _dragCurrentlyOverAdorner;
        private bool _isDraggingItemASep;
        /// <summary>
        /// Set when a tentative move left the drag copy needing a remap; cleared when the pointer
        /// leaves all targets and the copy is reset.
        /// </summary>
        private bool _lastMoveItemOperationWasDirty;
        /// <summary>
        /// Where the mouse went down in edit mode; HandleMouseMove starts the drag from this point
        /// rather than from the moved position.
        /// </summary>
        private double _startDragX;
        private double _startDragY;
        /// <summary>
        /// Star widths of the separator's left item and of the following item, plus the row's
        /// height percent, all captured at drag start. Each drag move recomputes from these instead
        /// of accumulating changes.
        /// </summary>
        private double _preDraggingWidth;
        private double _nextItemPreDraggingWidth;
        private double _preDraggingHeight;
        /// <summary>
        /// Clone of _layout that drag moves edit; null when no drag is active.
        /// </summary>
        private CPRowLayoutInfo _draggingItemLayout;
        private CPList _adorners;
        private CPUndoRedoManager _undoRedoManager;
        
        protected override bool UsesMouseDownDelayed
        {
            get
            {
                return true;
            }
        }
        
        /// <summary>
        /// In edit mode a delayed touch-down can start any drag, including moving an item. The base
        /// result is returned if nothing draggable is hit.
        /// </summary>
        protected override bool HandleTouchDownDelayed(double x, double y)
        {            
            if (_editMode)
            {
                var result = base.HandleTouchDownDelayed(x, y);
                
                if (StartDragging(x, y, true))
                {
                    return true;
                }
                return result;
            }
            
            return base.HandleTouchDownDelayed(x, y);
        }
                
        /// <summary>
        /// Returning false leaves delayed mouse presses unhandled; mouse drags start from
        /// HandleMouseMove instead.
        /// </summary>
        protected override bool HandleMouseDownDelayed(double x, double y)
        {
            return false;
        }

        /// <summary>
        /// In edit mode the press is consumed and its point is recorded for HandleMouseMove.
        /// </summary>
        protected override bool HandleMouseDown(double x, double y, bool quietly)
        {            
            if (_editMode)
            {
                _startDragX = x;
                _startDragY = y;
                return true;
            }
            
            return base.HandleMouseDown(x, y, quietly);
        }

        /// <summary>
        /// While a drag is active this returns the scratch copy, so mapping and layout show the
        /// drag's effect before it is committed.
        /// </summary>
        public CPRowLayoutInfo CurrentLayout
        {
            get
            {
                if (_draggingItemLayout != null)
                {
                    return _draggingItemLayout;
                }
                return _layout;
            }
        }
        
        /// <summary>
        /// In edit mode, taps on row or item separators are swallowed so they never reach the base
        /// handling; any other hit, or a miss, falls through.
        /// </summary>
        protected override bool HandleTouchDown(double x, double y, bool quietly)
        {            
            if (_editMode)
            {
                var rowHit = _currentMap.ResolveRowForPoint(x, y);
                
                if (rowHit != null)
                {
                    if (rowHit.IsRowSep)
                    {
                        // ignore the click on the row seps
                        return true;
                    }
                    else
                    {
                        var itemHit = rowHit.ResolveItemForPoint(x, y);
                        
                        if (itemHit != null)
                        {
                            if (itemHit.IsItemSep)
                            {
                                // ignore the seps
                                return true;
                            }
                        }
                    }
                }
            }
            
            return base.HandleTouchDown(x, y, quietly);
        }

        /// <summary>
        /// A touch move can only start separator drags, because item dragging is passed as false.
        /// Once any drag is active, further moves are consumed and HandlePointerMove does the work.
        /// </summary>
        protected override bool HandleTouchMove(double x, double y)
        {            
            if (_editMode)
            {
                if (_draggingRow != null)
                {
                    return true;
                }
                
                if (IsMouseDown())
                {
                    if (StartDragging(x, y, false))
                    {
                        return true;
                    }
                }
            }
            
            return base.HandleTouchMove(x, y);
        }
        
        /// <summary>
        /// Uses the recorded press point, so the drag picks the separator or item under the
        /// original press even if the mouse has already moved off it.
        /// </summary>
        protected override bool HandleMouseMove(double x, double y)
        {            
            if (_editMode)
            {
                if (_draggingRow != null)
                {
                    return true;
                }
                
                if (IsMouseDown())
                {
                    if (StartDragging(_startDragX, _startDragY, true))
                    {
                        return true;
                    }
                }
            }
            
            return base.HandleMouseMove(x, y);
        }
        
        /// <summary>
        /// Drives the active drag of every kind; outside edit mode, or with no active drag, it
        /// defers to the base.
        /// </summary>
        protected override bool HandlePointerMove(double x, double y)
        {            
            if (_editMode)
            {
                if (_draggingRow != null)
                {
                    HandleDrag(x, y);
                    return true;
                }
            }
            
            return base.HandlePointerMove(x, y);
        }

        /// <summary>
        /// EndDrag runs on every pointer release in edit mode. With no drag active it only hides
        /// the adorners and stops auto-scroll.
        /// </summary>
        protected override bool HandlePointerUp(double x, double y)
        {            
            if (_editMode)
            {
                EndDrag();
            }
            
            return base.HandlePointerUp(x, y);
        }

        /// <summary>
        /// Returns true when a drag began. A row separator under (x, y) starts a height drag, and
        /// an item separator starts a width drag between that item and the next. An item starts a
        /// move drag only when canHandleItemDragging is set. Nothing starts while an item is
        /// expanded or when the point misses every mapped row.
        /// </summary>
        protected bool StartDragging(double x, double y, bool canHandleItemDragging)
        {
            var rowHit = _currentMap.ResolveRowForPoint(x, y);
            if (rowHit == null || _expandedItemId != null)
            {
                return false;
            }
            
            if (rowHit.IsRowSep)
            {
                // A row separator drag records the row's height percent at the start; HandleDrag
                // converts vertical distance into a new percent relative to it.
                _draggingItemLayout = _layout.Clone();
                _draggingRow = rowHit.Clone();
                _preDraggingHeight = _layout.ResolveRow(rowHit.RowId).HeightPercent;
                _draggingOffsetPoint = new Point(x, y);
                UpdateMap();
                return true;
            }
            
            var itemHit = rowHit.ResolveItemForPoint(x, y);
            if (itemHit == null)
            {
                return false;
            }
            
            if (itemHit.IsItemSep)
            {
                _draggingItemLayout = _layout.Clone();
                var itemInfo = _layout.ResolveItem(itemHit.ItemId);
                _preDraggingWidth = itemInfo.WidthValue;
                // Both widths are kept so HandleDrag can shift star width from one item to the
                // other while keeping their sum.
                _nextItemPreDraggingWidth = _layout.ResolveItem(itemInfo.NextItemIdentifier).WidthValue;
                
                CPRowLayoutItemView view;
                // For a grouped cell, the first child's view supplies the width, since
                // PerformLayout places views only for the children.
                if (itemInfo.HasChildren)
                {
                    view = _recycleUtil.ResolveViewById(itemInfo.Child1Identifier) as CPRowLayoutItemView;
                }
                else
                {
                    view = _recycleUtil.ResolveViewById(itemHit.ItemId) as CPRowLayoutItemView;
                }
                _draggingWidth = view.CurrentWidth;
                _draggingOffsetPoint = new Point(x, y);
                _draggingRow = rowHit.Clone();
                _draggingItemId = itemHit.ItemId;
                _isDraggingItemASep = true;
                UpdateMap();
                return true;
            }
            
            if (!canHandleItemDragging)
            {
                return false;
            }
 
            _dragCurrentlyOverAdorner = CPRowLayoutAdornerLocation.None;
            _draggingItemLayout = _layout.Clone();
            // The map is cloned at drag start, so hit-testing during the drag uses the positions
            // shown at the press while the live map changes with each tentative move.
            _draggingMap = _currentMap.Clone();
            var info = _layout.ResolveItem(itemHit.ItemId);
            
            CPRowLayoutItemView sourceView;
            
            // In a grouped cell the top half picks the first child and the bottom half the second.
            // For example, with Y 100 and H 400, a press at y 250 is below 300 and picks the first
            // child.
            if (info.HasChildren)
            {
                var halfY = itemHit.H / 2;
                
                if (y < itemHit.Y + halfY)
                {
                    info = _layout.ResolveItem(info.Child1Identifier);
                }
                else
                {
                    info = _layout.ResolveItem(info.Child2Identifier);
                }
            }
            
            sourceView = _recycleUtil.ResolveViewById(info.Identifier) as CPRowLayoutItemView;
            
            // Converting to the source view's coordinates gives the grab point within the item, so
            // the floating view keeps that point under the pointer.
            _draggingOffsetPoint = this.TranslatePoint(new Point(x, y), sourceView);
            
            // keep the offset point inside the dragging item bounds
            _draggingWidth = NativeUIUtility.Utility().Densify(250);
            _draggingHeight = CurrentTheme.MediumHitSize;
            
            // A grab point beyond the smaller floating view is reset to the centre on that axis.
            // For example, grabbing 400 px into a wide item with a 250 px floating width gives an
            // x offset of 125.
            if (_draggingOffsetPoint.X > _draggingWidth)
            {
                _draggingOffsetPoint.X = (float)(_draggingWidth / 2);
            }
            
            if (_draggingOffsetPoint.Y > _draggingHeight)
            {
                _draggingOffsetPoint.Y = (float)(_draggingHeight / 2);
            }
            
            // The floating view shows the item's name and is unloaded and removed in EndDrag.
            _draggingView = new CPRowLayoutDraggingView(ContextId, info.Name);
            _draggingPanel.AddSubview(_draggingView);
            _draggingRow = rowHit.Clone();
            
            _draggingItemId = info.Identifier;
            _isDraggingItemASep = false;
            
            // The relayout shows the dragged item's own view in its drag state (see LayoutItem)
            // and lays out the new-row adorners.
            TriggerLayout(null);
            return true;
        }
        
        /// <summary>
        /// Handles one pointer move for the active drag. A row separator drag rescales that row's
        /// height, and an item separator drag shifts width between two neighbours. An item drag
        /// moves the floating view, shows drop targets, applies a tentative move on entering one
        /// and controls auto-scroll.
        /// </summary>
        protected void HandleDrag(double x, double y)
        {
            if (_draggingRow.IsRowSep)
            {
                HideAdornmentElements();
                
                var rowInfo = CurrentLayout.ResolveRow(_draggingRow.RowId);
                
                var oldHeight = rowInfo.HeightPercent;
                // Heights are stored as a fraction of the scroll view's height. For example, with
                // a 1000 px viewport, a start of 0.3 and a 235 px minimum, the start stays 300 px
                // or 0.3; dragging 60 px on a row of two internal rows adds 60 / 2 / 1000 = 0.03,
                // giving 0.33.
                var totalHeight = ((CPScrollView)GetParent()).CurrentHeight;
                var minRowHeight = MinItemHeight;
                if (rowInfo.HasGroupedItems)
                {
                    // A row holding grouped cells stacks two children per cell, so its floor is
                    // twice the item minimum.
                    minRowHeight *= 2;
                }
                
                var prevHeightPixels = Math.Max(totalHeight * _preDraggingHeight, minRowHeight);
                var prevHeightPercent = prevHeightPixels / totalHeight;
                
                var dragPercent = ((y - (double)_draggingOffsetPoint.Y) / rowInfo.NumberOfInternalRows / totalHeight);
                rowInfo.HeightPercent = prevHeightPercent + dragPercent;
                
                // The map and views are refreshed only when the percent actually changed.
                if (oldHeight != rowInfo.HeightPercent)
                {
                    UpdateMap();
                    TriggerLayout(null);
                }
                
                return;
            }
            else if (_isDraggingItemASep)
            {
                HideAdornmentElements();
                
                var lastLayout = CurrentLayout;
                var dragDistance = x - (double)_draggingOffsetPoint.X;
                
                var item1 = lastLayout.ResolveItem(_draggingItemId);
                var item2 = lastLayout.ResolveItem(item1.NextItemIdentifier);
                
                var oldWidth1 = item1.WidthValue;
                var oldWidth2 = item2.WidthValue;
                
                double totalStartingWidth;
                CPRowLayoutItemInfo item1ToChange;
                CPRowLayoutItemInfo item2ToChange;
                double remainderWidth;
                
                // The item the pointer moves towards loses width. Dragging left shrinks this item
                // and grows the next; dragging right does the opposite. The pair's total stays at
                // the sum captured at drag start.
                if (dragDistance < 0)
                {
                    totalStartingWidth = this._preDraggingWidth;
                    
                    item1ToChange = item2;
                    item2ToChange = item1;
                    remainderWidth = this._nextItemPreDraggingWidth;
                }
                else
                {
                    totalStartingWidth = this._nextItemPreDraggingWidth;
                    
                    item1ToChange = item1;
                    item2ToChange = item2;
                    remainderWidth = this._preDraggingWidth;
                }
                
                // ItemWidthPartValue is the row's pixels per star unit, so this is the shrinking
                // item's star share in pixels. For example, at 2 px per unit and a start width of
                // 50 that is 100 px. A 30 px drag right gives 30 / 100 * 50 = 15 units, so this
                // item becomes its start width plus 15 and the next item becomes 35.
                var widthInPixelsPerUnit = totalStartingWidth * _draggingRow.ItemWidthPartValue;
                
                // A zero product, from no star width on the shrinking side or no spare pixels in
                // the row, leaves the widths unchanged.
                if (widthInPixelsPerUnit != 0)
                {
                    var draggedDistance = Math.Abs(dragDistance);
                    var percentDragged = draggedDistance / widthInPixelsPerUnit * totalStartingWidth;
                    
                    // An overshoot is capped so the shrinking item keeps 1 / ItemWidthPartValue
                    // units, which is one pixel of star width; at 2 px per unit it keeps 0.5.
                    if (percentDragged > totalStartingWidth)
                    {
                        percentDragged = totalStartingWidth - 1 / this._draggingRow.ItemWidthPartValue;
                    }
                    
                    item1ToChange.WidthValue = remainderWidth + percentDragged;
                    item2ToChange.WidthValue = totalStartingWidth - percentDragged;
                }
                
                if (oldWidth1 != item1.WidthValue || oldWidth2 != item2.WidthValue)
                {
                    UpdateMap();
                    TriggerLayout(null);
                }
                
                return;
            }
            
            // The floating view's origin is the pointer minus the grab offset, drawn at the fixed
            // drag size with 0.8 as the final MeasureView argument.
            _draggingPanel.MeasureView(_draggingView, x - (double)_draggingOffsetPoint.X, y - (double)_draggingOffsetPoint.Y, _draggingWidth, _draggingHeight, 0.8);
            
            var adorningLocation = CPRowLayoutAdornerLocation.None;
            
            // Hit-testing uses the map cloned at drag start, so drop targets stay where they were
            // shown while the drag copy is rearranged.
            var currentRowHit = _draggingMap.ResolveRowForPoint(x, y);
            
            var currentLayout = CurrentLayout;
            
            if (currentRowHit != null)
            {
                // Over a row separator or the band above the first row, the only target is that
                // row's new-row adorner, laid out by LayoutNewRowAdorner. The move into a new row
                // is applied once on entering it, and only if the adorner is shown and the pointer
                // is within its horizontal span.
                if (currentRowHit.IsRowSep || currentRowHit.IsZeroBasedRowSpacing)
                {
                    HideAdornmentElements();
                    
                    var adornerView = ResolveViewForAddRowAdorner(currentRowHit.RowId + AdornderSuffix);
                    
                    if (!adornerView.IsHidden)
                    {
                        var adornerX = adornerView.CurrentX;
                        var adorenerWidth = adornerView.CurrentWidth;
                        var adorenerMaxX = adornerX + adorenerWidth;
                        
                        if (x >= adornerX && x <= adorenerMaxX)
                        {
                            adorningLocation = CPRowLayoutAdornerLocation.NewRow;
                            if (_dragCurrentlyOverAdorner != adorningLocation)
                            {
                                // The item moves into the row returned by GetNextEmptyRowId,
                                // unless it already sits in that row.
                                var newPrevRowId = currentLayout.GetNextEmptyRowId(currentRowHit.RowId, _draggingItemId);
                                var draggingItem = currentLayout.ResolveItem(_draggingItemId);
                                if (draggingItem.RowIdentifier != newPrevRowId)
                                {
                                    currentLayout.MoveItemBefore(draggingItem.Identifier, newPrevRowId, null);
                                }
                            }
                        }
                    }
                }
                else
                {
                    // Over an item other than the dragged one, up to four adorners surround its
                    // centre. Left and right move the dragged item before or after it in the row.
                    // Top and bottom call MoveAboveItem or MoveBelowItem, or swap the children of
                    // a group that already holds the dragged item.
                    var itemHit = currentRowHit.ResolveItemForPoint(x, y);
                    
                    if (itemHit != null)
                    {
                        if (!itemHit.IsItemSep)
                        {
                            if (!CPStringUtility.AreStringsEqual(itemHit.ItemId, _draggingItemId))
                            {
                                EnsureAdorments();
                                
                                var adornerDim = AdornmentSize;
                                
                                var padding = CurrentTheme.Padding10;
                                
                                // Each adorner is a square of AdornmentSize. It is centred on the
                                // hovered cell and offset by one size plus Padding10 to the left,
                                // right, top or bottom. For example, a cell at X 100 and W 300,
                                // with size 40 and padding 10, centres at 230, so left sits at 180
                                // and right at 280.
                                var adornmentY = itemHit.Y + itemHit.H / 2 - adornerDim / 2;
                                var adornmentX = itemHit.X + itemHit.W / 2 - adornerDim / 2;
                                
                                // The row id is looked up in the committed layout by the mapped
                                // row index, matching the drag-start map used for hit-testing.
                                var currentRowId = _layout.RowIds[currentRowHit.Index] as string;
                                
                                // The left target is skipped when the hovered item is already the
                                // dragged item's next item. The right target is skipped when the
                                // hovered item already points to the dragged item. Either drop
                                // would leave the order unchanged. These checks read the committed
                                // _layout, not the drag copy.
                                if (!CPStringUtility.AreStringsEqual(_layout.ResolveItem(_draggingItemId).NextItemIdentifier, itemHit.ItemId))
                                {
                                    if (LayoutAndCheckIsOverAdornment(itemHit.ItemId, _leftAdornment, x, y, adornmentX - (padding + adornerDim), adornmentY, adornerDim, adornerDim))
                                    {
                                        adorningLocation = CPRowLayoutAdornerLocation.Left;
                                        if (_dragCurrentlyOverAdorner != adorningLocation)
                                        {
                                            currentLayout.MoveItemBefore(_draggingItemId, currentRowId, itemHit.ItemId);
                                        }
                                    }
                                }
                                else
                                {
                                    _leftAdornment.IsHidden = true;
                                }
                                
                                if (!CPStringUtility.AreStringsEqual(_layout.GetItemPointingToItemWithId(_draggingItemId), itemHit.ItemId))
                                {
                                    if (LayoutAndCheckIsOverAdornment(itemHit.ItemId, _rightAdorment, x, y, adornmentX + padding + adornerDim, adornmentY, adornerDim, adornerDim))
                                    {
                                        adorningLocation = CPRowLayoutAdornerLocation.Right;
                                        if (_dragCurrentlyOverAdorner != adorningLocation)
                                        {
                                            currentLayout.MoveItemAfter(_draggingItemId, currentRowId, itemHit.ItemId);
                                        }
                                    }
                                }
                                else
                                {
                                    _rightAdorment.IsHidden = true;
                                }
                                
                                var hoveredItemData = _layout.ResolveItem(itemHit.ItemId);
                                
                                if (hoveredItemData != null)
                                {
                                    if (hoveredItemData.HasChildren)
                                    {
                                        // When the dragged item is already a child of the hovered
                                        // group, only the target on the other side is offered, and
                                        // choosing it swaps the two children.
                                        if (CPStringUtility.AreStringsEqual(hoveredItemData.Child1Identifier, _draggingItemId))
                                        {
                                            _topAdorment.IsHidden = true;
                                            if (LayoutAndCheckIsOverAdornment(itemHit.ItemId, _bottomAdorment, x, y, adornmentX, adornmentY + adornerDim + padding, adornerDim, adornerDim))
                                            {
                                                adorningLocation = CPRowLayoutAdornerLocation.Bottom;
                                                if (_dragCurrentlyOverAdorner != adorningLocation)
                                                {
                                                    currentLayout.SwapChildren(hoveredItemData.Identifier);
                                                }
                                            }
                                        }
                                        else if (CPStringUtility.AreStringsEqual(hoveredItemData.Child2Identifier, _draggingItemId))
                                        {
                                            _bottomAdorment.IsHidden = true;
                                            if (LayoutAndCheckIsOverAdornment(itemHit.ItemId, _topAdorment, x, y, adornmentX, adornmentY - (adornerDim + padding), adornerDim, adornerDim))
                                            {
                                                adorningLocation = CPRowLayoutAdornerLocation.Top;
                                                if (_dragCurrentlyOverAdorner != adorningLocation)
                                                {
                                                    currentLayout.SwapChildren(hoveredItemData.Identifier);
                                                }
                                            }
                                        }
                                        else
                                        {
                                            _topAdorment.IsHidden = true;
                                            _bottomAdorment.IsHidden = true;
                                        }
                                    }
                                    else
                                    {
                                        // A plain cell offers both vertical targets, each moving
                                        // the dragged item into a vertical pairing with the
                                        // hovered one.
                                        if (LayoutAndCheckIsOverAdornment(itemHit.ItemId, _topAdorment, x, y, adornmentX, adornmentY - (adornerDim + padding), adornerDim, adornerDim))
                                        {
                                            adorningLocation = CPRowLayoutAdornerLocation.Top;
                                            if (_dragCurrentlyOverAdorner != adorningLocation)
                                            {
                                                currentLayout.MoveAboveItem(_draggingItemId, itemHit.ItemId);
                                            }
                                        }
                                        
                                        if (LayoutAndCheckIsOverAdornment(itemHit.ItemId, _bottomAdorment, x, y, adornmentX, adornmentY + adornerDim + padding, adornerDim, adornerDim))
                                        {
                                            adorningLocation = CPRowLayoutAdornerLocation.Bottom;
                                            if (_dragCurrentlyOverAdorner != adorningLocation)
                                            {
                                                currentLayout.MoveBelowItem(_draggingItemId, itemHit.ItemId);
                                            }
                                        }
                                    }
                                }
                                else
                                {
                                    _topAdorment.IsHidden = true;
                                    _bottomAdorment.IsHidden = true;
                                }
                                
                                // Adorners that just appeared or moved to another item start small
                                // and centred, then grow to their frame in one animation. Any
                                // adorner animation still running is stopped first, since this
                                // move supplies new frames.
                                var animatedGoingIn = false;
                                
                                for (var i = 0; i < _adorners.Count; i++)
                                {
                                    var adorner = _adorners[i] as CPRowLayoutItemAdornerView;
                                    if (!adorner.IsHidden)
                                    {
                                        if (adorner.ShouldAnimate)
                                        {
                                            animatedGoingIn = true;
                                            
                                            // stop the animation because new frames are coming
                                            _adornerPanel.StopAnimation(true);
                                            break;
                                        }
                                    }
                                }
                                
                                for (var i = 0; i < _adorners.Count; i++)
                                {
                                    var adorner = _adorners[i] as CPRowLayoutItemAdornerView;
                                    if (!adorner.IsHidden)
                                    {
                                        if (!adorner.ShouldAnimate)
                                        {
                                            _adornerPanel.MeasureView(adorner, adorner.FrameX, adorner.FrameY, adorner.FrameW, adorner.FrameH, 1);
                                        }
                                        else
                                        {
                                            _adornerPanel.MeasureView(adorner, adorner.FrameX + adorner.FrameW / 2, adorner.FrameY + adorner.FrameH / 2, adorner.FrameW / 2, adorner.FrameH / 2, 0);
                                        }
                                    }
                                }
                                
                                if (animatedGoingIn)
                                {
                                    _adornerPanel.Animate(CurrentTheme.VisualizeAnimationDuration,
                                                          () => {
                                                              for (var i = 0; i < _adorners.Count; i++)
                                                              {
                                                                  var adorner = _adorners[i] as CPRowLayoutItemAdornerView;
                                                                  if (!adorner.IsHidden)
                                                                  {
                                                                      if (adorner.ShouldAnimate)
                                                                      {
                                                                          adorner.ShouldAnimate = false;
                                                                          
                                                                          _adornerPanel.MeasureView(adorner, adorner.FrameX, adorner.FrameY, adorner.FrameW, adorner.FrameH, 1);
                                                                      }
                                                                  }
                                                              }
                                                          },
                                                          null);
                                }
                            }
                            else
                            {
                                HideAdornmentElements();
                            }
                        }
                        else
                        {
                            HideAdornmentElements();
                        }
                    }
                    else
                    {
                        HideAdornmentElements();
                    }
                }
            }
            else
            {
                HideAdornmentElements();
            }
            
            _dragCurrentlyOverAdorner = adorningLocation;
            // Only the adorner under the pointer stays visible. With none under it, the shown
            // targets stay as they are (and the adorners may not exist yet).
            if (_dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.Left)
            {
                _topAdorment.IsHidden = true;
                _rightAdorment.IsHidden = true;
                _bottomAdorment.IsHidden = true;
            }
            else if (_dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.Right)
            {
                _topAdorment.IsHidden = true;
                _leftAdornment.IsHidden = true;
                _bottomAdorment.IsHidden = true;
            }
            else if (_dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.Top)
            {
                _leftAdornment.IsHidden = true;
                _rightAdorment.IsHidden = true;
                _bottomAdorment.IsHidden = true;
            }
            else if (_dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.Bottom)
            {
                _topAdorment.IsHidden = true;
                _rightAdorment.IsHidden = true;
                _leftAdornment.IsHidden = true;
            }
            // A tentative move leaves the drag copy needing a remap. The relayout shows the
            // preview, and the flag records that it must be undone if the pointer leaves the
            // target.
            if (currentLayout.NeedsMapping)
            {
                _lastMoveItemOperationWasDirty = true;
                TriggerLayout(null);
            }
            else if (_lastMoveItemOperationWasDirty)
            {
                // Leaving every target after a tentative move discards it by recloning the
                // committed layout. A drop now applies nothing, because EndDrag commits item drags
                // only while an adorner is current.
                if (_dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.None)
                {
                    _lastMoveItemOperationWasDirty = false;
                    if (_draggingItemLayout != null)
                    {
                        _draggingItemLayout = _layout.Clone();
                        _draggingItemLayout.MarkDirty(false);
                    }
                    
                    TriggerLayout(null);
                }
            }
            
            // Auto-scroll is stopped while the pointer is over a drop target. Elsewhere the host
            // receives the pointer's y in the scroll view's coordinates.
            if (_dragCurrentlyOverAdorner != CPRowLayoutAdornerLocation.None)
            {
                if (_stopAutoScrollBlock != null)
                {
                    _stopAutoScrollBlock();
                }
            }
            else
            {
                if (_autoScrollBlock != null)
                {
                    var pointInScroll = this.TranslatePoint(new Point(x, y), GetParent() as CPScrollView);
                    var yInScrollable = (double)pointInScroll.Y;
                    _autoScrollBlock(yInScrollable);
                }
            }
        }
        
        /// <summary>
        /// Creates all four adorners and their list together on first use; later calls do nothing.
        /// </summary>
        private void EnsureAdorments()
        {
            if (_leftAdornment == null)
            {
                _adorners = new CPList();
                
                _leftAdornment = CreateAdorner(CPRowLayoutItemAdornerView.DockTypeLeft);
                _rightAdorment = CreateAdorner(CPRowLayoutItemAdornerView.DockTypeRight);
                _topAdorment = CreateAdorner(CPRowLayoutItemAdornerView.DockTypeAbove);
                _bottomAdorment = CreateAdorner(CPRowLayoutItemAdornerView.DockTypeBelow);
            }
        }
        
        /// <summary>
        /// Each adorner goes onto the top panel and into _adorners, which HandleDrag walks to place
        /// and animate them.
        /// </summary>
        private CPRowLayoutItemAdornerView CreateAdorner(string dockType)
        {
            var adorner = new CPRowLayoutItemAdornerView(dockType, ContextId);
            _adornerPanel.AddSubview(adorner);
            _adorners.Add(adorner);
            return adorner;
        }
        
        /// <summary>
        /// Shows the adorner at the given frame and returns whether the pointer lies inside it,
        /// edges included; for example, a frame at x 180 with width 40 hits for x from 180 to 220.
        /// ShouldAnimate is set when the adorner was hidden or was last shown for another item, so
        /// only fresh appearances grow in.
        /// </summary>
        private bool LayoutAndCheckIsOverAdornment(string itemId, CPRowLayoutItemAdornerView adorner, double mouseX, double mouseY, double x, double y, double w, double h)
        {
            var wasHidden = adorner.IsHidden;
            adorner.IsHidden = false;
            adorner.FrameX = x;
            adorner.FrameY = y;
            adorner.FrameW = w;
            adorner.FrameH = h;
            adorner.ShouldAnimate = !CPStringUtility.AreStringsEqual(adorner.DisplayingForItem, itemId) || wasHidden;
            adorner.DisplayingForItem = itemId;
            return mouseX >= x && mouseX <= x + w && mouseY >= y && mouseY <= y + h;
        }
        
        /// <summary>
        /// Checking only the left adorner covers all four, since EnsureAdorments creates them
        /// together.
        /// </summary>
        private void HideAdornmentElements()
        {
            if (_leftAdornment != null)
            {
                _leftAdornment.RemoveAdorner();
                _rightAdorment.RemoveAdorner();
                _topAdorment.RemoveAdorner();
                _bottomAdorment.RemoveAdorner();
            }
        }
        
        /// <summary>
        /// Ends any drag. The floating view is discarded, and the drag copy is committed through
        /// ApplyTempLayout only for separator drags or when released over a drop target; otherwise
        /// its tentative edits are dropped. The drag state is then cleared and the live layout
        /// remapped.
        /// </summary>
        protected void EndDrag()
        {
            HideAdornmentElements();
            if (_stopAutoScrollBlock != null)
            {
                _stopAutoScrollBlock();
            }
            
            if (_draggingRow != null)
            {
                _draggingItemId = null;
                
                if (_draggingView != null)
                {
                    _draggingView.Unload();
                    _draggingPanel.RemoveSubview(_draggingView);
                    _draggingView = null;
                }
                
                if (_draggingRow.IsRowSep || _isDraggingItemASep || _dragCurrentlyOverAdorner != CPRowLayoutAdornerLocation.None)
                {
                    if (_draggingItemLayout != null)
                    {
                        ApplyTempLayout(_draggingItemLayout);
                    }
                }
                
                _draggingRow = null;
                _isDraggingItemASep = false;
                _draggingItemLayout = null;
                _draggingMap = null;
                _dragCurrentlyOverAdorner = CPRowLayoutAdornerLocation.None;
                
                // UpdateMap runs after _draggingItemLayout is cleared, so the map is rebuilt from
                // the committed layout.
                UpdateMap();
                TriggerLayout(null);
            }
        }

        /// <summary>
        /// Commits an edited copy. Unused rows are removed, the copy's changes are collected as a
        /// document, recorded on the undo stack as a string, merged into _layout, and the delegate
        /// is told. A null change document means nothing changed, so no undo entry or notification
        /// results.
        /// </summary>
        private void ApplyTempLayout(CPRowLayoutInfo layout)
        {
            layout.CleanupUnusedRows();
            var dirtyFields = layout.ResolveDocumentWithChanges();
            
            if (dirtyFields != null)
            {
                _undoRedoManager.Push(dirtyFields.ConvertToString());
                _layout.UpdatePartial(dirtyFields, true);
                _layout.MarkDirty(false);
                NotifyLayoutChanged();
            }
        }
        
        private void NotifyLayoutChanged()
        {
            if (_delegate != null)
            {
                _delegate.RowLayoutChanged(_layout);
            }
        }
        
        /// <summary>
        /// Edits a clone and commits it through ApplyTempLayout, so the removal gets an undo entry
        /// just as a drag does.
        /// </summary>
        public void RemoveItem(string itemId)
        {
            var backupLayout = _layout.Clone();
            
            backupLayout.RemoveItem(itemId);
            ApplyTempLayout(backupLayout);
            
            TriggerLayout(null);
        }
        
        /// <summary>
        /// Like RemoveItem, this goes through a clone so the addition is recorded for undo.
        /// </summary>
        public void AddItem(CPRowLayoutItemInfo item)
        {
            var backupLayout = _layout.Clone();
            
            backupLayout.AddItem(item);
            ApplyTempLayout(backupLayout);
            
            TriggerLayout(null);
        }

        [Weak]
        private CPRowLayoutDelegate _delegate;
        
        public CPRowLayoutDelegate Delegate
        {
            get { return _delegate; }
            set { _delegate = value; }
        }

        public bool CanUndo()
        {
            return _undoRedoManager.CanUndo();
        }
        
        public bool CanRedo()
        {
            return _undoRedoManager.CanRedo();
        }

        /// <summary>
        /// Undo and Redo only move the manager's position; when that succeeds, ReapplyUndoRedoStack
        /// rebuilds the layout.
        /// </summary>
        public void Undo()
        {
            if (_undoRedoManager.Undo())
            {
                ReapplyUndoRedoStack();
            }
        }
        
        public void Redo()
        {
            if (_undoRedoManager.Redo())
            {
                ReapplyUndoRedoStack();
            }
        }
        
        /// <summary>
        /// Rebuilds the layout from the snapshot taken in SetLayout by replaying, in order, every
        /// change still on the replay stack, so an undo replays one fewer change. _layout becomes a
        /// new object, which NotifyLayoutChanged hands to the delegate.
        /// </summary>
        private void ReapplyUndoRedoStack()
        {
            _layout = _backupLayout.Clone();
            var redoStack = _undoRedoManager.GetCurrentReplayStack();
            for (var i = 0; i < redoStack.Count; i++)
            {
                var action = redoStack[i] as string;
                _layout.UpdatePartial(CPJSONObject.CreateFromString(action), true);
            }
            _layout.MarkDirty(false);
            TriggerLayout(null);
            NotifyLayoutChanged();
        }

        /// <summary>
        /// Separator and new-row adorner views are pooled under the internal recycling ids and
        /// keyed by their suffixed ids. Separators go on the item panel and adorners on the adorner
        /// panel.
        /// </summary>
        private CPRowLayoutSeparatorView ResolveViewForItemSep(string itemId)
        {
            return _recycleUtil.GetViewForItemId(itemId, ItemSepRecyclingId, _childItemPanel) as CPRowLayoutSeparatorView;
        }

        private CPRowLayoutSeparatorView ResolveViewForRowSep(string rowId)
        {
            return _recycleUtil.GetViewForItemId(rowId, RowSepRecyclingId, _childItemPanel) as CPRowLayoutSeparatorView;
        }

        private CPRowLayoutNewRowAdornerView ResolveViewForAddRowAdorner(string rowId)
        {
            return _recycleUtil.GetViewForItemId(rowId, AddRowAdornerRecyclingId, _adornerPanel) as CPRowLayoutNewRowAdornerView;
        }

        /// <summary>
        /// The item supplies its pool id and a factory for new views; the setup callback binds the
        /// handed-out view to this item.
        /// </summary>
        private CPRowLayoutItemView ResolveViewForItem(CPRowLayoutItemInfo item)
        {
            return _recycleUtil.GetViewForItemId(item.Identifier, item.RecyclingIdentifier, _childItemPanel, item.NewViewBlock, o => SetupViewForItem(o as CPRowLayoutItemView, item)) as CPRowLayoutItemView;
        }

        /// <summary>
        /// Binds a pooled view to its item, gives it the current edit mode and lets the host's
        /// item-set callback adjust it.
        /// </summary>
        private void SetupViewForItem(CPRowLayoutItemView view, CPRowLayoutItemInfo item)
        {
            view.ParentPanel = this;
            view.SetItem(item);
            view.EditMode = EditMode;
            
            if (_itemSetBlock != null)
            {
                _itemSetBlock(view);
            }
        }
        
        /// <summary>
        /// Id of the item shown enlarged over the rows. While it is set, StartDragging refuses to
        /// start and PerformLayout places that item on its own.
        /// </summary>
        private string _expandedItemId;
        
        private void ExpandItem(string itemId)
        {
            UpdateExpansionStateForItem(itemId, true);
        }
        
        /// <summary>
        /// Expanding acts only on an item other than the current one, and collapsing only when
        /// something is expanded; nothing happens if the item has no live view. On expand a
        /// full-size shade is added, and clicking it collapses again. The layout is then marked
        /// dirty and relaid out, and the completion removes the shade after a collapse.
        /// </summary>
        private void UpdateExpansionStateForItem(string itemId, bool expand)
        {
            if ((expand && !CPStringUtility.AreStringsEqual(itemId, _expandedItemId)) || (!expand && _expandedItemId != null))
            {
                var view = _recycleUtil.ResolveViewById(itemId) as CPRowLayoutItemView;
                if (view != null)
                {
                    if (expand)
                    {
                        _expandedItemId = itemId;
                        if (_captureClickPanel == null)
                        {
                            _captureClickPanel = new CPInteractionView(ContextId);
                            // The shade's alpha is the theme's modal opacity scaled to 0–255 and
                            // truncated; for example, 0.5 gives 127.
                            _captureClickPanel.SetBackgroundColor(ColorUtility.CreateNativeColor((int)(255 * CurrentTheme.ModalShadeOpacity), 0, 0, 0));
                            _captureClickPanel.AddClickHandler((x,y) => {
                                CloseExpandedItem();
                            });
                            _childItemPanel.AddSubview(_captureClickPanel);
                            _childItemPanel.MeasureView(_captureClickPanel, 0, 0, CurrentWidth, CurrentHeight, 0);
                        }
                    }
                    else
                    {
                        _expandedItemId = null;
                    }
                    
                    _layout.MarkDirty(false);
                    TriggerLayout(finished => {
                        FinishedAnimatingExpandCollapse(itemId, expand);
                    });
                }
            }
        }
        
        /// <summary>
        /// Removes the shade once a collapse finishes; after an expand it stays.
        /// </summary>
        private void FinishedAnimatingExpandCollapse(string itemId, bool expand)
        {
            var view = _recycleUtil.ResolveViewById(itemId) as CPRowLayoutItemView;
            
            if (!expand && _captureClickPanel != null)
            {
                _childItemPanel.RemoveSubview(_captureClickPanel);
                _captureClickPanel = null;
            }
        }

        private void CloseExpandedItem()
        {
            UpdateExpansionStateForItem(_expandedItemId, false);
        }
        
        /// <summary>
        /// Builds the internal pooled views; the row separator and the item separator differ only
        /// by the flag passed. Other recycling ids get null here, since item views are requested
        /// with the item's own NewViewBlock.
        /// </summary>
        private CPViewBase CreateNewItemView(string recyclingId)
        {
            if (CPStringUtility.AreStringsEqual(recyclingId, ItemSepRecyclingId))
            {
                return new CPRowLayoutSeparatorView(ContextId, false);
            }
            if (CPStringUtility.AreStringsEqual(recyclingId, RowSepRecyclingId))
            {
                return new CPRowLayoutSeparatorView(ContextId, true);
            }
            if (CPStringUtility.AreStringsEqual(recyclingId, AddRowAdornerRecyclingId))
            {
                return new CPRowLayoutNewRowAdornerView(ContextId);
            }
            return null;
        }

        /// <summary>
        /// Only item views are detached from their item before pooling; separators and new-row
        /// adorners are left as they are.
        /// </summary>
        private void UnhookItem(string recyclingId, CPViewBase itemView)
        {
            if (!CPStringUtility.AreStringsEqual(recyclingId, RowSepRecyclingId) && !CPStringUtility.AreStringsEqual(recyclingId, ItemSepRecyclingId) && !CPStringUtility.AreStringsEqual(recyclingId, AddRowAdornerRecyclingId))
            {
                (itemView as CPRowLayoutItemView).UnhookItem();
            }
        }
        private CPRowLayoutInfo _backupLayout;
        /// <summary>
        /// Starts editing a new layout. Undo history is cleared, the previous snapshot is unloaded
        /// and a fresh one is taken for undo replay. The map is dropped so the next layout pass
        /// rebuilds it. The passed layout becomes the live model that later commits edit.
        /// </summary>
        public void SetLayout(CPRowLayoutInfo layout, CPRowLayoutViewItemSet itemSetBlock)
        {
            _undoRedoManager.Reset();
            if (_backupLayout != null)
            {
                _backupLayout.Unload();
                _backupLayout = null;
            }
            _backupLayout = layout.Clone();
            _layout = layout;
            _itemSetBlock = itemSetBlock;
            _currentMap = null;
        }
        
        /// <summary>
        /// Reports the live model's dirty flag, and false before any layout is set.
        /// </summary>
        public bool HasChanges()
        {
            return _layout != null && _layout.IsDirty;
        }
        
        private CPRowLayoutMap _currentMap;
        private CPList _currentlyVisibleItemIds;
        /// <summary>
        /// Creates the map on first use. It remaps once the viewport is known, when the layout asks
        /// for mapping or the viewport size differs from the size the map was built for.
        /// </summary>
        private void EnsureMap()
        {
            if (_currentMap == null)
            {
                _currentMap = new CPRowLayoutMap();
            }
            
            var layout = CurrentLayout;
            
            if (layout != null && _prevDisplayPortWidth > 0 && _prevDisplayPortHeight > 0)
            {
                if (_currentMap == null || layout.NeedsMapping || _currentMap.DisplayPortHeight != _prevDisplayPortHeight || _currentMap.DisplayPortWidth != _prevDisplayPortWidth)
                {
                    UpdateMap();
                }
            }
        }

        /// <summary>
        /// Converts the model into pixel rectangles for the current viewport. Rows stack top to
        /// bottom: a band above the first row, then each row's internal rows of items separated by
        /// InternalRowSpacing, then a separator band RowSpacing tall. Rows with no entry in
        /// ItemsByRow are skipped. The map must already exist, which EnsureMap and the drag start
        /// ensure.
        /// </summary>
        private void UpdateMap()
        {
            _currentMap.Reset();
            var layout = CurrentLayout;
            layout.MarkMapped();
            
            _currentMap.DisplayPortWidth = _prevDisplayPortWidth;
            _currentMap.DisplayPortHeight = _prevDisplayPortHeight;
            
            var displayAreaWidth = _prevDisplayPortWidth;
            var displayAreaHeight = _prevDisplayPortHeight;
            
            // runningHeight is the top of the next row; it starts one RowSpacing down to leave
            // room for the band above the first row.
            var runningHeight = RowSpacing;
            var contentWidth = displayAreaWidth;
            
            var runningWidth = ItemSpacing;
            var totalWidth = displayAreaWidth - ItemSpacing * 2;
            
            // the absolute min item width
            var minItemWidth = Math.Min(displayAreaWidth, MinItemWidth);
            
            // The band above the first row runs from y 0, is RowSpacing tall, and is keyed as
            // BeforeFirstRowKey with row index -1.
            _currentMap.AddRow(runningWidth, runningHeight - RowSpacing, totalWidth, RowSpacing, CPRowLayoutInfo.BeforeFirstRowKey, -1, CPRowLayoutMap.CPRowLayoutPreRowSepInternalRowIndex, 0, false);
            
            var rowIds = layout.RowIds;
            
            for (var i = 0; i < rowIds.Count; i++)
            {
                var rowId = rowIds[i] as string;
                
                var allItemsDict = layout.ItemsByRow;
                
                if (allItemsDict.ContainsKey(rowId))
                {
                    var items = allItemsDict[rowId] as CPList;
                    
                    var countOfItemsInRow = items.Count;
                    
                    var rowInfo = layout.ResolveRow(rowId);
                    
                    // discount the spacing between and around the items
                    var dynamicMinWidth = displayAreaWidth - (countOfItemsInRow + 1) * ItemSpacing;
                    
                    // this will tell us how many items & their heights we need and how they are shaped
                    rowInfo.SetupRowForLayout(countOfItemsInRow, minItemWidth, MinItemHeight, dynamicMinWidth, displayAreaHeight);
                    
                    var itemRows = rowInfo.NumberOfInternalRows;
                    var itemsPerInternalRow = rowInfo.NumberOfItemsPerInternalRow;
                    var itemRowHeight = rowInfo.HeightPerInternalRow;
                    
                    var rowY = runningHeight;
                    
                    var runningItemHeight = runningHeight + itemRowHeight;
                    var runningIndex = 0;
                    
                    for (var row = 0; row < itemRows; row++)
                    {
                        var rowMap = _currentMap.AddRow(runningWidth, rowY, totalWidth, itemRowHeight, rowId, i, row, InternalRowSpacing, !(row == itemRows - 1));
                        
                        var expectedItemsUpToThisRow = runningIndex + itemsPerInternalRow;
                        // it is possible that your last row will not be completely filled
                        if (expectedItemsUpToThisRow > countOfItemsInRow)
                        {
                            expectedItemsUpToThisRow = countOfItemsInRow;
                        }
                        
                        var totalStarWidthForRow = 0.0;
                        for (var j = runningIndex; j < expectedItemsUpToThisRow; j++)
                        {
                            var itemId = items[j] as string;
                            var item = layout.ResolveItem(itemId);
                            totalStarWidthForRow += item.WidthValue;
                        }
                        
                        var itemsInThisRow = expectedItemsUpToThisRow - runningIndex;
                        // Each item gets minItemWidth plus a share of the leftover width in
                        // proportion to its star width. For example, a 1000 px viewport with
                        // spacing 30, minimum 225 and stars 1, 1 and 2 leaves 1000 - 4*30 - 3*225
                        // = 205. The multiplier is then 205 / 4 = 51.25, giving widths of 276.25,
                        // 276.25 and 327.5, which fill the 1000 px exactly with the spacing.
                        var fillingWidthWithoutMins = displayAreaWidth - (expectedItemsUpToThisRow - runningIndex + 1) * ItemSpacing - itemsInThisRow * minItemWidth;
                        
                        var starItemWidthMultiplier = fillingWidthWithoutMins / totalStarWidthForRow;
                        
                        // The multiplier is stored on the mapped row so separator drags can
                        // convert pixels into star units.
                        rowMap.ItemWidthPartValue = starItemWidthMultiplier;
                        rowMap.TotalStarWidth = totalStarWidthForRow;
                        
                        var itemX = runningWidth;
                        
                        for (var j = runningIndex; j < expectedItemsUpToThisRow; j++)
                        {
                            var itemId = items[j] as string;
                            var item = layout.ResolveItem(itemId);
                            var itemWidth = minItemWidth + (starItemWidthMultiplier * item.WidthValue);
                            
                            rowMap.AddItem(itemX, rowY, itemWidth, itemRowHeight, itemId, ItemSpacing, !(j == expectedItemsUpToThisRow - 1));
                            
                            itemX += itemWidth + ItemSpacing;
                        }
                        
                        rowY += (itemRowHeight + InternalRowSpacing);
                        runningItemHeight += (itemRowHeight + InternalRowSpacing);
                        
                        runningIndex += itemsPerInternalRow;
                    }
                    
                    // Each row advances by its internal rows, the gaps between them and
                    // RowSpacing. For example, two internal rows of 200 with spacing 5 and
                    // RowSpacing 30, starting at 30, end at 465, with the separator band from 435
                    // to 465.
                    runningHeight += (itemRows * itemRowHeight + (itemRows - 1) * InternalRowSpacing + RowSpacing);
                    _currentMap.AddRow(runningWidth, runningHeight - RowSpacing, totalWidth, RowSpacing, rowId, i, CPRowLayoutMap.CPRowLayoutRowSepInternalRowIndex, 0, false);
                }
            }
            
            // Content width is the viewport width; only the height grows with the rows.
            _currentMap.ContentWidth = contentWidth;
            _currentMap.ContentHeight = runningHeight;
        }

        /// <summary>
        /// Relayouts using the last viewport, and does nothing until LayoutItems has run with a
        /// non-zero size. The callback is passed only to the animation, so it is reached only when
        /// the model needs animation.
        /// </summary>
        public void TriggerLayout(ExecutionBoolBlock finishedAnimatingItems)
        {
            if (_prevDisplayPortHeight > 0 && _prevDisplayPortWidth > 0)
            {
                LayoutItems(_prevDisplayPortWidth, _prevDisplayPortHeight, _prevScrollTop, finishedAnimatingItems);
            }
        }
        
        /// <summary>
        /// Entry point from the host for each viewport change. When the model asks for animation,
        /// newly added items may first be placed without animation (NeedsAnimationPreCalc), then a
        /// full pass runs inside an animation. Otherwise the full pass runs immediately.
        /// </summary>
        public void LayoutItems(double w, double h, double scrollTop, ExecutionBoolBlock finishedAnimatingItems)
        {
            _prevDisplayPortWidth = w;
            _prevDisplayPortHeight = h;
            _prevScrollTop = scrollTop;
            
            var layout = CurrentLayout;
            
            if (layout != null && layout.NeedsAnimation)
            {
                var passAlong = layout.NeedsAnimationPreCalc;
                
                EnsureMap();
                
                if (passAlong)
                {
                    PerformLayout(true, w, h, scrollTop);
                }
                
                var duration = CurrentTheme.VisualizeAnimationDuration;

                if (_expandedItemId != null)
                {
                    // While an item is expanded, animations run 25% longer.
                    duration *= 1.25f;
                }
                
                _childItemPanel.Animate(duration,
                                        () => {
                                            
                                            PerformLayout(false, w, h, scrollTop);
                                            
                                        },
                                        finishedAnimatingItems);
            }
            else
            {
                EnsureMap();
                
                PerformLayout(false, w, h, scrollTop);
            }
        }

        /// <summary>
        /// Places views for the rows that meet the viewport from top to top + h. The newItemsOnly
        /// pre-pass places items flagged JustAddedItem and the separators before them, without
        /// animation. Views not placed again are recycled only on a full pass, which also reports
        /// the content size.
        /// </summary>
        private void PerformLayout(bool newItemsOnly, double w, double h, double scrollTop)
        {
            var top = scrollTop;
            var bottom = top + h;
            
            var layout = CurrentLayout;
            var visibleRows = _currentMap.Rows;
            // Starts as every id currently holding a view; each placement removes its id, leaving
            // those to recycle.
            var noLongerVisibleItems = _recycleUtil.ResolveListOfVisibleItemIds();
            _currentlyVisibleItemIds = new CPList();
            
            if (visibleRows.Count > 0)
            {
                // we should always get an exact width since there is no horizontal scroll
                var minVisibleRow = _currentMap.ResolveRowForPoint(w / 2, top);
                if (minVisibleRow == null)
                {
                    // If the top or bottom edge falls outside every mapped row, the first or last
                    // row is used, so content shorter than the viewport is visited to its end.
                    minVisibleRow = visibleRows[0] as CPRowLayoutMappedRow;
                }
                
                var maxVisibleRow = _currentMap.ResolveRowForPoint(w / 2, bottom);
                
                if (maxVisibleRow == null)
                {
                    maxVisibleRow = visibleRows[visibleRows.Count - 1] as CPRowLayoutMappedRow;
                }
                
                // DisplayIndex indexes the map's row list, so the loop covers a contiguous run of
                // rows.
                for (var i = minVisibleRow.DisplayIndex; i <= maxVisibleRow.DisplayIndex; i++)
                {
                    var row = visibleRows[i] as CPRowLayoutMappedRow;
                    if (!row.IsInternalRowSpacer)
                    {
                        if (row.IsZeroBasedRowSpacing)
                        {
                            LayoutNewRowAdorner(row, CPRowLayoutNewRowAdornerView.RowLocationFirst, layout, noLongerVisibleItems);
                        }
                        else if (row.IsRowSep)
                        {
                            var animate = 1.0;
                            
                            string rowLocation = null;
                            
                            if (CPStringUtility.AreStringsEqual(_currentMap.LastRowId, row.RowId))
                            {
                                rowLocation = CPRowLayoutNewRowAdornerView.RowLocationLast;
                            }
                            else
                            {
                                rowLocation = CPRowLayoutNewRowAdornerView.RowLocationMiddle;
                            }
                            
                            // When an item drag lays out a new-row adorner here, the row separator
                            // is placed without animation.
                            if (LayoutNewRowAdorner(row, rowLocation, layout, noLongerVisibleItems))
                            {
                                animate = 0;
                            }
                            
                            if (EditMode)
                            {
                                var rowSepId = row.RowId + SepSuffix;
                                
                                var view = ResolveViewForRowSep(rowSepId);
                                
                                noLongerVisibleItems.Remove(rowSepId);
                                
                                _childItemPanel.MeasureView(view, row.X, row.Y, row.W, row.H, animate);
                            }
                        }
                        else
                        {
                            var rowItems = row.Items;
                            
                            for (var j = 0; j < rowItems.Count; j++)
                            {
                                var item = (CPRowLayoutMappedItem)rowItems[j];
                                
                                if (item.IsItemSep)
                                {
                                    var prevItem = layout.ResolveItem(item.ItemId);
                                    var nextItem = layout.ResolveItem(prevItem.NextItemIdentifier);
                                    // On the pre-pass, only separators in front of a just-added
                                    // item are placed.
                                    if (!newItemsOnly || nextItem != null && nextItem.JustAddedItem)
                                    {
                                        var animate = 1.0;
                                        
                                        // Separators snap into place without animation during an
                                        // item drag and on the pre-pass.
                                        if (_draggingItemId != null && !_isDraggingItemASep || newItemsOnly)
                                        {
                                            animate = 0;
                                        }
                                        
                                        if (EditMode)
                                        {
                                            var itemSepId = item.ItemId + SepSuffix;
                                            
                                            var view = ResolveViewForItemSep(itemSepId);
                                            
                                            noLongerVisibleItems.Remove(itemSepId);
                                            _childItemPanel.MeasureView(view, item.X, item.Y, item.W, item.H, animate);
                                        }
                                    }
                                }
                                else
                                {
                                    var castItem = layout.ResolveItem(item.ItemId);
                                    
                                    // The expanded item is skipped here and placed above
                                    // everything after the loop.
                                    if (!CPStringUtility.AreStringsEqual(_expandedItemId, item.ItemId))
                                    {
                                        if (!newItemsOnly || castItem.JustAddedItem)
                                        {
                                            castItem.JustAddedItem = false;
                                            if (castItem.HasChildren)
                                            {
                                                var padding = CurrentTheme.Padding10;
                                                // A grouped cell splits its height between its two
                                                // children with a Padding10 gap. For example, H 400
                                                // and padding 10 give two 195 px children, the
                                                // second starting 205 below the cell top.
                                                var childHeight = (item.H / 2 - padding / 2);
                                                
                                                LayoutItem(castItem.Child1Identifier, newItemsOnly, noLongerVisibleItems, item.X, item.Y, item.W, childHeight);
                                                LayoutItem(castItem.Child2Identifier, newItemsOnly, noLongerVisibleItems, item.X, item.Y + childHeight + padding, item.W, childHeight);
                                            }
                                            else
                                            {
                                                LayoutItem(castItem.Identifier, newItemsOnly, noLongerVisibleItems, item.X, item.Y, item.W, item.H);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                
                // The shade always covers the whole panel. It is measured with 1 and brought to
                // front while an item is expanded, and with 0 once collapsed until
                // FinishedAnimatingExpandCollapse removes it.
                if (_captureClickPanel != null)
                {
                    var animateCapture = 1.0;
                    
                    if (_expandedItemId == null)
                    {
                        animateCapture = 0.0;
                    }
                    
                    _childItemPanel.MeasureView(_captureClickPanel, 0, 0, CurrentWidth, CurrentHeight, animateCapture);
                    
                    if (animateCapture == 1.0)
                    {
                        _captureClickPanel.BringToFront();
                    }
                }
                
                if (_expandedItemId != null)
                {
                    var item = layout.ResolveItem(_expandedItemId);
                    var view = ResolveViewForItem(item);
                    var optimalWidth = view.MaxItemWidth;
                    
                    if (optimalWidth == 0)
                    {
                        optimalWidth = NativeUIUtility.Utility().Densify(1200);
                    }
                    
                    // The expanded width is the view's MaxItemWidth, or 1200 densified when that
                    // is 0, capped at the viewport minus padding; for example, a 1000 px viewport
                    // with padding 40 caps at 920. The view is centred horizontally and placed
                    // from scrollTop + padding, so it sits in the visible area at any scroll.
                    var expandedWidth = Math.Min(w - ExpandedItemOuterPadding * 2, optimalWidth);
                    noLongerVisibleItems.Remove(_expandedItemId);
                    
                    _childItemPanel.MeasureView(view, w / 2 - expandedWidth / 2, scrollTop + ExpandedItemOuterPadding, expandedWidth, h - ExpandedItemOuterPadding * 2, 1);
                    view.BringToFront();
                }
            }
            
            // only perform on full reload
            if (!newItemsOnly)
            {
                for (var i = 0; i < noLongerVisibleItems.Count; i++)
                {
                    var itemId = noLongerVisibleItems[i] as string;
                    _recycleUtil.RecycleView(itemId);
                }
                
                if (_contentSizeBlock != null)
                {
                    // While an item drag is active, the reported height never falls below the
                    // drag-start map's height, so tentative moves that shorten the content do not
                    // shrink the scroll extent mid-drag.
                    var totalHeight = _draggingMap != null ? Math.Max(_draggingMap.ContentHeight, _currentMap.ContentHeight) : _currentMap.ContentHeight;
                    _contentSizeBlock(_currentMap.ContentWidth, totalHeight);
                }
            }
        }
        
        /// <summary>
        /// During an item drag this places the new-row adorner for a row's separator band and
        /// returns true; for any other drag, or none, it returns false. The adorner is always
        /// measured but shown only under three conditions. The row is not just the dragged item in
        /// either layout. The pointer is over no other target. The following row is not just the
        /// dragged item.
        /// </summary>
        private bool LayoutNewRowAdorner(CPRowLayoutMappedRow row, string rowLocation, CPRowLayoutInfo layout, CPList noLongerVisibleItems)
        {
            if (_draggingItemId != null && !_isDraggingItemASep)
            {
                var rowId = row.RowId;
                var adrornerId = rowId + AdornderSuffix;
                var view = ResolveViewForAddRowAdorner(adrornerId);
                view.SetRowLocation(rowLocation);
                view.IsHidden = true;
                noLongerVisibleItems.Remove(adrornerId);
                
                // we don't current want to display the effect that dragging it from
                // one line and into another will actually land you inside of it
                var adornerDim = AdornmentSize;
                
                _adornerPanel.MeasureView(view, row.X + (row.W / 2 - adornerDim / 2), row.Y + (row.H / 2 - adornerDim / 2), adornerDim, adornerDim, 1);
                
                if (!_layout.RowOnlyContainsItem(rowId, _draggingItemId))
                {
                    if (!layout.RowOnlyContainsItem(rowId, _draggingItemId))
                    {
                        if (_dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.NewRow || _dragCurrentlyOverAdorner == CPRowLayoutAdornerLocation.None)
                        {
                            var nextRowId = _layout.ResolveNextRowId(rowId);
                            if (nextRowId == null || !_layout.RowOnlyContainsItem(nextRowId, _draggingItemId))
                            {
                                view.IsHidden = false;
                            }
                        }
                    }
                }
                return true;
            }
            
            return false;
        }

        /// <summary>
        /// Places one item view, records it as visible and keeps it out of recycling. The final
        /// MeasureView argument is 1 normally, 0 on the pre-pass, and 0.3 for the dragged item's
        /// own view.
        /// </summary>
        private void LayoutItem(string itemId, bool newItemsOnly, CPList noLongerVisibleItems, double x, double y, double w, double h)
        {
            var layout = CurrentLayout;
            
            var view = ResolveViewForItem(layout.ResolveItem(itemId));
            
            var animate = 1.0;
            
            if (newItemsOnly)
            {
                animate = 0;
            }
            
            if (_draggingItemId != null && !_isDraggingItemASep && CPStringUtility.AreStringsEqual(itemId, _draggingItemId))
            {
                animate = 0.3;
            }
            
            noLongerVisibleItems.Remove(itemId);
            _currentlyVisibleItemIds.Add(itemId);
            _childItemPanel.MeasureView(view, x, y, w, h, animate);
        }
        
        /// <summary>
        /// The three overlay panels always span the whole panel, so coordinates match across them.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            
            MeasureView(_childItemPanel, 0, 0, w, h, 1);
            MeasureView(_draggingPanel, 0, 0, w, h, 1);
            MeasureView(_adornerPanel, 0, 0, w, h, 1);
        }
        
        /// <summary>
        /// Releases the pooled views after the base unload.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            
            _recycleUtil.Unload();
        }
    }
}
