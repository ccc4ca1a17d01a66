/*
 * Implements a grid cell view that draws optional edge borders with shadow strips, pushes assigned
 * data through a fixed setup pipeline, runs an edit mode with commit-or-prompt exit, shows
 * overflow popups, and drives drag, drop and reorder gestures. A drag begins when a delayed press
 * or a mouse move passes HandleStartDrag, continues through ReorderMove while a
 * CPReorderCellPopupManager popup carries the dragged view, and ends in ReorderEnd through EndDrag
 * or the popup's cancel callback. During a drag the cell rewrites its own Path as the grid moves
 * rows, columns or sections, so the start path it records is what ReorderEnd compares against.
 * Lock, FrameOpacity and the stored frame fields are shared by the drag code, recycling checks and
 * RemeasureCell. Subclasses customise behaviour by overriding the many virtual hooks and flags.
 */
using System;
using Infragistics;
using NativeColor = System.Windows.Media.Color;
using NativePoint = System.Windows.Point;
using NativeKey = System.Windows.Input.Key;

namespace Infragistics
{
    public class CPGridViewCellBase : CPInteractionView
    {
        /// <summary>
        /// Held weakly; receives the data-set, click and overflow-item callbacks.
        /// </summary>
        [WeakAttribute] public CPGridViewCellSetupDelegate SetupCellDelegate;
        /// <summary>
        /// Raised with the cell's Data and its new Path when a non-cancelled drag ends with the
        /// cell at a different path identifier.
        /// </summary>
        public DoubleObjectBlock CellFinishedDragging;
        public CPCellPath Path;
        /// <summary>
        /// Held weakly. Most drag, reorder and remeasure steps do nothing or take a fallback path
        /// while this is null.
        /// </summary>
        [WeakAttribute] public CPGridView GridView;
        public CPCellType CellType;
        /// <summary>
        /// Opacity that RemeasureCell hands to the parent when it re-measures the cell; it is set
        /// to 0 at drag start so the in-grid cell vanishes while the popup shows the dragged view.
        /// </summary>
        public double FrameOpacity;
        public ExecutionBlock KeyboardAction;
        public bool IsCloneDraggingCell;
        /// <summary>
        /// While true CanBeRecycled refuses recycling; it is set during drags and reset to
        /// AlwaysKeepCellLocked afterwards.
        /// </summary>
        public bool Lock;
        /// <summary>
        /// Last frame given to StoreFrame; RemeasureCell reuses these four values, and ReorderEnd
        /// reads FrameX to detect a cell dragged off the left edge.
        /// </summary>
        public double FrameX;
        public double FrameY;
        public double FrameW;
        public double FrameH;

        /// <summary>
        /// Static texts for the invalid-value prompt in ExitEditMode, shared by every cell
        /// instance.
        /// </summary>
        public static string EditModeInvalidValueTitle = "Invalid Value";
        public static string EditModeInvalidValueText = "The current value is not valid. Do you want to stay in the cell and correct it?";
        public static string EditModeInvalidValueConfirmText = "Stay in cell";
        public static string EditModeInvalidValueCancelText = "Discard changes";

        // Private members

        private string _identifier;

        private CPViewBase _leftBorder;
        private CPViewBase _rightBorder;
        private CPViewBase _leftBorderShadow;
        private CPViewBase _rightBorderShadow;
        private CPViewBase _bottomBorder;
        private CPViewBase _bottomBorderShadow;
        private CPViewBase _topBorder;
        private CPViewBase _topBorderShadow;

        /// <summary>
        /// Thickness of every border line; shadow strips are twice this value.
        /// </summary>
        private double _cellBorderWidth;

        [WeakAttribute] private object _data;
        private string _popupId;
        private bool _isSelected;
        /// <summary>
        /// Id of the open invalid-value prompt, checked so a second exit attempt does not stack
        /// another prompt.
        /// </summary>
        private string _exitEditModePopupId;

        /// <summary>
        /// Id of the popup carrying the dragged view; non-null from ReorderStart until ReorderEnd
        /// or Cleanup clears it.
        /// </summary>
        private string _reorderPopupId;

        /// <summary>
        /// Path and identifier captured at drag start; ReorderEnd compares the identifier with the
        /// current Path to see whether the cell moved, and Reorder uses the path to move it back.
        /// </summary>
        private string _startDragPathIdentifier;
        private CPCellPath _startDragPath;

        private bool _isCellDragging;
        private bool _isReordering;

        /// <summary>
        /// Set by CancelDrag so later mouse moves are swallowed until the pointer is released.
        /// </summary>
        private bool _inCancelledDragMode;
        /// <summary>
        /// Records whether a grid existed at drag start, so ReorderMove can abort if the cell was
        /// detached mid-drag.
        /// </summary>
        private bool _hadGridWhenStartedDrag;

        private double _currentDragScrollYPos;
        private double _currentDragScrollXPos;

        /// <summary>
        /// True while the pointer is outside the droppable target, so the leave haptic fires once
        /// per exit instead of on every move.
        /// </summary>
        private bool _isCurrentlyOutsideReordering;

        /// <summary>
        /// Created lazily on the first scroll check and unloaded at drag end or cleanup.
        /// </summary>
        private CPAutoScrollHelper _autoScrollHelper;

        /// <summary>
        /// Backing value that Lock is restored to after a drag.
        /// </summary>
        private bool _cellIsAlwaysLocked;

        public CPGridViewCellBase(string contextId, string identifier)
            : base(contextId)
        {
            SetupCellInternal(identifier);
        }

        private void SetupCellInternal(string identifier)
        {
            UIUtility.SetAccessibilityName(this, identifier);

            FrameOpacity = 1;
            _identifier = identifier;
            // Border thickness starts from 1 passed through NativeUIUtility's Densify, so every
            // border and shadow width scales with it.
            _cellBorderWidth = NativeUIUtility.Utility().Densify(1);
            CapturesTabFocus = false;
        }

        public override void Setup()
        {
            base.Setup();

            PreferredCursor = CPCursors.Default;
        }

