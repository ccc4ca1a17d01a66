/*
 * Runs a cell drag-and-drop as a popup: a detached dragging view follows the pointer, four
 * surrounding views frame an optional draggable area, and droppable targets found per drop lookup
 * key are hit-tested on every move. The constructor records the grab offset and deduplicates keys.
 * Show then builds the per-key target tables and adds the dragging view, after which
 * UpdateDragPosition can lay out the clone and notify targets on each move. DropOccurred tells
 * every registered target how the drag ended. Hide ends the operation with the droppable manager
 * and unloads the dragging view.
 */
using System;
using Core;

namespace Infragistics
{
    /// <summary>
    /// Show must run before the drag and drop methods, because it creates the per-key dictionaries
    /// they read. After Hide, overlays are no longer removed from the popup.
    /// </summary>
    public class CPReorderCellPopupManager : CPPopupManagerBase
    {
        /// <summary>
        /// The detached view that moves under the pointer; it takes the shadow and corner radius
        /// changes, and it is unloaded in Hide.
        /// </summary>
        private CPView _draggingView;
        [Weak] private CPGridViewCellBase _original;
        [Weak] private CPViewBase _draggableArea;
        /// <summary>
        /// Holds four views only when a draggable area was given; LayoutDraggableArea treats
        /// indexes 0 to 3 as the regions above, right of, below and left of that area.
        /// </summary>
        private CPList _blackoutAreas;
        /// <summary>
        /// Maps each drop lookup key to a dictionary from droppable key to the overlay view created
        /// for that target.
        /// </summary>
        private CPDictionary _dropViewsByDropLookupKey;
        /// <summary>
        /// Maps each drop lookup key to a dictionary from droppable key to its delegate; a target
        /// appears here only if it accepted the drop content.
        /// </summary>
        private CPDictionary _dropDelegatesByDropLookupKey;
        /// <summary>
        /// Per droppable key, whether the pointer was over that target at the last layout. Leave
        /// notifications are sent only while this is true, so each target gets at most one per
        /// entry.
        /// </summary>
        private CPJSONObject _wasOverView;
        /// <summary>
        /// Grab point inside the original cell, in the cell's own coordinates; LayoutClone uses it
        /// to keep the clone at the same spot under the pointer.
        /// </summary>
        private double _offsetY;
        private double _offsetX;
        /// <summary>
        /// Grab point as a fraction of the cell size, used when a smaller clone cannot keep the
        /// absolute offset.
        /// </summary>
        private double _xPercentPos;
        private double _yPercentPos;
        private CPList _dropLookupKeys;
        /// <summary>
        /// Cache of drop content per lookup key; only non-null results are stored.
        /// </summary>
        private CPDictionary _dropObjects;
        private Boolean _smallDraggingMode;
        private Boolean _snapInDraggableAera;
        private Double _orginaCornerRadius;
        private ExecutionBlock _cancelDragBlock;
        private ExecutionBlock _onPopupShown;
        private CPPopupContainerView _popup;

