/*
 * Captures mouse, touch and pointer input over a flow layout grid, mapping pixel points to grid
 * blocks through the definition's single block width and height. When the layout is not editable,
 * a press followed by a click on the same item is forwarded to ItemDelegate in the item view's own
 * coordinates. When it is editable, a click selects an item and ResizeDelegate is told to show its
 * handle frame. A press then either grabs a right, bottom or corner handle to resize the item in
 * whole blocks, or grabs the item body to drag it to a new index in the definition's item list.
 * The shared frame and start fields link the press, move and release handlers: ProcessMouseDown
 * snapshots them, UpdateFrame reads them on every move, and HandlePointerUp ends the edit and
 * snaps the frame back to the grid.
 */
using Infragistics.Controls.Menus;
using System.Linq;
using System.Windows;
using System;
using CefSharp.Wpf;

namespace Infragistics
{
    public class FlowLayoutViewCaptureView : CPViewBase, CPScrollViewDelegate
    {
        /// <summary>
        /// The owning layout, passed to every EditDelegate query and used to look up visible item
        /// views.
        /// </summary>
        [Weak]
        FlowLayoutView _flowLayout;

        /// <summary>
        /// Told about handle visibility, frame refreshes and the start and end of resizes and
        /// drags; several paths call it without a null check, so it has to be assigned before
        /// hovering or editing.
        /// </summary>
        [Weak]
        public FlowLayoutViewCaptureViewDelegate ResizeDelegate;

        /// <summary>
        /// Decides whether items may resize or move and has the final say on new sizes and indices;
        /// edit-mode presses are only captured while it is set.
        /// </summary>
        [Weak]
        public FlowLayoutViewEditDelegate EditDelegate;

        /// <summary>
        /// Receives item clicks while the layout is not editable.
        /// </summary>
        [Weak]
        public FlowLayoutItemViewDelegate ItemDelegate;

        /// <summary>
        /// While true, DownLogic and DownDragLogic capture no presses, and the end of scroll
        /// deceleration reports the shown item's index.
        /// </summary>
        public bool IsMaximized = false;

        private bool _isEditable = false;
        /// <summary>
        /// Acts only on a real change: turning editing on selects item 0 if there are items and the
        /// view has a positive height, and turning it off hides the handle.
        /// </summary>
        public bool IsEditable {
            set {
                if (_isEditable != value) {
                    _isEditable = value;
                    if (_isEditable) {
                        if (_definition != null && _definition.Items.Count > 0 && CurrentHeight > 0) {
                            ShowResizeHandle(0);
                        }
                    } else {
                        HideResizeHandle();
                    }
                }
            }
            get {
                return _isEditable;
            }
        }

        /// <summary>
        /// Cached from EditDelegate by ShowResizeHandle; UpdateFrame ignores drag or resize moves
        /// while the matching flag is false.
        /// </summary>
        private bool _canDrag = false;
        private bool _canResize = false;
        [Weak]
        private FlowLayoutDefinition _definition;

        /// <summary>
        /// Index of the selected item; -1 after Setup or after an edit-mode click on empty space.
        /// </summary>
        private int _currentItemIndex;
        /// <summary>
        /// Item under the press when it did not start on a handle; reported as the source index
        /// when a drag ends.
        /// </summary>
        private int _originalItemIndex = -1;
        
        /// <summary>
        /// True from a successful ProcessMouseDown until pointer up; while set, hover tracking
        /// stops and pointer moves go to UpdateFrame.
        /// </summary>
        private bool _editMouseDown = false;
        /// <summary>
        /// Handle grabbed by the current press; None means the whole item is being dragged.
        /// </summary>
        private FlowLayoutResizeHandleLocation _currentLocation = FlowLayoutResizeHandleLocation.None;
        private FlowLayoutResizeHandleLocation _hoveredHandleLocation = FlowLayoutResizeHandleLocation.None;


        /// <summary>
        /// Pixel rectangle of the handle frame; all four are -1 while the handle is hidden, and
        /// ResolveLocation hit-tests against them.
        /// </summary>
        private double _frameX;
        private double _frameY;
        private double _frameW;
        private double _frameH;