        public virtual bool CapturesFocus()
        {
            return true;
        }

        /// <summary>
        /// A locked cell (for example one being dragged) or one in edit mode must keep its
        /// identity, so it is reported as not reusable.
        /// </summary>
        public virtual bool CanBeRecycled()
        {
            if (Lock)
            {
                return false;
            }
            if (IsInEditMode)
            {
                return false;
            }
            return true;
        }

        public override void SetBackgroundColor(NativeColor color)
        {
            base.SetBackgroundColor(color);
        }

        public string Identifier
        {
            get { return _identifier; }
        }

        public string UniqueId { get; set; }


        public double CellBorderWidth
        {
            get
            {
                return _cellBorderWidth;
            }
            set
            {
                _cellBorderWidth = value;
            }
        }

        public bool CapturesTabFocus { get; set; }

        /// <summary>
        /// Creates the border view on first use and only recolours it afterwards, so repeated calls
        /// never add duplicate subviews. The shadow is the same colour with alpha 20 applied; once
        /// created it stays, and SizeChanged then shifts the border inward to make room.
        /// </summary>
        public void ShowLeftBorder(int color, bool includeShadow)
        {
            if (_leftBorder == null)
            {
                _leftBorder = new CPViewBase(ContextId);
                AddSubview(_leftBorder);
            }
            _leftBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));