        /// <summary>
        /// Builds every view the popup needs, but adds none of them to a parent; Show attaches
        /// them. The original cell supplies the context id, the dragging view and the size used for
        /// the grab fractions.
        /// </summary>
        public CPReorderCellPopupManager(CPGridViewCellBase original, CPViewBase draggableArea, Boolean snapInDraggableAera, CPList dropLookupKeys, Double offsetX, Double offsetY, ExecutionBlock cancelDragBlock) : base(original.ContextId)
        {
            _cancelDragBlock = cancelDragBlock;
            ShouldAnimateCellBackToPosition = true;
            _snapInDraggableAera = snapInDraggableAera;
            _dropLookupKeys = new CPList();
            if (dropLookupKeys != null)
            {
                // Removes duplicate keys while keeping the first-seen order. For example, [a, b,
                // a] becomes [a, b], so a key's targets are not set up or notified twice.
                CPDictionary uniqueKeysDictionary = new CPDictionary();
                for (int i = 0, count = dropLookupKeys.Count; i < count; ++i)
                {
                    String key = (String)dropLookupKeys[i];
                    if (!uniqueKeysDictionary.ContainsKey(key))
                    {
                        uniqueKeysDictionary[key] = "";
                        _dropLookupKeys.Add(key);
                    }
                }
            }

            _dropObjects = new CPDictionary();
            _draggableArea = draggableArea;
            _offsetY = offsetY;
            _offsetX = offsetX;
            // Example: a grab at offsetX 30 on a cell 120 wide gives 0.25. A zero width or height
            // would make this division yield infinity or NaN.
            _xPercentPos = _offsetX / original.CurrentWidth;
            _yPercentPos = _offsetY / original.CurrentHeight;
            _draggingView = original.ResolveDraggingView();
            _draggingView.ClipToBounds = false;
            CurrentTheme.ApplyLevel3Shadow(_draggingView);
            // Saved so the radius can be restored when the clone leaves small mode.
            _orginaCornerRadius = _draggingView.GetCornerRadius();
            _original = original;
            if (_draggableArea != null)
            {
                _blackoutAreas = new CPList();
                // One view per side of the draggable area; they are attached in Show and
                // positioned in LayoutDraggableArea.
                for (int i = 0; i < 4; ++i)
                {
                    CPViewBase blackoutView = new CPViewBase(this.ContextId);
                    blackoutView.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
                    _blackoutAreas.Add(blackoutView);
                }
            }
        }

        public override Boolean AcceptsInput
        {
            get { return true; }
        }

        /// <summary>
        /// Adds an Escape binding to the base commands; pressing it runs the cancel block given to
        /// the constructor.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList commands = base.GetSupportedKeyCommands();
            commands.Add(new CPKeyCommand(new CPKeyCombo("Cancel", System.Windows.Input.Key.Escape, false, false, false), (CPKeyCombo k) =>
            {
                this.EscPressed();
            }));
            return commands;
        }

        private void EscPressed()
        {
            // With no cancel block, Escape does nothing.
            if (this._cancelDragBlock != null)
            {
                this._cancelDragBlock();
            }
        }

        public override Boolean SupportsBackgroundView
        {
            get { return false; }
        }

        public override Boolean SupportsAnimating
        {
            get { return true; }
        }

        public override Double OverrideAnimationInDuration
        {
            get { return 0; }
        }

        public override Boolean AutoHideWhenClickingOutsideView
        {
            get { return true; }
        }

        public override Boolean AutoHidesAfterDuration
        {
            get { return false; }
        }

        /// <summary>
        /// Only the last registered block is kept. It runs at the end of Show, so it must be
        /// registered before Show to take effect.
        /// </summary>
        public void RegisterPopupShown(ExecutionBlock block)
        {
            this._onPopupShown = block;
        }

        /// <summary>
        /// The order sets the stacking: the blackout views go in first, then targets are gathered,
        /// and the dragging view is added last, after them.
        /// </summary>
        public override void Show(CPPopupContainerView popup)
        {
            this._popup = popup;
            if (this._draggableArea != null)
            {
                for (int i = 0; i < this._blackoutAreas.Count; ++i)
                {
                    popup.AddSubview((CPViewBase)this._blackoutAreas[i]);
                }
            }

            if (this._dropLookupKeys != null)
            {
                // Fresh tables on every Show; each lookup key gets its own inner dictionaries in
                // SetupByDropLookupKey.
                this._dropViewsByDropLookupKey = new CPDictionary();
                this._dropDelegatesByDropLookupKey = new CPDictionary();
                _wasOverView = new CPJSONObject();
                for (int it = 0, count = this._dropLookupKeys.Count; it < count; ++it)
                {
                    String dropLookupKey = (String) this._dropLookupKeys[it];
                    SetupByDropLookupKey(dropLookupKey);
                }
            }

            popup.AddSubview(this._draggingView);

            if (this._onPopupShown != null)
            {
                this._onPopupShown();
            }
        }