        /// <summary>
        /// Frame as it was at the press, so each move is measured from a fixed start rather than
        /// accumulating.
        /// </summary>
        private double _startFrameX;
        private double _startFrameY;
        private double _startFrameW;
        private double _startFrameH;
        
        /// <summary>
        /// Pointer position at a body press, or the frame's bottom-right corner at a handle press.
        /// </summary>
        private double _startDragX;
        private double _startDragY;

        private bool _isDraggingItem = false;

        private int _mouseDownIndex;

        /// <summary>
        /// Read by HandleClick so that a click ending a handle press does not change the selection.
        /// </summary>
        private FlowLayoutResizeHandleLocation _lastMouseDownLocation = FlowLayoutResizeHandleLocation.None;

        /// <summary>
        /// Selected item's size in blocks at the press, handed to EndResizingFlowLayoutEditItem.
        /// </summary>
        private int _startWidth = 0;
        private int _startHeight = 0;
        
        public FlowLayoutViewCaptureView(FlowLayoutView flowlayout) : base(flowlayout.ContextId)
        {
            _flowLayout = flowlayout;
        }

        public void Reset()
        {
            _currentItemIndex = 0;
        }

        public override void Setup()
        {
            base.Setup();

            // -1 marks "nothing selected"; Reset uses 0 instead.
            _currentItemIndex = -1;
            _frameX = _frameY = _frameW = _frameH = -1;
            this.SetBackgroundColor(ColorUtility.ConvertToNative(0));
            _currentLocation = FlowLayoutResizeHandleLocation.None;
        }