            if (includeShadow)
            {
                if (_leftBorderShadow == null)
                {
                    _leftBorderShadow = new CPViewBase(ContextId);
                    AddSubview(_leftBorderShadow);
                }

                _leftBorderShadow.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.ApplyAlphaToColor(20, color)));
            }
        }

        public void ShowBottomBorder(int color, bool includeShadow)
        {
            if (_bottomBorder == null)
            {
                _bottomBorder = new CPViewBase(ContextId);
                AddSubview(_bottomBorder);
            }
            _bottomBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));


            if (includeShadow)
            {
                if (_bottomBorderShadow == null)
                {
                    _bottomBorderShadow = new CPViewBase(ContextId);
                    AddSubview(_bottomBorderShadow);
                }

                _bottomBorderShadow.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.ApplyAlphaToColor(20, color)));
            }
        }

        public void ShowTopBorder(int color, bool includeShadow)
        {
            if (_topBorder == null)
            {
                _topBorder = new CPViewBase(ContextId);
                AddSubview(_topBorder);
            }
            _topBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));

            if (includeShadow)
            {
                if (_topBorderShadow == null)
                {
                    _topBorderShadow = new CPViewBase(ContextId);
                    AddSubview(_topBorderShadow);
                }

                _topBorderShadow.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.ApplyAlphaToColor(20, color)));
            }
        }

        public void ShowRightBorder(int color, bool includeShadow)
        {
            if (_rightBorder == null)
            {
                _rightBorder = new CPViewBase(ContextId);
                AddSubview(_rightBorder);
            }
            _rightBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));

            if (includeShadow)
            {
                if (_rightBorderShadow == null)
                {
                    _rightBorderShadow = new CPViewBase(ContextId);
                    AddSubview(_rightBorderShadow);
                }

                _rightBorderShadow.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.ApplyAlphaToColor(20, color)));
            }
        }

        /// <summary>
        /// Adopts the grid's container id as this cell's parent container id; nothing changes when
        /// no grid is assigned.
        /// </summary>
        public virtual void OnAttached()
        {
            if (GridView != null)
            {
                ParentContainerId = GridView.GetContainerId();
            }
        }

        /// <summary>
        /// Tears down transient UI in order: the cell popup, focus, then Cleanup (which cancels any
        /// edit and ends reorder state), and finally the tooltip.
        /// </summary>
        public virtual void OnDetached()
        {
            ClosePopup(false);
            ElementLostFocus();

            Cleanup();

            HideTooltip();
        }

        public void ForceCellCleanup()
        {
            Cleanup();
        }

        /// <summary>
        /// Exits edit mode with cancel set, so uncommitted edits are discarded without a prompt. It
        /// then closes any reorder popup, releases the auto-scroll helper and resets interaction
        /// state so a recycled cell starts fresh.
        /// </summary>
        protected virtual void Cleanup()
        {
            ExitEditMode(true, false);

            if (this._reorderPopupId != null)
            {
                CPPopupManager.Manager(this.ContextId).ClosePopup(_reorderPopupId, false);
                this._reorderPopupId = null;
            }

            if (_autoScrollHelper != null)
            {
                _autoScrollHelper.Unload();
                _autoScrollHelper = null;
            }

            ClosePopup(false);

            ResetInteractionStates();
        }

        public override void Unload()
        {
            base.Unload();

            Cleanup();
        }

        /// <summary>
        /// A frame change means the cell is moving, so an open tooltip is hidden before the new
        /// frame is stored for RemeasureCell.
        /// </summary>
        public virtual void StoreFrame(double x, double y, double w, double h)
        {
            HideTooltip();

            FrameX = x;
            FrameY = y;
            FrameW = w;
            FrameH = h;
        }

        // Cell Data
        public object Data
        {
            get
            {
                return _data;
            }
            // Assigning runs the pipeline BeforeSettingNewData, store, DataSet (which notifies the
            // setup delegate), then LayoutCell unless a subclass turns that off. Assigning the
            // same object again, as InvalidateData and RefreshData do, reruns the whole pipeline.
            set
            {
                BeforeSettingNewData();
                _data = value;
                DataSet();
                if (ShouldLayoutCellinDataSet)
                {
                    LayoutCell();
                }
            }
        }

        public virtual void InvalidateData()
        {
            Data = Data;
        }

        protected virtual bool ShouldLayoutCellinDataSet
        {
            get { return true; }
        }

        protected virtual void BeforeSettingNewData()
        {

        }

        protected virtual void DataSet()
        {
            if (SetupCellDelegate != null)
            {
                SetupCellDelegate.CellDataSet(this);
            }
        }


        /// <summary>
        /// The overflow block wins only if it adds at least one item; an empty list falls through
        /// to the setup delegate, and null is returned when neither exists.
        /// </summary>
        protected virtual CPList ResolvePopupItems()
        {
            if (ProvideOverflowItemsBlock != null)
            {
                var cellOverflowItems = new CPList();
                this.ProvideOverflowItemsBlock(cellOverflowItems);
                if (cellOverflowItems.Count > 0)
                {
                    return cellOverflowItems;
                }
            }
            if (this.SetupCellDelegate != null)
            {
                return this.SetupCellDelegate.CellResolveOverflowItems(this);
            }
            return null;
        }

        public ListBlock ProvideOverflowItemsBlock { get; set; }

        protected virtual string ResolvePopupTitle()
        {
            return null;
        }

        public virtual void LayoutCell()
        {
            TriggerSizeChanged();
        }

        /// <summary>
        /// Lays out each created border inside the cell. With width b=1 and w=100, a right border
        /// with shadow sits at x=97 and its shadow covers x=98 to 100; without shadow the border
        /// sits at x=99. A left border with shadow moves to x=2 behind a shadow at 0 to 2. The
        /// bottom border sits 3b above h when shadowed, with its shadow placed at y=h. The top
        /// border stays at 0 with its shadow just below, at y=b.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            var hasRightShadow = _rightBorderShadow != null;
            var hasLeftShadow = _leftBorderShadow != null;
            var hasBottomShadow = _bottomBorderShadow != null;
            var hasTopShadow = _topBorderShadow != null;

            if (_rightBorder != null)
            {
                var x = hasRightShadow ? w - _cellBorderWidth * 3 : w - _cellBorderWidth; 
                MeasureView(_rightBorder, x, 0, _cellBorderWidth, h); 
                if (hasRightShadow)
                {
                    MeasureView(_rightBorderShadow, w - _cellBorderWidth * 2, 0, _cellBorderWidth * 2, h);
                }
            }
            if (_leftBorder != null)
            {
                var x = hasLeftShadow ? _cellBorderWidth * 2 : 0;
              
                MeasureView(_leftBorder, x, 0, _cellBorderWidth, h);

                if (hasLeftShadow)
                {
                    MeasureView(_leftBorderShadow, 0, 0, _cellBorderWidth * 2, h);
                }
            }
            if (_bottomBorder != null)
            {
                var y = h - (hasBottomShadow ? _cellBorderWidth * 3 : _cellBorderWidth); 
                MeasureView(_bottomBorder, 0, y, w, _cellBorderWidth); 

                if (hasBottomShadow)
                {
                    MeasureView(_bottomBorderShadow, 0, h, w, _cellBorderWidth * 2);
                }
            }
            if (_topBorder != null)
            {
                MeasureView(_topBorder, 0, 0, w, _cellBorderWidth);

                if (hasTopShadow)
                {
                    MeasureView(_topBorderShadow, 0, _cellBorderWidth, w, _cellBorderWidth * 2);
                }
            }
        }


        /// <summary>
        /// Items are resolved, grouped by the popup manager, then shown; an empty or null result
        /// shows nothing.
        /// </summary>
        public void ShowPopup(CPViewBase pointerView)
        {
            CPList items = ResolvePopupItems();

            items = CPPopupManager.Manager(ContextId).PrepareListWithGroups(items);

            ShowPopup(pointerView, items);
        }

        /// <summary>
        /// Any earlier popup is closed first, so a cell owns at most one through _popupId. The
        /// popup is anchored at pointerView with the highlight view, and its close callback runs
        /// ClosePopup(true). List popups also get CanOptionKeyClosePopup. The new id is returned,
        /// or null when there are no items.
        /// </summary>
        public string ShowPopup(CPViewBase pointerView, CPList items)
        {
            ClosePopup(false);

            if (items != null && items.Count > 0)
            {
                _popupId = CPPopupManager.ShowList(pointerView, ResolvePopupHightlightView(), items, CPPopupPosition.Auto, ResolvePopupTitle(), new ExecutionBlock(() => { ClosePopup(true); }));

                CPPopupManagerBase popupManager = CPPopupManager.Manager(ContextId).GetPopupManagerById(_popupId);

                if (popupManager is CPPopupListManager) {
                    ((CPPopupListManager)popupManager).CanOptionKeyClosePopup = true;
                }

                return _popupId;
            }

            return null;
        }

        /// <summary>
        /// An explicitly set override highlight view takes precedence over the virtual default,
        /// which is the cell itself.
        /// </summary>
        CPViewBase ResolvePopupHightlightView()
        {
            if (OverridePopupHighlightView != null)
            {
                return OverridePopupHighlightView;
            }
            return PopupHightlightView;
        }

        public CPViewBase OverridePopupHighlightView { get; set; }

        protected virtual CPViewBase PopupHightlightView
        {
            get { return this; }
        }


        /// <summary>
        /// Clearing the id after closing keeps later calls harmless and lets ShowPopup start clean.
        /// </summary>
        public void ClosePopup(bool animate)
        {
            if (_popupId != null)
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_popupId, animate);
                _popupId = null;
            }
        }

        /// <summary>
        /// The base click handling runs first, then the setup delegate is told about the click.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);

            if (this.SetupCellDelegate != null)
            {
                this.SetupCellDelegate.CellClicked(this);
            }
        }

        public void SetSelected(bool select, bool animated)
        {
            if (select)
            {
                UpdateSelected(animated);
            }
            else
            {
                UpdateNotSelected(animated);
            }
        }

        public virtual void OnUnselected()
        {

        }

        public virtual void OnSelected()
        {

        }

        public bool IsSelected
        {
            get { return _isSelected; }
        }

        /// <summary>
        /// The flag is set before the hook runs, so IsSelected is already true inside OnSelected.
        /// When animated, the hook runs as the block of an animation lasting the theme's duration.
        /// </summary>
        void UpdateSelected(bool animated)
        {
            _isSelected = true;

            if (animated)
            {
                Animate(CurrentTheme.AnimationDuration, new ExecutionBlock(() => { OnSelected(); }), null);
            }
            else
            {
                OnSelected();
            }
        }

        public bool IsInEditMode
        {
            get;
            private set;
        }

        public virtual bool SupportsEditMode
        {
            get { return false; }
        }

        /// <summary>
        /// Returns true when the cell ends up in edit mode. If the grid already edits this path it
        /// succeeds at once; if another cell is editing, that cell is asked to exit with commit and
        /// the option to stay, and a refusal (for example an invalid value prompt) blocks entry
        /// here.
        /// </summary>
        public bool EnterEditMode()
        {
            if (!SupportsEditMode)
            {
                return false;
            }

            var editCellPath = GridView?.EditCellPath;
            if (GridView != null && editCellPath != null)
            {
                if (GridView.IsInEditMode(Path))
                {
                    return true;
                }

                if (!GridView.ExitEditMode(false, true))
                {
                    return false;
                }
            }

            return InitIsInEditMode(true);
        }

        protected virtual void SetFocusToCellEditor() { }

        /// <summary>
        /// Returns true once the cell is out of edit mode. With cancel the commit is skipped.
        /// Otherwise an open prompt returns false, and a failed commit with canStayInEditMode opens
        /// an Ask prompt whose handlers refocus the editor, discard via a cancelling exit, or clear
        /// the stored prompt id, and returns false. A failed commit without canStayInEditMode still
        /// exits.
        /// </summary>
        public bool ExitEditMode(bool cancel, bool canStayInEditMode)
        {
            if (!IsInEditMode)
            {
                return true;
            }

            if (!cancel)
            {
                if (CPPopupManager.Manager(ContextId).IsPopupOpen(_exitEditModePopupId))
                {
                    return false;
                }

                if (!CommitEditValue() && canStayInEditMode)
                {
                    _exitEditModePopupId = CPPopupManager.Ask(this, EditModeInvalidValueTitle, EditModeInvalidValueText, EditModeInvalidValueConfirmText, EditModeInvalidValueCancelText, CurrentTheme.AccentColorTextOnly.Native,
                        null,
                        new ObjectBlock((object o) => {
                            SetFocusToCellEditor();
                        }), 
                        new ObjectBlock((object o) => {
                            ExitEditMode(true, false);
                        }),
                        new ObjectBlock((object o) => {
                            _exitEditModePopupId = null;
                        }));

                    return false;
                }
            }

            CPPopupManager.Manager(ContextId).ClosePopup(_exitEditModePopupId, false);

            return InitIsInEditMode(false);
        }

        protected virtual bool CommitEditValue()
        {
            return true;
        }

        /// <summary>
        /// Hooks fire only on a real transition, so repeated enter or exit calls do not re-run
        /// OnEnteredEditMode or OnExitedEditMode.
        /// </summary>
        private bool InitIsInEditMode(bool value)
        {
            if (value == IsInEditMode)
            {
                return IsInEditMode;
            }

            IsInEditMode = value;

            if (value)
            {
                OnEnteredEditMode();
            }
            else
            {
                OnExitedEditMode();
            }

            return IsInEditMode;
        }

        protected virtual void OnEnteredEditMode()
        {
            if (GridView != null)
            {
                GridView.SetEditCellPath(Path);
            }
        }

        protected virtual void OnExitedEditMode()
        {
            // Clears the grid's edit path only if it still names this cell, so a cell that has
            // already taken over editing keeps its path.
            if (GridView != null && Path != null && Path.IsCellEqual(GridView.EditCellPath))
            {
                GridView.SetEditCellPath(null);
            }
        }

        protected virtual double SubviewOpacity
        {
            get { return ResolveOpacity(1, false); }
        }

        void UpdateNotSelected(bool animated)
        {
            _isSelected = false;

            if (animated)
            {
                Animate(CurrentTheme.AnimationDuration, new ExecutionBlock(() => { OnUnselected(); }), null);
            }
            else
            {
                OnUnselected();
            }
        }

        public virtual bool CellLocationChangedInViewport(double xPercent, double yPercent, double x, double y, double w, double h)
        {
            return false;
        }

        public virtual CPGridViewCellBase Clone()
        {
            return null;
        }

        public ObjectBlock ClonedCallback { get; set; }

        /// <summary>
        /// Default calls finished at once, so StartReordering runs synchronously; an override can
        /// delay it, for example until an animation completes.
        /// </summary>
        protected virtual void DragStarted(ExecutionBlock finished)
        {
            finished();
        }

        protected virtual void BeforeDragStarts()
        {

        }

        /// <summary>
        /// Locks the cell, records whether a grid exists, runs the pre-drag hook, and converts the
        /// press point from handle to cell coordinates. It then opens the reorder popup, whose
        /// cancel callback is CancelDrag and whose close notification remeasures the cell. With a
        /// grid it captures the start path when reordering is supported and hides the in-grid cell
        /// by zeroing FrameOpacity. A haptic fires before DragStarted.
        /// </summary>
        protected virtual void ReorderStart(double x, double y, CPViewBase reorderHandle)
        {
            Lock = true;

            _hadGridWhenStartedDrag = GridView != null;

            BeforeDragStarts();

            NativePoint p = reorderHandle.TranslatePoint(new NativePoint(x, y), this);
            _reorderPopupId = CPPopupManager.ShowPopup(this, new CPReorderCellPopupManager(this, ResolveDraggableArea(), SnapDraggingInDraggableView, this.DropRegistryKeys, p.X, p.Y, new ExecutionBlock(() => { CancelDrag(); })));
            CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(_reorderPopupId, new ExecutionBlock(() => { DragPopupClosed(); }));

            if (GridView != null)
            {
                if (SupportsReordering)
                {
                    _startDragPath = Path.Copy();
                    _startDragPathIdentifier = Path.Identifier;
                }

                FrameOpacity = 0;
                RemeasureCell();
            }

            NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragStart);

            DragStarted(new ExecutionBlock(() => { StartReordering(); }));
        }

        /// <summary>
        /// The dragged view is a clone of this cell supplied by Clone, flagged as the dragging
        /// clone and passed to ClonedCallback before being returned.
        /// </summary>
        public virtual CPView ResolveDraggingView()
        {
            var cell = Clone();
            cell.IsCloneDraggingCell = true;

            if (ClonedCallback != null)
            {
                ClonedCallback(cell);
            }

            return cell;
        }

        public virtual double ResolveDraggingViewWidth(CPView view)
        {
            return CurrentWidth;
        }

        public virtual double ResolveDraggingViewHeight(CPView view)
        {
            return CurrentHeight;
        }

        /// <summary>
        /// Runs when the reorder popup closes, re-applying the stored frame and current
        /// FrameOpacity so the in-grid cell reappears.
        /// </summary>
        void DragPopupClosed()
        {
            RemeasureCell();
        }

        void StartReordering()
        {
            _isReordering = true;
        }

        public virtual double ResolveDraggingViewOpacity
        {
            get { return 1; }
        }

        protected virtual bool HideCellWhileDraggingOutsideDraggableView
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Together with the outside flag this picks the cell's opacity during a drag; the defaults
        /// dim the cell inside the draggable area and show it fully outside.
        /// </summary>
        protected virtual bool HideCellOnlyWhileDraggingInsideDraggableView
        {
            get
            {
                return true;
            }
        }

        protected virtual bool SnapDraggingInDraggableView
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Without reordering support the popup gets no draggable area; otherwise the owning grid
        /// is used.
        /// </summary>
        protected virtual CPGridView ResolveDraggableArea()
        {
            if (SupportsReordering == false)
            {
                return null;
            }

            return GridView;
        }

        public virtual bool SupportSmallDragMode
        {
            get { return false; }
        }

        /// <summary>
        /// Both small dragging dimensions default to CurrentHeight, giving a square.
        /// </summary>
        public virtual double SmallDraggingWidth
        {
            get { return CurrentHeight; }
        }

        public virtual double SmallDraggingHeight
        {
            get { return CurrentHeight; }
        }
        
        protected virtual CPList DropRegistryKeys
        {
            get { return new CPList(); }
        }
        
        /// <summary>
        /// Exposes the protected drop keys of any cell to outside callers.
        /// </summary>
        public static CPList GetCellDropRegistryKeys(CPGridViewCellBase cell)
        {
            return cell.DropRegistryKeys;
        }
        
        protected virtual bool Draggable
        {
            get { return false; }
        }

        protected virtual bool SupportsReordering
        {
            get { return false; }
        }

        /// <summary>
        /// Draggable cells always use delayed press handling, so a short hold can start a drag.
        /// </summary>
        protected override bool UsesMouseDownDelayed
        {
            get
            {
                return Draggable || base.UsesMouseDownDelayed;
            }
        }

        protected override double DelayMouseDuration
        {
            get
            {
                if (!Draggable)
                {
                    return base.DelayMouseDuration;
                }

                // Draggable cells wait 0.15 instead of the base delay before the delayed press
                // handler runs.
                return 0.15;
            }
        }

        /// <summary>
        /// A result of 1 from HandleStartDrag means a drag started and the touch is claimed; any
        /// other value falls back to the base result.
        /// </summary>
        protected override bool HandleTouchDownDelayed(double x, double y)
        {
            var handledBase = base.HandleTouchDownDelayed(x, y);
            var touch = HandleStartDrag(x, y);
            
            switch (touch)
            {
                case 0:
                    return false;

                case 1:
                    return true;

                default:
                    return handledBase;
            }
        }

        protected override bool HandleTouchDown(double x, double y, bool quietly)
        {
            // Preparing the haptic on touch down lets the drag-start haptic in ReorderStart fire
            // promptly.
            if (Draggable)
            {
                NativeUIUtility.Utility().PrepareHaptic(CPHapticType.DragStart);
            }
            return base.HandleTouchDown(x, y, quietly);
        }
        
        protected override bool HandleMouseDownDelayed(double x, double y)
        {
        	return false;
        }
        
        /// <summary>
        /// While dragging or after a cancelled drag every move is consumed so the base handler
        /// never sees it. With the button held, a move may start a drag; when HandleStartDrag
        /// returns -1 the base handler runs.
        /// </summary>
        protected override bool HandleMouseMove(double x, double y)
        {
        	if (_isCellDragging || _inCancelledDragMode)
        	{
        		return true;
        	}
            
        	if (IsMouseDown())
        	{
        		var dragStatus = HandleStartDrag(x, y);
                
        		switch (dragStatus)
        		{
        			case 0:
        				return false;

        			case 1:
        				return true;
        		}
        	}

        	return base.HandleMouseMove(x, y);
        }

        protected override bool HandleTouchUp(double x, double y)
        {
            if (_isCellDragging)
            {
                NativeUIUtility.Utility().EndHaptic();
            }
            return base.HandleTouchUp(x, y);
        }
        
        /// <summary>
        /// Reordering cells may always drag. Otherwise at least one drop key must have a registered
        /// target for this cell's drop content; an empty key list blocks the drag.
        /// </summary>
        protected virtual bool AllowDragToStart(double x, double y)
        {
            if (SupportsReordering)
            {
                return true;
            }

            CPList keys = DropRegistryKeys;
            for (int k = 0; k < keys.Count; k++)
            {
                string key = (string)keys[k];

                if (CPDroppableViewManager.AreThereAnyDropTargets(ContextId, key, ResolveDropContent(key), keys))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Returns 1 when a drag starts and -1 otherwise. Lock is set before the permission check
        /// and restored to AlwaysKeepCellLocked if the drag is refused. _isReordering is set only
        /// when reordering is supported and a grid exists.
        /// </summary>
        int HandleStartDrag(double x, double y)
        {
            if (Draggable)
            {
                Lock = true;

                if (AllowDragToStart(x, y))
                {
                    _isCellDragging = true;
                    _isReordering = SupportsReordering && (GridView != null);
                    ReorderStart(x, y, this);
                    return 1;
                }

                Lock = AlwaysKeepCellLocked;
            }

            return -1;
        }

        /// <summary>
        /// During a drag every move goes to ReorderMove and is reported as handled; otherwise the
        /// base handler decides.
        /// </summary>
        protected override bool HandlePointerMove(double x, double y)
        {
            if (_isCellDragging)
            {
                ReorderMove(x, y, this);
            }
            else
            {
                return base.HandlePointerMove(x, y);
            }
            return true;
        }

        /// <summary>
        /// Releasing the pointer clears the cancelled state and ends any active drag without cancel
        /// before base handling.
        /// </summary>
        protected override bool HandlePointerUp(double x, double y)
        {
            _inCancelledDragMode = false;
            EndDrag(x, y, false);
            return base.HandlePointerUp(x, y);
        }

        /// <summary>
        /// Called by the reorder popup's cancel callback. The flag swallows moves until release,
        /// and EndDrag runs with -1,-1 and cancel set.
        /// </summary>
        void CancelDrag()
        {
            _inCancelledDragMode = true;
            EndDrag(-1, -1, true);
        }

        /// <summary>
        /// Clearing both flags before ReorderEnd makes a second call, such as pointer up after a
        /// cancel, do nothing.
        /// </summary>
        void EndDrag(double x, double y, bool cancel)
        {
            if (_isCellDragging)
            {
                _isCellDragging = false;
                _isReordering = false;
                ReorderEnd(x, y, cancel);
            }
        }

        /// <summary>
        /// The parent re-measures this cell with the frame from StoreFrame and the current
        /// FrameOpacity; without a grid or a CPViewBase parent nothing happens.
        /// </summary>
        void RemeasureCell()
        {
            if (GridView != null)
            {
                var primaryContainer = GetParent() as CPViewBase;
                if (primaryContainer != null)
                {
                    primaryContainer.MeasureView(this, FrameX, FrameY, FrameW, FrameH, FrameOpacity);
                }
            }
        }

        protected virtual bool IsReorderVertical
        {
            get { return true; }
        }

        protected virtual void CheckForVerticalDragMove(double pointWithOffset)
        {
            if (GridView != null)
            {
                var dragOverCell = GridView.CellAtPoint(0, pointWithOffset);
                Reorder(dragOverCell);
            }
        }

        /// <summary>
        /// When the cell is narrower than the hovered cell, a swap waits until the point passes the
        /// hovered cell's far edge by this cell's width. With hovered x=100, width 200 and this
        /// width 80, moving left gives leftLimit 180, so 190 is ignored and 170 reorders; moving
        /// right gives rightLimit 220, so 210 is ignored and 230 reorders.
        /// </summary>
        protected virtual void CheckForHorizontalDragMove(double pointWithOffset)
        {
            CPGridView grid = GridView;
            if (grid != null)
            {
                var dragOverCell = grid.CellAtPoint(pointWithOffset, 0);
                CPGridViewCellBase overCell = grid.CellAtPath(dragOverCell);
                if (overCell != null)
                {
                    double h = overCell.CurrentWidth;
                    if (CurrentWidth < h)
                    {
                        double y = overCell.CurrentX;
                        if (dragOverCell.ColumnIndex < Path.ColumnIndex)
                        {
                            double leftLimit = y + CurrentWidth;
                            if (pointWithOffset >= leftLimit)
                            {
                                return;
                            }
                        } 
                        else 
                        {
                            double rightLimit = (y + h) - CurrentWidth;
                            if (pointWithOffset < rightLimit)
                            {
                                return;
                            }
                        }
                    }
                }
                Reorder(dragOverCell);
            }
        }

        /// <summary>
        /// Section header cells move whole sections, vertical reorder moves rows (within or across
        /// sections), and otherwise columns move. Each move is gated by its CanMove check, and a
        /// swap haptic fires only when a move happens.
        /// </summary>
        void Reorder(CPCellPath newPath)
        {
            if (Path.RowIndex == CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
            {
                bool canMoveToNewSection = CanMoveSectionToNewSection(newPath.SectionIndex);
                if (canMoveToNewSection)
                {
                    NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragSwap);
                    GridView.MoveSection(Path.SectionIndex, newPath.SectionIndex, true);
                }
            }
            else if (IsReorderVertical)
            {
                if (CanMoveRowToNewPath(newPath))
                {
                    NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragSwap);
                    if (newPath.SectionIndex == Path.SectionIndex)
                    {
                        GridView.MoveRow(Path.SectionIndex, Path.RowIndex, newPath.RowIndex, true);
                    }
                    else
                    {
                        GridView.MoveRow(Path.SectionIndex, Path.RowIndex, newPath.SectionIndex, newPath.RowIndex, true);
                    }
                }
            }
            else if (CanMoveColumnToNewPath(newPath))
            {
                NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragSwap);
                GridView.MoveColumn(Path.FixedColumnDirection, Path.SectionIndex, Path.ColumnIndex, newPath.ColumnIndex, true);
            }
        }

        protected virtual bool SupportsReorderRowToNewSections
        {
            get { return false; }
        }

        /// <summary>
        /// The path must differ in row or section, a section change needs
        /// SupportsReorderRowToNewSections, and the header row is never a target. For example, from
        /// (section 0, row 3), a target of (1, 2) is refused by default while (0, 5) is accepted.
        /// </summary>
        protected virtual bool CanMoveRowToNewPath(CPCellPath newPath)
        {
            bool isNewRow = newPath.RowIndex != Path.RowIndex || newPath.SectionIndex != Path.SectionIndex;
            if (isNewRow && (SupportsReorderRowToNewSections || Path.SectionIndex == newPath.SectionIndex) && newPath.RowIndex != CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
            {
                return true;
            }
            return false;
        }

        protected virtual bool CanMoveColumnToNewPath(CPCellPath newPath)
        {
            return newPath.ColumnIndex != Path.ColumnIndex && Path.SectionIndex == newPath.SectionIndex;
        }

        protected virtual bool CanMoveSectionToNewSection(int section)
        {
            return section != Path.SectionIndex;
        }

        public virtual double DragOpacity
        {
            get { return 0.3; }
        }

        /// <summary>
        /// Updates the dragged popup and returns early if it is gone. If the grid was lost since
        /// drag start, the popup is closed and tracking stops. Opacity follows the inside/outside
        /// flags. While reordering, a point inside the target drives auto-scroll in grid
        /// coordinates; leaving it fires one haptic, moves the cell back to its start path and
        /// stops scrolling. Non-reordering cells may auto-scroll AutoScrollView instead.
        /// </summary>
        protected void ReorderMove(double x, double y, CPViewBase reorderHandle)
        {
            NativePoint p = reorderHandle.TranslatePoint(new NativePoint(x, y), this);

            var popupManager = CPPopupManager.Manager(this.ContextId).GetPopupManagerById(this._reorderPopupId);
            CPReorderCellPopupManager reorderPopupManager = (CPReorderCellPopupManager)popupManager;
            if (reorderPopupManager == null)
            {
                return;
            }

            if (_hadGridWhenStartedDrag && GridView == null)
            {
                if (this._reorderPopupId != null)
                {
                    CPPopupManager.Manager(this.ContextId).ClosePopup(this._reorderPopupId, false);
                    this._reorderPopupId = null;
                }
                return;
            }

            bool droppableTargetContainsPoint = reorderPopupManager.UpdateDragPosition(p.X, p.Y);
            if (GridView != null)
            {
                if (droppableTargetContainsPoint)
                {
                    if (HideCellOnlyWhileDraggingInsideDraggableView)
                    {
                        UpdateFrameOpacity(this.DragOpacity);
                    }
                    else
                    {
                        UpdateFrameOpacity(1);
                    }
                }
                else 
                {
                    if (HideCellWhileDraggingOutsideDraggableView)
                    {
                        UpdateFrameOpacity(this.DragOpacity);
                    }
                    else
                    {
                        UpdateFrameOpacity(1);
                    }
                }
            }
            
            if (SupportsReordering && GridView != null && _isReordering)
            {
                if (droppableTargetContainsPoint)
                {
                    _isCurrentlyOutsideReordering = false;

                    NativePoint p2 = reorderHandle.TranslatePoint(new NativePoint(x, y), GridView);
                    if (IsReorderVertical)
                    {
                        CheckVerticalScroll(p2.Y);
                    }
                    else
                    {
                        CheckHorizontalScroll(p2.X);
                    }
                }
                else
                {
                    if (!_isCurrentlyOutsideReordering)
                    {
                        NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragLeave);
                    }
                    _isCurrentlyOutsideReordering = true;
                    
                    Reorder(_startDragPath);
                    if (_autoScrollHelper != null)
                    {
                        _autoScrollHelper.StopAutoScroll();
                    }
                }
                
            }
            else if (SupportsAutoScroll && AutoScrollView != null)
            {
                NativePoint p3 = reorderHandle.TranslatePoint(new NativePoint(x, y), AutoScrollView);
                if (IsReorderVertical)
                {
                    CheckVerticalScroll(p3.Y);
                }
                else
                {
                    CheckHorizontalScroll(p3.X);
                }
            }
        }

        protected virtual bool SupportsAutoScroll
        {
            get { return false; }
        }

        /// <summary>
        /// Each value the helper reports through the callback is stored and hit-tested for a
        /// vertical reorder.
        /// </summary>
        protected bool CheckVerticalScroll(double pointInGridY)
        {
            if (_autoScrollHelper == null)
            {
                _autoScrollHelper = new CPAutoScrollHelper(this.AutoScrollView);
            }
            
            return this._autoScrollHelper.CheckForVerticalAutoScroll(pointInGridY, new LayoutNumberBlock((double y) => { UpdateScrollYWhileAutoScroll(y); }));
        }

        protected virtual CPScrollView AutoScrollView
        {
            get { return GridView; }
        }

        void UpdateScrollYWhileAutoScroll(double y)
        {
            _currentDragScrollYPos = y;
            CheckForVerticalDragMove(y);
        }

        void UpdateScrollXWhileAutoScroll(double x)
        {
            _currentDragScrollXPos = x;
            CheckForHorizontalDragMove(x);
        }

        /// <summary>
        /// Fixed left and right column widths are passed so the helper can exclude them; without a
        /// grid both are 0.
        /// </summary>
        protected bool CheckHorizontalScroll(double pointInGridX)
        {
            CPGridView grid = GridView;
            if (_autoScrollHelper == null)
            {
                _autoScrollHelper = new CPAutoScrollHelper(this.AutoScrollView);
            }

            double fixedLeft = grid != null ? grid.ResolveTotalFixedLeftColumnWidth() : 0;
            double fixedRight = grid != null ? grid.ResolveTotalFixedRightColumnWidth() : 0;
            return _autoScrollHelper.CheckForHorizontalAutoScroll(pointInGridX, fixedLeft, fixedRight, new LayoutNumberBlock((double x) => { UpdateScrollXWhileAutoScroll(x); }));
        }

        /// <summary>
        /// Remeasures only when the value changes, so repeated moves at the same opacity cause no
        /// extra layout.
        /// </summary>
        public void UpdateFrameOpacity(double opacity)
        {
            if (FrameOpacity != opacity)
            {
                FrameOpacity = opacity;
                RemeasureCell();
            }
        }

        protected virtual bool DroppedOutside()
        {
            return false;
        }

        protected virtual bool DropCaptured()
        {
            return true;
        }

        protected virtual void FinishedReordering(CPCellPath originalPath, CPCellPath newPath)
        {

        }

        protected virtual bool CanDraggingCellAnimateAfterFinishedDragging
        {
            get { return true; }
        }

        public bool AlwaysKeepCellLocked
        {
            get { return _cellIsAlwaysLocked; }
            set
            {
                Lock = value;
                _cellIsAlwaysLocked = value;
            }
        }

        /// <summary>
        /// Releases scrolling, restores Lock and FrameOpacity, then decides whether the popup
        /// animates the cell home; it never does when FrameX is negative. If no drop target took
        /// the drop, a non-cancelled drop outside the area may be consumed by DroppedOutside. A
        /// moved cell then either finishes reordering or, on cancel, moves back. A drop nobody
        /// handled ends with DragFinished and a grid data refresh. A drop a target took closes the
        /// popup, animated only when the drop was not captured.
        /// </summary>
        protected virtual void ReorderEnd(double x, double y, bool cancel)
        {
            if (_autoScrollHelper != null)
            {
                _autoScrollHelper.Unload();
                _autoScrollHelper = null;
            }

            Lock = AlwaysKeepCellLocked;
            FrameOpacity = 1;

            CPReorderCellPopupManager reorderPopupManager = (CPReorderCellPopupManager)CPPopupManager.Manager(this.ContextId).GetPopupManagerById(_reorderPopupId);
            if (reorderPopupManager != null)
            {
                // closing the cell popup so that it will animate itself back to its origin and clean up itself, but if they are dragging it offscreen (i.e. deleting it) then don't do that
                if (FrameX < 0)
                {
                    reorderPopupManager.ShouldAnimateCellBackToPosition = false;
                }
                else
                {
                    reorderPopupManager.ShouldAnimateCellBackToPosition = CanDraggingCellAnimateAfterFinishedDragging;
                }
            }

            if (reorderPopupManager != null && !reorderPopupManager.DropOccurred(x, y, cancel))
            {
                bool dropOccuredAllOver = false;
                if (!cancel && !reorderPopupManager.DropOccuredInDraggableArea(x, y))
                {
                    dropOccuredAllOver = DroppedOutside();
                    if (dropOccuredAllOver)
                    {
                        // don't animate things back if we are doing something else (like deleting a cell)
                        reorderPopupManager.ShouldAnimateCellBackToPosition = false;
                    }
                }
                
                CPPopupManager.Manager(this.ContextId).ClosePopup(this._reorderPopupId, true);
                
                // The drag counts as a completed reorder only when the path identifier differs
                // from the one captured at start.
                if (!dropOccuredAllOver && GridView != null && SupportsReordering && _startDragPathIdentifier != null && !_startDragPathIdentifier.Equals(Path.Identifier))
                {
                    if (!cancel)
                    {
                        dropOccuredAllOver = true;
                        FinishedReordering(_startDragPath, Path);
                        if (CellFinishedDragging != null)
                        {
                            CellFinishedDragging(Data, Path);
                        }
                        DragFinished(cancel);
                    }
                    else
                    {
                        Reorder(_startDragPath);
                    }
                }

                if (!dropOccuredAllOver)
                {
                    DragFinished(cancel);
                    if (GridView != null)
                    {
                        GridView.GetDataSource().InvalidateData();
                        GridView.UpdateData(true);
                    }
                }
            
            }
            else
            {
                bool dropCaptured = DropCaptured();
                if (dropCaptured && reorderPopupManager != null)
                {
                    reorderPopupManager.ShouldAnimateCellBackToPosition = false;
                }
                
                CPPopupManager.Manager(this.ContextId).ClosePopup(this._reorderPopupId, !dropCaptured);
                DragFinished(cancel);
                if (GridView != null)
                {
                    GridView.GetDataSource().InvalidateData();
                    GridView.UpdateData(true);
                }
            }

            // Clearing the id marks the drag fully ended for Cleanup and later drags.
            _reorderPopupId = null;
        }

        protected virtual void DragFinished(bool cancelled)
        {
        }

        public virtual object ResolveDropContent(string dropKey)
        {
            return Data;
        }

        protected virtual void SetTextAndIconColor(NativeColor color)
        {
        }

        protected double ResolveOpacity()
        {
            return 1;
        }

        public virtual void TriggerOverflow()
        {

        }

        public virtual bool SupportsOverflow()
        {
            return false;
        }

        /// <summary>
        /// Enter runs KeyboardAction if set, else tries to enter edit mode, and clicks the cell
        /// only if neither applies.
        /// </summary>
        public virtual void EnterKeyPressed()
        {
            if (KeyboardAction != null)
            {
                KeyboardAction();
            }
            else if (SupportsEditMode && EnterEditMode())
            {
            }
            else
            {
                TriggerClick();
            }
        }

        /// <summary>
        /// Return is offered only for a visible, enabled cell; Escape is offered only in edit mode,
        /// where it cancels the edit without committing.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList commands = base.GetSupportedKeyCommands();

            if (!IsHidden && !IsDisabled())
            {
                commands.Add(new CPKeyCommand(new CPKeyCombo(NativeKey.Return), new CPKeyboardCommandBlock((CPKeyCombo k) => { EnterKeyPressed(); })));
            }
            if (IsInEditMode)
            {
                commands.Add(new CPKeyCommand(new CPKeyCombo(NativeKey.Escape), new CPKeyboardCommandBlock((CPKeyCombo k) => { ExitEditMode(true, false); })));
            }

            return commands;
        }

        protected void RefreshData()
        {
            Data = Data;
        }

        public virtual double CalculateCellHeight(double w)
        {
            return 0;
        }

        /// <summary>
        /// Adopts a popup opened elsewhere as this cell's popup, closing any current one first. The
        /// close subscription clears the id so ClosePopup later targets nothing stale.
        /// </summary>
        protected void SetCellPopupId(string cellPopupId)
        {
            if (this._popupId != null)
            {
                ClosePopup(false);
            }

            this._popupId = cellPopupId;
            CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(cellPopupId, new ExecutionBlock(() => { ClearPopupId(); }));
        }

        void ClearPopupId()
        {
            _popupId = null;
        }

        public virtual void WasMarkedVisible()
        {

        }
    }
}