        /// <summary>
        /// Resolves drop content lazily from the original cell. A null result is not cached, so the
        /// cell is asked again on the next call for that key.
        /// </summary>
        private Object DropContentForKey(String dropLookupKey)
        {
            if (!_dropObjects.ContainsKey(dropLookupKey))
            {
                Object dropObject = this._original.ResolveDropContent(dropLookupKey);
                if (dropObject != null)
                {
                    // NOTE: we should only cache non null results
                    this._dropObjects[dropLookupKey] = dropObject;
                }

                return dropObject;
            }

            return this._dropObjects[dropLookupKey];
        }

        /// <summary>
        /// Creates the key's empty tables before registering, because the add and remove callbacks
        /// handed to the manager write into them. Those callbacks let targets that appear or vanish
        /// during the drag join or leave.
        /// </summary>
        private void SetupByDropLookupKey(String dropLookupKey)
        {
            _dropViewsByDropLookupKey[dropLookupKey] = new CPDictionary();
            _dropDelegatesByDropLookupKey[dropLookupKey] = new CPDictionary();

            CPDictionary re = CPDroppableViewManager.GetDroppableObjects(this.ContextId,
                dropLookupKey,
                (k, o) => { this.AddDroppableObject(dropLookupKey, k, null, (CPDroppableViewDelegate) o); },
                k => { this.RemoveDroppableObject(dropLookupKey, k); });

            // Content is resolved once here and passed to each target added now; targets added
            // later through the callback pass null and resolve it themselves.
            Object dropContent = this.DropContentForKey(dropLookupKey);
            CPList keys = NativeDictionaryUtility.GetKeys(re);
            for (int it = 0, count = keys.Count; it < count; ++it)
            {
                String key = (String) keys[it];
                CPDroppableViewDelegate obj = (CPDroppableViewDelegate) re[key];
                AddDroppableObject(dropLookupKey, key, dropContent, obj);
            }
        }

        /// <summary>
        /// Registers a target only if its delegate accepts this key's content. The overlay is
        /// created but not attached, and the over-state starts false so no leave notification is
        /// sent before an enter.
        /// </summary>
        private void AddDroppableObject(String dropLookupKey, String key, Object droppedContent, CPDroppableViewDelegate obj)
        {
            if (droppedContent == null)
            {
                droppedContent = this.DropContentForKey(dropLookupKey);
            }
            if (obj.AcceptsDropObject(dropLookupKey, droppedContent, this._dropLookupKeys))
            {
                CPDictionary droppableViewsByDropLookupKey = (CPDictionary)this._dropViewsByDropLookupKey[dropLookupKey];
                CPDictionary droppableDelegatesByDropLookupKey = (CPDictionary)this._dropDelegatesByDropLookupKey[dropLookupKey];
                CPViewBase overlay = new CPViewBase(ContextId);
                droppableViewsByDropLookupKey[key] = overlay;
                droppableDelegatesByDropLookupKey[key] = obj;
                _wasOverView.SetValueForKey(key, false);
            }
        }

        /// <summary>
        /// Handles a target that vanishes during the drag: sends a leave notification if the
        /// pointer was over it, detaches its overlay, and clears all three entries. An unknown key
        /// is ignored.
        /// </summary>
        private void RemoveDroppableObject(String dropLookupKey, String key)
        {
            CPDictionary dropViews = (CPDictionary)this._dropViewsByDropLookupKey[dropLookupKey];
            CPDictionary dropDelegates = (CPDictionary)this._dropDelegatesByDropLookupKey[dropLookupKey];
            if (dropDelegates.ContainsKey(key))
            {
                CPViewBase overlay = (CPViewBase)dropViews[key];
                CPDroppableViewDelegate del = (CPDroppableViewDelegate)dropDelegates[key];
                if (_wasOverView.ResolveBoolForKey(key))
                {
                    del.DragHasLeftView(overlay);
                }
                if (overlay.GetParent() != null)
                {
                    this._popup.RemoveSubview(overlay);
                }
                NativeDictionaryUtility.RemoveValue(dropViews, key);
                NativeDictionaryUtility.RemoveValue(dropDelegates, key);
                _wasOverView.RemoveForKey(key);
            }
        }