        public void SetDefinition(FlowLayoutDefinition def)
        {
            _definition = def;
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        protected override bool UsesMouseDownDelayed {
            get {
                return true;
            }
        }

        /// <summary>
        /// A delayed touch may start a body drag at once, unlike a plain touch down.
        /// </summary>
        protected override bool HandleTouchDownDelayed(double x, double y)
        {
            return DownDragLogic(x, y);
        }

        /// <summary>
        /// Mouse presses may drag the item body immediately; touch presses only act on a handle.
        /// </summary>
        protected override bool HandleMouseDown(double x, double y, bool quietly)
        {
            return DownLogic(x, y, true);
        }
        
        protected override bool HandleTouchDown(double x, double y, bool quietly)
        {
            return DownLogic(x, y, false);
        }

        /// <summary>
        /// While no edit press is active, tracks which handle the pointer is over and notifies
        /// enter or leave only when that changes, refreshing the handle with animation.
        /// </summary>
        protected override void HandleMouseMoveWhileNotDown(double x, double y)
        {
            if (!_editMouseDown) {
                FlowLayoutResizeHandleLocation mdLoc = this.ResolveLocation(x, y);

                if (mdLoc != FlowLayoutResizeHandleLocation.None) {
                    if (_hoveredHandleLocation != mdLoc) {
                        _hoveredHandleLocation = mdLoc;
                        ResizeDelegate.MouseEnterResizeHandle(_mouseDownIndex, _hoveredHandleLocation);
                        this.UpdateResizeHandle(true);
                    }
                } else if (_hoveredHandleLocation != FlowLayoutResizeHandleLocation.None) {

                    _hoveredHandleLocation = mdLoc;
                    ResizeDelegate.MouseLeaveResizeHandle();
                    this.UpdateResizeHandle(true);
                }
            }
            base.HandleMouseMoveWhileNotDown(x, y);
        }
        
        /// <summary>
        /// A press on a handle keeps the previous _mouseDownIndex (the selected item); otherwise
        /// the item under the point is recorded. In edit mode, a press on the already selected item
        /// starts an edit; a press elsewhere is still captured so the following click can change
        /// the selection, for example item 2 selected and item 5 pressed returns true without
        /// editing.
        /// </summary>
        private bool DownLogic(double x, double y, bool canDragImmediately)
        {
            _lastMouseDownLocation = ResolveLocation(x, y);
            if (_lastMouseDownLocation == FlowLayoutResizeHandleLocation.None) {
                _mouseDownIndex = _originalItemIndex = ResolveItemIndexForPoint(x, y);
            }
            if (_definition != null && !IsEditable && ItemDelegate != null && !IsMaximized) {
                return true;
            }
            else if (_definition != null && !IsMaximized && IsEditable && EditDelegate != null) {
                if (_currentItemIndex == _mouseDownIndex) {
                    return ProcessMouseDown(x, y, canDragImmediately);
                }
                else {
                    // A press on empty space clears the handle at once.
                    if (_mouseDownIndex == -1) {
                        this.HideResizeHandle();
                    }
                    if (IsEditable)
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Used after the touch delay and for moves with no edit in progress: selects the item
        /// under a body press and starts dragging it straight away; presses on a handle are left to
        /// DownLogic.
        /// </summary>
        private bool DownDragLogic(double x, double y)
        {
            FlowLayoutResizeHandleLocation location = ResolveLocation(x, y);
            if (location == FlowLayoutResizeHandleLocation.None) {
                this._mouseDownIndex = this.ResolveItemIndexForPoint(x, y);
                if (_definition != null && !IsMaximized && IsEditable && EditDelegate != null) {
                    if (_mouseDownIndex != -1) {
                        if (ProcessMouseDown(x, y, true)) {
                            this.ShowResizeHandle(_mouseDownIndex);
                            this.UpdateFrame(x, y);
                            return true;
                        }
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Without immediate dragging only a handle press proceeds; the result is true only when an
        /// item is under the press and editing has begun.
        /// </summary>
        private bool ProcessMouseDown(double x, double y, bool canImmediatlyDrag)
        {
            _currentLocation = ResolveLocation(x, y);
            _isDraggingItem = false;

            if (canImmediatlyDrag || _currentLocation != FlowLayoutResizeHandleLocation.None) {
                if (_currentItemIndex != -1) {
                    FlowlayoutItemInfo itemInfo = _definition.Items[_currentItemIndex] as FlowlayoutItemInfo;
                    _startWidth = itemInfo.Width;
                    _startHeight = itemInfo.Height;
                }

                if (_mouseDownIndex > -1) {
                    // Rebuilds the frame from the grid so the start snapshot below matches the
                    // item's current block position.
                    CalculateAndSetFrame(_mouseDownIndex);

                    _editMouseDown = true;
                    if (_currentLocation == FlowLayoutResizeHandleLocation.None) {

                        this._startDragX = x;
                        this._startDragY = y;
                    }
                    else {

                        // Anchoring at the frame corner makes the new width equal the pointer x
                        // minus the frame x; with frame x 100 and width 200, a pointer at 310
                        // gives width 210.
                        this._startDragX = _frameX + _frameW;
                        this._startDragY = _frameY + _frameH;
                    }
                    ResizeDelegate.StartEditingItem(_mouseDownIndex, _currentLocation);

                    ResizeDelegate.RefreshChildren(_frameX, _frameY, _frameW, _frameH, true);

                    // Snapshot taken after notifying ResizeDelegate; UpdateFrame measures every
                    // move from these values.
                    _startFrameX = _frameX;
                    _startFrameY = _frameY;
                    _startFrameW = _frameW;
                    _startFrameH = _frameH;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// A move with no press or drag active may itself select the item under the pointer and
        /// begin a drag through DownDragLogic.
        /// </summary>
        protected override bool HandleMouseMove(double x, double y)
        {
            if (!_isDraggingItem && !_editMouseDown)
                return this.DownDragLogic(x, y);

            return base.HandleMouseMove(x, y);
        }

        protected override bool HandlePointerMove(double x, double y)
        {
            if (_editMouseDown) {
                this.UpdateFrame(x, y);
                return true;
            }
            return false;
        }

        /// <summary>
        /// Applies the final position, ends the drag or resize with ResizeDelegate, then snaps the
        /// frame back to the selected item's grid cell; any release in edit mode is reported as
        /// handled.
        /// </summary>
        protected override bool HandlePointerUp(double x, double y)
        {
            if (_definition != null && IsEditable && EditDelegate != null) {
                if (_editMouseDown) {
                    _editMouseDown = false;
                    this.UpdateFrame(x, y);
                    if (_isDraggingItem) {
                        _isDraggingItem = false;
                        if (_originalItemIndex != -1) {
                            ResizeDelegate.EndDraggingFlowLayoutEditItem(_originalItemIndex, _currentItemIndex);
                        }
                    }
                    else {
                        // The starting size lets the delegate compare the old and new block sizes.
                        ResizeDelegate.EndResizingFlowLayoutEditItem(_currentItemIndex, _startWidth, _startHeight);
                    }
                    if (_currentItemIndex != -1) {
                        CalculateAndSetFrame(_currentItemIndex);
                        this.UpdateResizeHandle(true);
                    }
                }
                return true;
            }
            return false;
        }

        public int GetSelectedIndex()
        {
            return _currentItemIndex;
        }

        public void HideResizeHandle()
        {
            // -1 tells ResizeDelegate that no item is selected.
            ResizeDelegate.UpdateReizerStates(false, false, false, -1);
            _frameX = _frameY = _frameW = _frameH = -1;
            this.UpdateResizeHandle(false);
        }

        /// <summary>
        /// Selects the item, rebuilds its frame and caches its resize and move permissions;
        /// EditDelegate must be set.
        /// </summary>
        public void ShowResizeHandle(int index)
        {
            _currentItemIndex = index;
            _mouseDownIndex = index;
            this.CalculateAndSetFrame(index);

            _canResize = EditDelegate.IsFlowLayoutItemResizable(_flowLayout, index);
            _canDrag = EditDelegate.IsFlowLayoutItemMovable(_flowLayout, index);

            ResizeDelegate.UpdateReizerStates(_canDrag, _canResize, true, index);
            this.UpdateResizeHandle(false);
        }

        /// <summary>
        /// Grid to pixels: with 50 by 40 blocks, an item at column 2, row 1, 3 wide and 2 high
        /// gives frame (100, 40, 150, 80).
        /// </summary>
        private void CalculateAndSetFrame(int index)
        {
            double bWidth = _definition.ResolveUISingleBlockWidth();
            double bHeight = _definition.ResolveUISingleBlockHeight();
            FlowlayoutItemInfo info = (FlowlayoutItemInfo)_definition.Items[index];
            _frameW = bWidth * info.Width;
            _frameH = bHeight * info.Height;
            _frameX = bWidth * info.Column;
            _frameY = bHeight * info.Row;
        }

        private void UpdateResizeHandle(bool animate)
        {
            ResizeDelegate.RefreshChildren(_frameX, _frameY, _frameW, _frameH, animate);
        }

        /// <summary>
        /// Truncates to a block index, so x 120, y 90 with 50 by 40 blocks hits block (2, 2);
        /// callers treat -1 as no item.
        /// </summary>
        private int ResolveItemIndexForPoint(double x, double y)
        {
            double bWidth = _definition.ResolveUISingleBlockWidth();
            double bHeight = _definition.ResolveUISingleBlockHeight();
            int i = (int)(x / bWidth);
            int j = (int)(y / bHeight);
            return _definition.ResolveItemAtBlock(i, j);
        }

        /// <summary>
        /// Sets _mouseDownIndex first so HandleClick's same-item check passes, then clicks the
        /// item's centre.
        /// </summary>
        public void TriggerClick(FlowLayoutItemView item)
        {
            if (null != item) {
                this._mouseDownIndex = item.Info.Index;
                this.HandleClick(item.CurrentX + item.CurrentWidth / 2.0, item.CurrentY + item.CurrentHeight / 2.0);
            }
        }

        /// <summary>
        /// Outside edit mode a click counts only if it lands on the item that was pressed, and the
        /// point is translated into that item view's coordinates. In edit mode a click that did not
        /// begin on a handle selects the clicked item, or only resets the selection index on empty
        /// space.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            if (_definition != null && !IsEditable && ItemDelegate != null) {
                int clickItemIndex = this.ResolveItemIndexForPoint(x, y);
                if (clickItemIndex != -1) {
                    if (clickItemIndex == _mouseDownIndex) {
                        FlowLayoutItemView view = _flowLayout.GetVisibleCell(clickItemIndex);
                        if (null != view) {
                            Point p = this.TranslatePoint(new Point(x, y), view);
                            ItemDelegate.ItemClickedAtPoint(_flowLayout, clickItemIndex, p.X, p.Y);
                            _flowLayout.ElementInContainerGotManualFocus(view);
                        }
                    }
                }
            }
            else if (_definition != null && IsEditable) {

                int clickItemIndex = this.ResolveItemIndexForPoint(x, y);
                if (_lastMouseDownLocation == FlowLayoutResizeHandleLocation.None) {
                    if (clickItemIndex != -1) {
                        FlowLayoutItemView view = _flowLayout.GetVisibleCell(clickItemIndex);
                        if (null != view) {
                            _flowLayout.ElementInContainerGotManualFocus(view);
                        }
                        ShowResizeHandle(clickItemIndex);
                        NotifyUpdate(false);
                    }
                    else {
                        _currentItemIndex = -1;
                    }
                }
            }
        }

        /// <summary>
        /// Three hit squares of MediumHitSize, truncated to whole pixels, centred on the right edge
        /// midpoint, the bottom edge midpoint and the bottom-right corner, tested in that order so
        /// overlaps prefer Right, then Bottom. With frame (100, 40, 150, 80) and size 20, Right
        /// starts at (240, 70), Bottom at (165, 110) and BottomRight at (240, 110).
        /// </summary>
        private FlowLayoutResizeHandleLocation ResolveLocation(double x, double y)
        {
            if (!ResizeDelegate.CanResize()) {
                return FlowLayoutResizeHandleLocation.None;
            }

            double hitSize = (int)CurrentTheme.MediumHitSize;

            double r_x = _frameX + _frameW - hitSize / 2;
            double b_y = _frameY + _frameH - hitSize / 2;

            double half_y = _frameY + _frameH / 2 - hitSize / 2;
            double half_x = _frameX + _frameW / 2 - hitSize / 2;

            FlowLayoutResizeHandleLocation location = FlowLayoutResizeHandleLocation.None;


            if (CPMathUtility.RectContainsPoint(r_x, half_y, (double)hitSize, (double)hitSize, x, y)) {
                location = FlowLayoutResizeHandleLocation.Right;
            }
            else if (CPMathUtility.RectContainsPoint(half_x, b_y, (double)hitSize, (double)hitSize, x, y)) {
                location = FlowLayoutResizeHandleLocation.Bottom;
            }
            else if (CPMathUtility.RectContainsPoint(r_x, b_y, (double)hitSize, (double)hitSize, x, y)) {
                location = FlowLayoutResizeHandleLocation.BottomRight;
            }
            return location;
        }
        /// <summary>
        /// Handle moves change the size from the start frame; a body move relocates the frame and
        /// may reorder items.
        /// </summary>
        private void UpdateFrame(double x, double y)
        {
            switch (_currentLocation) {
                case FlowLayoutResizeHandleLocation.Right:
                    if (this._canResize) {
                        double diffX = x - _startDragX;
                        NotifyOfNewSize(_startFrameW + diffX, _frameH);
                    }
                    break;
                case FlowLayoutResizeHandleLocation.Bottom:
                    if (this._canResize) {
                        double diffY = y - _startDragY;
                        NotifyOfNewSize(_frameW, _startFrameH + diffY);
                    }
                    break;
                case FlowLayoutResizeHandleLocation.BottomRight:
                    if (this._canResize) {
                        double diffX = x - _startDragX;
                        double diffY = y - _startDragY;
                        NotifyOfNewSize(_startFrameW + diffX, _startFrameH + diffY);
                    }
                    break;
                case FlowLayoutResizeHandleLocation.None:
                    if (this._canDrag) {
                        double diffX = x - _startDragX;
                        double diffY = y - _startDragY;
                        bool isDraggingStart = false;
                        if (_isDraggingItem == false) {
                            isDraggingStart = true;
                            this._isDraggingItem = true;
                            ResizeDelegate.StartDraggingFlowLayoutEditItem();
                        }
                        // The origin works out to start frame plus pointer travel: start frame x
                        // 100, press at 130, pointer at 190 gives x 160.
                        double anchorDiffX = _startFrameX - _startDragX;
                        double anchorDiffY = _startFrameY - _startDragY;
                        NotifyOfNewLocation(_startDragX + diffX + anchorDiffX, _startDragY + diffY + anchorDiffY, x, y, isDraggingStart);
                    }
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Never smaller than one block; pixels become blocks by rounding up, so 120 px over 50 px
        /// blocks asks for 3 blocks, which the delegate may change. The definition is updated only
        /// when the block size really changes.
        /// </summary>
        private void NotifyOfNewSize(double w, double h)
        {
            double bWidth = (double)_definition.ResolveUISingleBlockWidth();
            double bHeight = (double)_definition.ResolveUISingleBlockHeight();
            if (w < bWidth) {
                w = bWidth;
            }
            if (h < bHeight) {
                h = bHeight;
            }
            _frameW = w;
            _frameH = h;
            FlowlayoutItemInfo info = (FlowlayoutItemInfo)_definition.Items[_currentItemIndex];

            int oldWidth = info.Width;
            int oldHeight = info.Height;
            // Height is resolved before width, each through EditDelegate.
            info.Height = EditDelegate.NewHeightForFlowLayoutItem(_flowLayout, (int)Math.Ceiling(h / (double)bHeight), _currentItemIndex);
            info.Width = EditDelegate.NewWidthForFlowLayoutItem(_flowLayout, (int)Math.Ceiling(w / (double)bWidth), _currentItemIndex);
            bool isDirty = ((oldWidth != info.Width) || !(oldHeight == info.Height));
            if (isDirty) {
                _definition.Update(isDirty);
                this.UpdateResizeHandle(false);
            }
        }

        private void NotifyUpdate(bool isDirty)
        {
            _definition.Update(isDirty);
            this.UpdateResizeHandle(isDirty);
        }

        /// <summary>
        /// The frame follows the pointer freely while the target index comes from the pointer
        /// position; if the delegate accepts a new index, the item is moved in the list and
        /// ResizeDelegate learns the new index. The handle animates on a reorder or on the first
        /// move of a drag.
        /// </summary>
        private void NotifyOfNewLocation(double x, double y, double dragX, double dragY, bool animateHandle)
        {
            _frameX = x;
            _frameY = y;

            int newIndex = CalculateNewIndexLocation(dragX, dragY);
            bool isDirty = false;
            if (newIndex != _currentItemIndex) {
                int oldIndex = _currentItemIndex;
                _mouseDownIndex = _currentItemIndex = EditDelegate.MoveFlowLayoutItemTo(_flowLayout, _currentItemIndex, newIndex);
                if (oldIndex != _currentItemIndex) {
                    FlowlayoutItemInfo info = (FlowlayoutItemInfo)_definition.Items[oldIndex];
                    isDirty = true;
                    _definition.Items.RemoveAt(oldIndex);
                    _definition.Items.Insert(_currentItemIndex, info);
                    
                    ResizeDelegate.StartEditingItem(_currentItemIndex, _currentLocation);

                }
            }
            NotifyUpdate(isDirty || animateHandle);

        }

        /// <summary>
        /// Chooses where the dragged item would go relative to the item under the pointer, from
        /// which half of that item the pointer block is in and how its neighbours sit. If the
        /// pointer is on no item or on the dragged item, the current index is kept.
        /// </summary>
        private int CalculateNewIndexLocation(double x, double y)
        {

            double bWidth = (double)_definition.ResolveUISingleBlockWidth();
            double bHeight = (double)_definition.ResolveUISingleBlockHeight();
            int i = (int)(x / bWidth);
            int j = (int)(y / bHeight);
            int item = _definition.ResolveItemAtBlock(i, j);
            int newItem = _currentItemIndex;
            if (item != _currentItemIndex && item != -1) {

                FlowlayoutItemInfo info = (FlowlayoutItemInfo)_definition.Items[item];
                // Block indices are compared with the midpoint: for an item at column 2 and 4 wide
                // the midpoint is 4, so blocks 2 to 4 count as left and block 5 as right.
                bool left = (i <= (info.Column + info.Width / 2.0));
                bool top = (j <= (info.Row + info.Height / 2.0));
                bool startNewRow = false, startSameRowBefore = false, startSameRowAfter = false, startOtherRowBefore = false;

                // startNewRow: the target begins a row; startSameRowBefore: the previous item lies
                // to its left.
                if (item > 0) {
                    FlowlayoutItemInfo preV = (FlowlayoutItemInfo)_definition.Items[item - 1];
                    startNewRow = (preV.Row < info.Row);
                    startSameRowBefore = (preV.Column < info.Column);
                }

                    int c = _definition.Items.Count;
                // startOtherRowBefore: the target ends its row; startSameRowAfter: the next item
                // lies to its right.
                if (item < (c - 1)) {
                    FlowlayoutItemInfo postV = (FlowlayoutItemInfo)_definition.Items[item + 1];
                    startOtherRowBefore = (postV.Row > info.Row);
                    startSameRowAfter = (postV.Column > info.Column);
                }

                if (left && top) {
                    newItem = item;
                }
                else if (left && !top) {
                    if (startSameRowBefore) {
                        newItem = item;
                    }
                    else if (startOtherRowBefore && _currentItemIndex > item) {
                        if (item < (c - 1)) {
                            newItem = item + 1;
                        }
                    }
                    else {
                        newItem = item;
                    }
                }
                else if (!left && top) {
                    if (startSameRowAfter && _currentItemIndex > item) {
                        if (item < (c - 1)) {
                            newItem = item + 1;
                        }
                    }
                    else if (startNewRow) {
                        newItem = item;
                    }
                    else if (startOtherRowBefore && _currentItemIndex > item && item < (c - 1)) {
                        newItem = item + 1;
                    }
                }
                else if (!left && !top) {
                    // Past the centre of the target, an item coming from a later index goes after
                    // it; one from an earlier index stays where it is.
                    if (_currentItemIndex > item) {
                        if (item < (c - 1)) {
                            newItem = item + 1;
                        }
                    }
                }
            }

            return newItem;
        }

        /// <summary>
        /// Nothing in this view zooms.
        /// </summary>
        public CPViewBase ViewForZoomingInScrollView (CPScrollViewBase scrollView)
        {
            return null;
        }

        public void ScrollViewDidZoom (CPScrollViewBase scrollView)
        {}

        public void ScrollViewDidScroll (CPScrollViewBase scrollView)
        {}

        public void ScrollViewDidEndDragging (CPScrollViewBase scrollView, bool decelerate)
        {}

        public void ScrollViewDidEndScrollingAnimation (CPScrollViewBase scrollView)
        {}

        public void ScrollViewWillBeginDecelerating(CPScrollViewBase scrollView)
        {}

        /// <summary>
        /// In maximized mode, once paging settles, reports the index of the item shown at visible
        /// cell 0, if there is one and someone listens.
        /// </summary>
        public void ScrollViewDidEndDecelerating(CPScrollViewBase scrollView)
        {
            if (IsMaximized) {
                FlowLayoutItemView item = _flowLayout.GetVisibleCell(0);
                if (null != item && null != _flowLayout.MaximizedIndexChanged) {
                    _flowLayout.MaximizedIndexChanged(item.Info.Index);
                }
            }
        }

        public void ScrollViewDidEndZooming (CPScrollViewBase scrollView, CPViewBase view, float scale)
        {}
    }
}