        /// <summary>
        /// Moves the clone for a new pointer position given in the original cell's coordinates;
        /// returns whether the pointer is inside the draggable area.
        /// </summary>
        public Boolean UpdateDragPosition(Double x, Double y)
        {
            return this.LayoutClone(x, y, _offsetY);
        }

        /// <summary>
        /// Uses the same containment test as LayoutClone: the pointer's x and the y of the cell's
        /// left edge at that height, both in popup coordinates. Always false when no draggable area
        /// was given.
        /// </summary>
        public Boolean DropOccuredInDraggableArea(Double x, Double y)
        {
            if (this._draggableArea != null)
            {
                CPViewBase popup = (CPViewBase)this._draggingView.GetParent();
                System.Windows.Point cloneCoord = _original.TranslatePoint(new System.Windows.Point(0, y), popup);
                System.Windows.Point pointer = _original.TranslatePoint(new System.Windows.Point(x, y), popup);
                System.Windows.Point draggableAreaCoord = _draggableArea.TranslatePoint(new System.Windows.Point(0, 0), popup);
                Double draggableAreaX = draggableAreaCoord.X;
                Double draggableAreaY = draggableAreaCoord.Y;
                Double draggableAreaWidth = _draggableArea.CurrentWidth;
                Double draggableAreaHeight = _draggableArea.CurrentHeight;
                return CPMathUtility.RectContainsPoint(draggableAreaX, draggableAreaY, draggableAreaWidth, draggableAreaHeight, pointer.X, cloneCoord.Y);
            }

            return false;
        }

        /// <summary>
        /// Finishes the drop for every lookup key in order. Once one key reports an accepted drop,
        /// checkForDrop turns false, so later keys still hear that the operation finished, but with
        /// no drop. When canceled, no target is hit-tested at all.
        /// </summary>
        public Boolean DropOccurred(Double x, Double y, Boolean canceled)
        {
            Boolean wasDropped = false;
            Boolean checkForDrop = !canceled;
            if (this._dropLookupKeys != null)
            {
                for (int it = 0, count = this._dropLookupKeys.Count; it < count; ++it)
                {
                    String dropLookupKey = (String)this._dropLookupKeys[it];
                    if (DropOccurrecByDropLookupKey(dropLookupKey, checkForDrop, x, y))
                    {
                        checkForDrop = false;
                        wasDropped = true;
                    }
                }
            }

            return wasDropped;
        }

        /// <summary>
        /// Ends the drag for one lookup key's targets and returns true only if a target both
        /// contained the pointer and accepted through DropOperationFinished.
        /// </summary>
        private Boolean DropOccurrecByDropLookupKey(String dropLookupKey, Boolean checkForDrop, Double x, Double y)
        {
            CPDictionary droppableViews = (CPDictionary)this._dropViewsByDropLookupKey[dropLookupKey];
            CPDictionary dropObjects = (CPDictionary)this._dropDelegatesByDropLookupKey[dropLookupKey];
            Boolean wasDropped = false;
            if (dropObjects != null && dropObjects.Count > 0)
            {
                CPViewBase popupView = (CPViewBase)this._draggingView.GetParent();
                System.Windows.Point dragCoord = this._original.TranslatePoint(new System.Windows.Point(x, y), popupView);
                // Iterates over a copy of the keys. The ContainsKey check skips entries removed
                // during the loop, for example through the removal callback.
                CPList keys = NativeDictionaryUtility.GetKeys(dropObjects);
                Object dropContent = this.DropContentForKey(dropLookupKey);
                for (int it = 0; it < keys.Count; ++it)
                {
                    String key = (String)keys[it];
                    if (dropObjects.ContainsKey(key))
                    {
                        CPDroppableViewDelegate obj = (CPDroppableViewDelegate)dropObjects[key];
                        Boolean dropOccurred = false;
                        if (checkForDrop)
                        {
                            CPViewBase targetView = obj.ResolveDroppableRelativeView();
                            System.Windows.Point targetCoord = targetView.TranslatePoint(new System.Windows.Point(0, 0), popupView);
                            // Starting from wasDropped means that once one target in this key
                            // takes the drop, later targets are treated as clipped and are told
                            // the drop did not land on them.
                            Boolean clipped = wasDropped;
                            CPViewBase clippingView = obj.ResolveDropViewClippingContainer();
                            if (clippingView != null)
                            {
                                System.Windows.Point clippingCoord = popupView.TranslatePoint(new System.Windows.Point(dragCoord.X, dragCoord.Y), clippingView);
                                // Only the left and top edges of the clipping container are
                                // tested: a point at negative coordinates counts as clipped.
                                if (clippingCoord.X < 0 || clippingCoord.Y < 0)
                                {
                                    clipped = true;
                                }
                            }

                            if (!clipped && CPMathUtility.RectContainsPoint(targetCoord.X, targetCoord.Y, targetView.CurrentWidth, targetView.CurrentHeight, dragCoord.X, dragCoord.Y))
                            {
                                dropOccurred = true;
                            }
                        }

                        // Every target is told the result, hit or not. A hit counts only if the
                        // delegate confirms it.
                        if (obj.DropOperationFinished(dropOccurred, dropLookupKey, dropContent))
                        {
                            if (dropOccurred)
                            {
                                wasDropped = true;
                            }
                        }

                        if (this._popup != null && droppableViews.ContainsKey(key))
                        {
                            CPViewBase overlay = (CPViewBase)droppableViews[key];
                            // A target that was hovered but did not receive the drop gets a final
                            // leave notification before its overlay is detached.
                            if (!dropOccurred && _wasOverView.ResolveBoolForKey(key))
                            {
                                obj.DragHasLeftView(overlay);
                            }
                            if (overlay.GetParent() != null)
                            {
                                this._popup.RemoveSubview(overlay);
                            }
                        }
                    }
                }
            }

            return wasDropped;
        }

        /// <summary>
        /// Places the clone for the pointer and updates target hover state. The offset is
        /// subtracted so the clone keeps its top edge the same distance above the pointer as at
        /// grab time. Returns whether the pointer lies in the draggable area.
        /// </summary>
        protected Boolean LayoutClone(Double x, Double y, Double offset)
        {
            CPViewBase popup = (CPViewBase)_draggingView.GetParent();
            System.Windows.Point cloneCoord = _original.TranslatePoint(new System.Windows.Point(0, y), popup);
            System.Windows.Point pointer = _original.TranslatePoint(new System.Windows.Point(x, y), popup);
            Double cloneY = cloneCoord.Y - offset;

            // we will let the _draggingView with the width of the original but we will offset it to match up with the original (unless it is too wide
            Double cloneX = cloneCoord.X;
            Double cloneWidth = _original.ResolveDraggingViewWidth(_draggingView);
            Boolean inOut = false;
            Double alpha = _original.ResolveDraggingViewOpacity;

            if (this._draggableArea != null)
            {
                System.Windows.Point draggableAreaCoord = _draggableArea.TranslatePoint(new System.Windows.Point(0, 0), popup);
                Double draggableAreaX = draggableAreaCoord.X;
                Double draggableAreaY = draggableAreaCoord.Y;
                Double draggableAreaWidth = _draggableArea.CurrentWidth;
                Double draggableAreaHeight = _draggableArea.CurrentHeight;
                // The test uses the pointer's x and the y of the cell's left edge at that height.
                if (CPMathUtility.RectContainsPoint(draggableAreaX, draggableAreaY, draggableAreaWidth, draggableAreaHeight, pointer.X, cloneCoord.Y))
                {
                    inOut = true;
                }
            }

            Boolean hasSmallDropOperation = false;
            Boolean hasDropOperation = false;
            CPList dragObjectsDraggedOver = new CPList();
            CPList dropLookupKeysForDragObjectsDraggedOver = new CPList();
            // Targets are scanned key by key, and the scan stops after the first key with any hit.
            // All targets of that key are still checked, so several of them may be hovered at
            // once.
            for (int it = 0, count = _dropLookupKeys.Count; it < count; ++it)
            {
                String dropLookupKey = (String)_dropLookupKeys[it];
                if (this._dropViewsByDropLookupKey != null)
                {
                    CPDictionary droppableViews = (CPDictionary)this._dropViewsByDropLookupKey[dropLookupKey];
                    CPDictionary dropObjects = (CPDictionary)this._dropDelegatesByDropLookupKey[dropLookupKey];
                    if (dropObjects != null && dropObjects.Count > 0)
                    {
                        CPList keys = NativeDictionaryUtility.GetKeys(dropObjects);
                        for (int dKey = 0; dKey < keys.Count; ++dKey)
                        {
                            String key = (String)keys[dKey];
                            if (dropObjects.ContainsKey(key))
                            {
                                CPViewBase overlay = (CPViewBase)droppableViews[key];
                                CPDroppableViewDelegate m = (CPDroppableViewDelegate)dropObjects[key];
                                CPViewBase droppableRelativeView = m.ResolveDroppableRelativeView();
                                Boolean clipped = false;
                                CPViewBase clippingView = m.ResolveDropViewClippingContainer();
                                if (clippingView != null)
                                {
                                    // Clipping is checked as in DropOccurrecByDropLookupKey: a
                                    // negative coordinate inside the clipping container means the
                                    // pointer is outside it.
                                    System.Windows.Point clippingCoord = popup.TranslatePoint(new System.Windows.Point(pointer.X, pointer.Y), clippingView);
                                    if (clippingCoord.X < 0 || clippingCoord.Y < 0)
                                    {
                                        clipped = true;
                                    }
                                }

                                if (!clipped)
                                {
                                    System.Windows.Point droppableCoord = droppableRelativeView.TranslatePoint(new System.Windows.Point(0, 0), popup);
                                    if (CPMathUtility.RectContainsPoint(droppableCoord.X, droppableCoord.Y, droppableRelativeView.CurrentWidth, droppableRelativeView.CurrentHeight, pointer.X, pointer.Y))
                                    {
                                        _wasOverView.SetValueForKey(key, true);
                                        dragObjectsDraggedOver.Add(dropLookupKey);
                                        dropLookupKeysForDragObjectsDraggedOver.Add(key);
                                        // A single target preferring small content is enough to
                                        // allow small mode.
                                        if (!hasSmallDropOperation && m.PreferSmallModeDroppableContent(dropLookupKey))
                                        {
                                            hasSmallDropOperation = true;
                                        }
                                        hasDropOperation = true;
                                    }
                                    else
                                    {
                                        // Reusing the clipped flag for a miss sends the leave
                                        // notification below when the pointer moves off a target
                                        // it was over.
                                        clipped = true;
                                    }
                                }

                                if (clipped && _wasOverView.ResolveBoolForKey(key))
                                {
                                    _wasOverView.SetValueForKey(key, false);
                                    m.DragHasLeftView(overlay);
                                }
                            }
                        }
                    }
                    if (hasDropOperation)
                    {
                        break;
                    }
                }
            }

            // Hover notifications are sent after the scan, so leave notifications for this move go
            // out first. Each hovered target gets the pointer in its own relative view's
            // coordinates.
            for (int x2 = 0, count = dropLookupKeysForDragObjectsDraggedOver.Count; x2 < count; ++x2)
            {
                String dropLookupKeyDraggedOver = (String)dragObjectsDraggedOver[x2];
                CPDictionary droppableViews = (CPDictionary)this._dropViewsByDropLookupKey[dropLookupKeyDraggedOver];
                CPDictionary dropObjects = (CPDictionary)this._dropDelegatesByDropLookupKey[dropLookupKeyDraggedOver];
                String keyDraggedOver = (String)dropLookupKeysForDragObjectsDraggedOver[x2];
                CPViewBase overlay = (CPViewBase)droppableViews[keyDraggedOver];
                CPDroppableViewDelegate m = (CPDroppableViewDelegate)dropObjects[keyDraggedOver];
                // get translation of pointer to this popup view and calc coordinates relative to the hover view
                CPViewBase droppableRelativeView = m.ResolveDroppableRelativeView();
                System.Windows.Point mousePos = popup.TranslatePoint(new System.Windows.Point(pointer.X, pointer.Y), droppableRelativeView);
                Object dropContent = this.DropContentForKey(dropLookupKeyDraggedOver);
                m.DragIsOverView(overlay, _draggingView, dropContent, mousePos.X, mousePos.Y);
            }
            Double cloneHeight = _original.ResolveDraggingViewHeight(_draggingView);

            this._smallDraggingMode = false;
            // Small mode needs the cell to support it and the pointer to be outside the draggable
            // area. It applies when no target is hovered or any hovered target prefers small
            // content; otherwise the full size and original radius are used.
            if (hasSmallDropOperation || !hasDropOperation)
            {
                if (_original.SupportSmallDragMode && !inOut)
                {
                    this._smallDraggingMode = true;
                    _draggingView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
                }
                else
                {
                    _draggingView.SetCornerRadius(_orginaCornerRadius);
                }
            }
            else
            {
                _draggingView.SetCornerRadius(_orginaCornerRadius);
            }

            if (popup != null)
            {
                this._draggingView.SmallDraggingMode = this._smallDraggingMode;
                if (this._smallDraggingMode)
                {
                    cloneWidth = _original.SmallDraggingWidth;
                    cloneHeight = _original.SmallDraggingHeight;
                }
                // If the clone is narrower than the grab offset, the pointer keeps the same
                // fraction across it. Example: offsetX 150 on a 200-wide cell gives 0.75; a
                // 60-wide clone gets an offset of 45, so cloneX = pointer.X - 45.
                Double myOffset = cloneWidth < _offsetX ? cloneWidth * _xPercentPos : _offsetX;
                // Same idea vertically. With offset 40, fraction 0.8 and height 24, cloneY becomes
                // the pointer's y minus 19.2 instead of minus 40, so the clone stays under the
                // pointer.
                if (offset > cloneHeight)
                {
                    cloneY = cloneY + offset - (cloneHeight * _yPercentPos);
                }
                cloneX = pointer.X - myOffset;

                popup.MeasureView(_draggingView, cloneX, cloneY, cloneWidth, cloneHeight, alpha);
            }

            return inOut;
        }

        /// <summary>
        /// After the base layout, the blackout views and attached overlays are laid out at full
        /// opacity.
        /// </summary>
        public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, Double w, Double h)
        {
            base.LayoutPopup(popup, root, w, h);
            LayoutDraggableArea(popup, w, h, 1);
        }

        /// <summary>
        /// The four views cover the popup except the area itself: the column strip above it,
        /// everything to its right, the column strip below it, and everything to its left. Overlays
        /// are then placed for every key.
        /// </summary>
        private void LayoutDraggableArea(CPPopupContainerView popup, Double w, Double h, Double opacity)
        {
            if (this._draggableArea != null)
            {
                System.Windows.Point draggableAreaCoord = _draggableArea.TranslatePoint(new System.Windows.Point(0, 0), popup);
                Double draggableAreaX = draggableAreaCoord.X;
                Double draggableAreaY = draggableAreaCoord.Y;
                Double draggableAreaWidth = _draggableArea.CurrentWidth;
                Double draggableAreaHeight = _draggableArea.CurrentHeight;
                popup.MeasureView((CPViewBase)this._blackoutAreas[0], draggableAreaX, 0, draggableAreaWidth, draggableAreaY, opacity);
                popup.MeasureView((CPViewBase)this._blackoutAreas[1], draggableAreaX + draggableAreaWidth, 0, w - (draggableAreaX + draggableAreaWidth), h, opacity);
                popup.MeasureView((CPViewBase)this._blackoutAreas[2], draggableAreaX, draggableAreaY + draggableAreaHeight, draggableAreaWidth, h - (draggableAreaY + draggableAreaHeight), opacity);
                popup.MeasureView((CPViewBase)this._blackoutAreas[3], 0, 0, draggableAreaX, h, opacity);
            }

            for (int it = 0, count = this._dropLookupKeys.Count; it < count; ++it)
            {
                String dropLookupKey = (String)this._dropLookupKeys[it];
                LayoutDraggableAreaByDropLookoutKey(dropLookupKey, popup);
            }
        }

        /// <summary>
        /// Only overlays that have a parent are placed, each over its target's relative view in
        /// popup coordinates. Reading the tables requires that Show has run.
        /// </summary>
        private void LayoutDraggableAreaByDropLookoutKey(String dropLookupKey, CPPopupContainerView popup)
        {
            // layout droppable objects
            CPDictionary droppableViews = (CPDictionary)this._dropViewsByDropLookupKey[dropLookupKey];
            CPDictionary dropObjects = (CPDictionary)this._dropDelegatesByDropLookupKey[dropLookupKey];
            if (dropObjects != null && dropObjects.Count > 0)
            {
                CPList keys = NativeDictionaryUtility.GetKeys(dropObjects);
                for (int it = 0, count = keys.Count; it < count; ++it)
                {
                    String key = (String)keys[it];
                    // Looked up by the delegate's key; the delegate and overlay tables always gain
                    // and lose entries together.
                    CPViewBase overlay = (CPViewBase)droppableViews[key];
                    if (overlay.GetParent() != null)
                    {
                        CPViewBase targetView = ((CPDroppableViewDelegate)dropObjects[key]).ResolveDroppableRelativeView();
                        System.Windows.Point droppableCoord = targetView.TranslatePoint(new System.Windows.Point(0, 0), popup);
                        popup.MeasureView(overlay, droppableCoord.X, droppableCoord.Y, targetView.CurrentWidth, targetView.CurrentHeight);
                    }
                }
            }
        }

        /// <summary>
        /// Set to true in the constructor; PrepareForAnimation reads it to choose between placing
        /// the clone back on the cell and fading it where it is.
        /// </summary>
        public Boolean ShouldAnimateCellBackToPosition { get; set; }

        /// <summary>
        /// Lays out the final state: blackout views at opacity 0, and the clone either on the
        /// original cell's frame at opacity 1 or in its current frame at opacity 0.
        /// </summary>
        public override void PrepareForAnimation(CPPopupContainerView popup, CPViewBase root, Double w, Double h)
        {
            // layout the draggable area
            CPViewBase popupView = (CPViewBase)this._draggingView.GetParent();
            // The cell's frame is given in its parent's coordinates, so the translation starts
            // from the parent to land on the cell's on-screen position within the popup.
            System.Windows.Point cloneCoord = ((CPViewBase)_original.GetParent()).TranslatePoint(new System.Windows.Point(_original.FrameX, _original.FrameY), popupView);
            Double cloneY = cloneCoord.Y;
            LayoutDraggableArea(popup, w, h, 0);

            // snap back into position
            if (ShouldAnimateCellBackToPosition)
            {
                popupView.MeasureView(this._draggingView, cloneCoord.X, cloneY,
                _original.ResolveDraggingViewWidth(_draggingView), _original.ResolveDraggingViewHeight(_draggingView), 1);
            }
            else
            {
                popupView.MeasureView(this._draggingView, this._draggingView.CurrentX, this._draggingView.CurrentY,
                this._draggingView.CurrentWidth, this._draggingView.CurrentHeight, 0);
            }
        }

        /// <summary>
        /// Clearing the popup reference stops the overlay cleanup in DropOccurrecByDropLookupKey.
        /// The droppable manager is told the drag operation has finished, and the dragging view is
        /// unloaded.
        /// </summary>
        public override void Hide()
        {
            this._popup = null;
            CPDroppableViewManager.FinishedDragOperation(ContextId);
            if (this._draggingView != null)
            {
                this._draggingView.Unload();
            }
        }
    }
}
