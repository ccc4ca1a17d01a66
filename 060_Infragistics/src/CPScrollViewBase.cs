/*
 * Hosts scrollable content on top of a ScrollEventProcessor, which owns offsets, content size,
 * insets, zoom and gesture tracking; this view feeds it pointer and touch input.
 * ScrollPositionUpdated caches the processor's new offsets, repositions the zoom view and scalable
 * children, refreshes both scroll bars and informs the ScrollDelegate. Setup creates the processor
 * and both CPScrollBarView children, so it must run before the other members. Thumb drags scroll
 * the processor directly, while track clicks, key paging and snapping after release go through the
 * timer-driven AnimateScrollTo. A single-shot timer fades the bars out one theme duration after
 * the last scroll.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;

namespace Infragistics
{
    public class CPScrollViewBase : CPViewBase, ScrollEventProcessorDelegate
    {
        /// <summary>
        /// Created in Setup; every scroll, size, inset and zoom member forwards to it.
        /// </summary>
        protected ScrollEventProcessor _scrollHelper;
        private CPScrollBarView _verticalScrollBarView;
        private CPScrollBarView _horizontalScrollBarView;
        /// <summary>
        /// Set through SetScrollBarVisiblitity. A bar flagged hidden is told to hide on every
        /// UpdateScrollBars call.
        /// </summary>
        private bool _verticalScrollBarIsHidden;
        private bool _horizontalScrollBarIsHidden;
        /// <summary>
        /// At most one of each timer is live, because starting a new one stops and drops the old
        /// one.
        /// </summary>
        private CPTimer _scrollBarOpacityTimer;
        private CPTimer _animateScrollTimer;

        /// <summary>
        /// Every notification checks it for null first.
        /// </summary>
        [WeakAttribute]
        public CPScrollViewDelegate ScrollDelegate { get; set; }
        public bool LeaveOpenTooltipsOnScroll { get; set; }
        private double _prevZoomScale = 1.0;
        /// <summary>
        /// Passed to the bars as AlwaysVisible. They also stop SetContentSize and
        /// SetScrollbarsAlwaysVisible from asking those bars to hide.
        /// </summary>
        private bool _horizontalAlwaysVisible = false;
        private bool _verticalAlwaysVisible = false;

        /// <summary>
        /// Offsets last read from the processor. GetContentOffsetX and GetContentOffsetY return
        /// these, so they change only in ScrollPositionUpdated and SetInsets.
        /// </summary>
        private double _prevOffsetX = 0;
        private double _prevOffsetY = 0;

        public CPScrollViewBase(string contextId)
            : base(contextId)
        {
        }

        public override void Setup()
        {
            base.Setup();
            _scrollHelper = new ScrollEventProcessor(ContextId);
            _scrollHelper.ScrollHelperDelegate = this;
            this.ClipToBounds = true;

            _verticalScrollBarView = new CPScrollBarView(ContextId, true);
            // The bars report offsets in content units, and drag chooses between immediate and
            // animated scrolling.
            _verticalScrollBarView.ThumbMoved = delegate(object drag, object newLocation) { VerticalThumbMoved((bool)drag, (double)newLocation); };
            _verticalScrollBarView.ThumbReleased = delegate() { VerticalThumbReleased(); };
            // AddSubview keeps the bars in front; its null check covers the horizontal bar not
            // existing yet at this point.
            AddSubview(_verticalScrollBarView);

            _horizontalScrollBarView = new CPScrollBarView(ContextId, false);
            _horizontalScrollBarView.ThumbMoved = delegate(object drag, object newLocation) { HorizontalThumbMoved((bool)drag, (double)newLocation); };
            _horizontalScrollBarView.ThumbReleased = delegate() { HorizontalThumbReleased(); };
            AddSubview(_horizontalScrollBarView);

            UIUtility.SetAccessibilityName(_verticalScrollBarView, "verticalScrollBarView");
            UIUtility.SetAccessibilityName(_horizontalScrollBarView, "horizontalScrollBarView");
        }

        public void SetCanScroll(bool canScroll)
        {
            if (canScroll)
            {
                Enable();
            }
            else
            {
                Disable();
            }
        }

        public void ShouldDecelerateFast(bool val)
        {
        }

        #region ChordRendering

        public void SetScrollbarsAlwaysVisible(bool horizontalAlwaysVisible, bool verticalAlwaysVisible)
        {
            _horizontalAlwaysVisible = horizontalAlwaysVisible;
            _verticalAlwaysVisible = verticalAlwaysVisible;
            _horizontalScrollBarView.AlwaysVisible = _horizontalAlwaysVisible;
            _verticalScrollBarView.AlwaysVisible = _verticalAlwaysVisible;

            // Bars that are not always visible are asked to hide.
            UpdateScrollBars(!_horizontalAlwaysVisible , !_verticalAlwaysVisible);

        }

        #endregion

        public override CPList GetPagingKeyCommands()
        {
            var commands = new CPList();
            // Home and End also reset the horizontal offset to 0. The page keys animate by one
            // viewport height, clamped to the content. With content 2000, height 500 and offset
            // 1800, PageDown goes to min(1500, 2300) = 1500.
            commands.Add(new CPKeyCommand(CPKeyCombo.Home, delegate(CPKeyCombo k) { ScrollTo(0, 0); }));
            commands.Add(new CPKeyCommand(CPKeyCombo.End, delegate (CPKeyCombo k) { ScrollTo(0, GetContentHeight() - CurrentHeight); }));
            commands.Add(new CPKeyCommand(new CPKeyCombo(Key.PageUp), delegate (CPKeyCombo k) { AnimateScrollTo(0, Math.Max(0, GetContentOffsetY() - CurrentHeight)); })); 
            commands.Add(new CPKeyCommand(new CPKeyCombo(Key.PageDown), delegate (CPKeyCombo k) { AnimateScrollTo(0, Math.Min(GetContentHeight() - CurrentHeight, GetContentOffsetY() + CurrentHeight)); }));
            return commands;
        }

        #region ThumbHandlers
        private void HorizontalThumbReleased()
        {
            // Thumb drags scroll without interception, so after release the offset is snapped by
            // animating to the interceptor's result whenever it differs.
            if (_scrollHelper.InterceptHPosAction != null)
            {
                
                var currentOffsetX = GetContentOffsetX();
                var adjustedOffset = GetAdjustedHorizontalOffset(currentOffsetX);
                if (currentOffsetX != adjustedOffset)
                {
                    AnimateScrollTo(adjustedOffset, GetContentOffsetY());
                }
               
            }
        }

        private void VerticalThumbReleased()
        {
            if (_scrollHelper.InterceptVPosAction != null)
            {
                
                var currentOffsetY = GetContentOffsetY();
                var adjustedOffset = GetAdjustedVerticalOffset(currentOffsetY);
                if (currentOffsetY != adjustedOffset)
                {
                    AnimateScrollTo(GetContentOffsetX(), adjustedOffset); 
                }
                
            }
        }

        /// <summary>
        /// Runs the horizontal interceptor with the offset and 0.0 as its second argument. Without
        /// an interceptor the offset is returned unchanged.
        /// </summary>
        private double GetAdjustedHorizontalOffset(double offset)
        {
            if (_scrollHelper.InterceptHPosAction != null)
            {
                return (double)_scrollHelper.InterceptHPosAction(offset, 0.0);
            }
            return offset;
        }

        private double GetAdjustedVerticalOffset(double offset)
        {
            if (_scrollHelper.InterceptVPosAction != null)
            {
                return (double)_scrollHelper.InterceptVPosAction(offset, 0.0);
            }
            return offset;
        }

        /// <summary>
        /// Drags follow the pointer at once, without interception, so the thumb stays under it.
        /// Track pages animate to the intercepted offset.
        /// </summary>
        private void VerticalThumbMoved(bool drag, double newLocation)
        {
            if (drag)
            {
                _scrollHelper.ScrollTo(GetContentOffsetX(), newLocation);
            }
            else
            {
                AnimateScrollTo(GetContentOffsetX(),GetAdjustedVerticalOffset(newLocation));
            }
        }

        private void HorizontalThumbMoved(bool drag, double newLocation)
        {
            if (drag)
            {
                _scrollHelper.ScrollTo(newLocation, GetContentOffsetY());
            }
            else
            {
                AnimateScrollTo( GetAdjustedHorizontalOffset(newLocation), GetContentOffsetY());
            }
        }

        #endregion

        #region TouchHandlers

        protected override bool RequiresTouchSlopForMove { get { return true; } }
        public override bool HandlesTouchEvents { get { return true; } }
        protected override bool HandlesUIInteraction() { return true; }
        #endregion

        #region Public Methods

        public virtual void SetContentSize(double width, double height)
        {
            // The processor is updated first so the bars and children below read the new size.
            _scrollHelper.SetContentSize(width, height);
            UpdateScrollBars(!_horizontalAlwaysVisible, !_verticalAlwaysVisible);
            
            PositionChildren();
        }

        /// <summary>
        /// Returns the cached value, which can trail the processor's ContentOffsetX until
        /// ScrollPositionUpdated runs.
        /// </summary>
        public double GetContentOffsetX()
        {
            return _prevOffsetX;
        }

        public double GetContentOffsetY()
        {
            return _prevOffsetY;
        }

        public double GetContentWidth()
        {
            return _scrollHelper.ContentWidth;
        }

        public double GetContentHeight()
        {
            return _scrollHelper.ContentHeight;
        }

        /// <summary>
        /// Content height including insets, as used for child layout and the scroll bars.
        /// </summary>
        private double GetContentHeightWithInsets()
        {
            return _scrollHelper.ContentHeightWithInsets;
        }

        private double GetContentWidthtWithInsets()
        {
            return _scrollHelper.ContentWidthWithInsets;
        }

        public double ZoomScale
        {
            get { return _scrollHelper.ZoomScale; }
            set { _scrollHelper.ZoomScale = value; }
        }

        public double MaximumZoomScale
        {
            get { return _scrollHelper.MaximumZoomScale; }
            set { _scrollHelper.MaximumZoomScale = value; }
        }

        public double MinimumZoomScale
        {
            get { return _scrollHelper.MinimumZoomScale; }
            set { _scrollHelper.MinimumZoomScale = value; }
        }

        public void ScrollTo(double x, double y)
        {
            _scrollHelper.ScrollTo(x, y);
        }

        private void CleanupAnimationScrollTimer()
        {
            if (_animateScrollTimer != null)
            {
                _animateScrollTimer.Stop();
                _animateScrollTimer = null;
            }
        }

        /// <summary>
        /// Starts from the cached offsets, cancels any running animation, then moves toward the
        /// target through ScrollTo on each tick. ScrollViewDidEndScrollingAnimation is sent from
        /// the timer's completion callback.
        /// </summary>
        public void AnimateScrollTo(double x, double y)
        {
            var fromX = GetContentOffsetX();
            var fromY = GetContentOffsetY();
            CleanupAnimationScrollTimer();
            _animateScrollTimer = new CPTimer(ContextId);
            _animateScrollTimer.StartAnimationTimer(0.2, delegate (double percent) { AnimateScrollTick(fromX, fromY, x, y, percent); }, delegate()
            {
                CleanupAnimationScrollTimer();
                if (ScrollDelegate != null)
                {
                    ScrollDelegate.ScrollViewDidEndScrollingAnimation(this);
                }
            });
        }

        private void AnimateScrollTick(double fx, double fy, double tx, double ty, double p)
        {
            // Each tick scrolls the processor to the point between start and target given by the
            // timer's percent.
            ScrollTo(CPMathUtility.TransitionDouble(fx, tx, p), CPMathUtility.TransitionDouble(fy, ty, p));
        }

        /// <summary>
        /// Hook for subclasses, called after the children are repositioned and before the bars
        /// update.
        /// </summary>
        public virtual void OnScrollChanged(double x,double y)
        {
        }

        public virtual void ForceMeasureAndLayout()
        {
        }

        /// <summary>
        /// Only records the flags; the bars change on the next UpdateScrollBars.
        /// </summary>
        public void SetScrollBarVisiblitity(bool horizontal, bool vertical)
        {
            _horizontalScrollBarIsHidden = !horizontal;
            _verticalScrollBarIsHidden = !vertical;
        }

        public bool AlwaysBounceVertical 
        { 
            get { return _scrollHelper.AlwaysBounceVertical; } 
            set { _scrollHelper.AlwaysBounceVertical = value; }
        }

        public bool DirectionalLockEnabled
        {
            get { return _scrollHelper.DirectionalLockEnabled;  }
            set { _scrollHelper.DirectionalLockEnabled = value; }
        }

        public bool AllowMouseDrag
        {
            get { return _scrollHelper.AllowMouseDrag; }
            set { _scrollHelper.AllowMouseDrag = value; }
        }

        public bool AlwaysBounceHorizontal
        {
            get { return _scrollHelper.AlwaysBounceHorizontal; }
            set { _scrollHelper.AlwaysBounceHorizontal = value; }
        }

        public bool PagingEnabled
        {
            get { return _scrollHelper.PagingEnabled; }
            set { _scrollHelper.PagingEnabled = value; }
        }

        public double ViewportWidth
        {
            get{ return CurrentWidth;}
        }

        public double ViewportHeight
        {
            get{ return CurrentHeight;}
        }

        public bool PinchGestureEnabled
        {
            get { return _scrollHelper.IsPinchGestureEnabled(); }
            set { _scrollHelper.PinchGestureIsEnabled(value); }
        }

        /// <summary>
        /// The cached offsets are set first because PositionChildren, OnScrollChanged and
        /// UpdateScrollBars all read them. Nothing happens when both offsets are unchanged, even if
        /// the zoom scale changed.
        /// </summary>
        public void ScrollPositionUpdated()
        {
            double newOffsetX = _scrollHelper.ContentOffsetX;
            double newOffsetY = _scrollHelper.ContentOffsetY;

            if (newOffsetX != _prevOffsetX || newOffsetY != _prevOffsetY)
            {
                _prevOffsetY = newOffsetY;
                _prevOffsetX = newOffsetX;
                PositionChildren();
                OnScrollChanged(newOffsetX, newOffsetY);
                UpdateScrollBars(false, false);
                // When the zoom scale moved, ScrollViewDidZoom is sent before ScrollViewDidScroll.
                if (_prevZoomScale != _scrollHelper.ZoomScale)
                {
                    _prevZoomScale = _scrollHelper.ZoomScale;
                    if (ScrollDelegate != null)
                    {
                        ScrollDelegate.ScrollViewDidZoom(this);
                    }
                }
                if (ScrollDelegate != null)
                {
                    ScrollDelegate.ScrollViewDidScroll(this);
                }
            }
        }

        /// <summary>
        /// A bar is shown only when its flag allows it and the content with insets is at least the
        /// viewport. Otherwise it gets size 0, which makes UpdateScrollBar hide it.
        /// </summary>
        private void UpdateScrollBars(bool hideHorizontal, bool hideVertical)
        {
            if (_verticalScrollBarIsHidden == false && GetContentHeightWithInsets() >= CurrentHeight)
            {
                // A bar that is already showing restarts the fade timer, so it hides after one
                // theme animation duration with no further scrolling.
                if (_verticalScrollBarView.IsScrollBarVisible && !hideVertical)
                {
                    StartScrollBarOpacityTimer();
                }
                // TopInset is added so the offset counts from the start of the inset-inclusive
                // content: offset -20 with top inset 20 maps to 0.
                _verticalScrollBarView.UpdateScrollBar(GetContentOffsetY() + TopInset, CurrentHeight, GetContentHeightWithInsets(), hideVertical);
            }
            else
            {
                _verticalScrollBarView.UpdateScrollBar(0.0, CurrentHeight, 0.0, true);
            }
            if (_horizontalScrollBarIsHidden == false && GetContentWidthtWithInsets() >= CurrentWidth)
            {
                if (_horizontalScrollBarView.IsScrollBarVisible && !hideHorizontal)
                {
                    StartScrollBarOpacityTimer();
                }
                _horizontalScrollBarView.UpdateScrollBar(GetContentOffsetX() + LeftInset, CurrentWidth, GetContentWidthtWithInsets(), hideHorizontal);
            }
            else
            {
                _horizontalScrollBarView.UpdateScrollBar(0.0, CurrentWidth, 0.0, true);
            }
        }

        private void CleanupOpacityTimer()
        {
            if (_scrollBarOpacityTimer != null)
            {
                _scrollBarOpacityTimer.Stop();
                _scrollBarOpacityTimer = null;
            }
        }

        /// <summary>
        /// Each call restarts the countdown.
        /// </summary>
        private void StartScrollBarOpacityTimer()
        {
            CleanupOpacityTimer();
            _scrollBarOpacityTimer = new CPTimer(ContextId);
            _scrollBarOpacityTimer.StartAndFireOnce(CurrentTheme.AnimationDuration, delegate() { ScrollbarOpacityTimerFired(); });
        }

        /// <summary>
        /// Requests an animated hide for both bars. A hovered bar refuses, because hovering blocks
        /// hiding in CPScrollBarView.
        /// </summary>
        private void ScrollbarOpacityTimerFired()
        {
            CleanupOpacityTimer();
            _verticalScrollBarView.AnimateUpdateScrollBar(GetContentOffsetY() + TopInset, CurrentHeight, GetContentHeight() + TopInset, true);
            _horizontalScrollBarView.AnimateUpdateScrollBar(GetContentOffsetX() + LeftInset, CurrentWidth, GetContentWidth() + LeftInset, true);
        }

        public override void AddSubview(UIElement subView)
        {
            // Content added later would otherwise cover the scroll bars.
            base.AddSubview(subView);
            if(_horizontalScrollBarView != null)
            {
                _horizontalScrollBarView.BringToFront();
            }
            if (_verticalScrollBarView != null)
            {
                _verticalScrollBarView.BringToFront();
            }
        }

        /// <summary>
        /// Only the zoom view and children marked Scalable are moved; others keep their own
        /// placement. Content is drawn at the negated offset, so scrolling to 100 places it at
        /// -100, and it is sized to the inset-inclusive content.
        /// </summary>
        private void PositionChildren()
        {
            int childCount = GetChildCount();
            CPViewBase viewToZoom = ScrollDelegate != null ? ScrollDelegate.ViewForZoomingInScrollView(this) : null;
            for (int i = 0; i < childCount; i++)
            {
                CPViewBase subv = (CPViewBase)GetChildAt(i);
                if (subv != _verticalScrollBarView && subv != _horizontalScrollBarView)
                {
                    if (subv == viewToZoom)
                    {
                        MeasureView(subv, -_prevOffsetX, -_prevOffsetY, GetContentWidthtWithInsets(), GetContentHeightWithInsets(), 1.0);
                    }
                    else if (subv.Scalable)
                    {
                        MeasureView(subv, -_prevOffsetX, -_prevOffsetY, GetContentWidthtWithInsets(), GetContentHeightWithInsets(), 1.0);
                    }
                }
            }
        }

        /// <summary>
        /// Relayed to the delegate as the end of deceleration.
        /// </summary>
        public void ScrollAnimationComplete()
        {
            if (ScrollDelegate != null)
            {
                ScrollDelegate.ScrollViewDidEndDecelerating(this);
            }
        }
        #endregion

        #region Pointer event handling
        /// <summary>
        /// Mouse presses go to the processor, and returning true claims the press.
        /// </summary>
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            _scrollHelper.HandleMouseDown(x, y);
            return true;
        }

        protected override bool HandlePointerMove(double x, double y)
        {
            // ScrollViewDidScroll is sent on every move, whether or not the processor scrolled.
            bool result = _scrollHelper.HandleMouseMove(x, y);
            if (ScrollDelegate != null)
            {
                ScrollDelegate.ScrollViewDidScroll(this); //Scrolling happens in mouse moved
            }
            return result;
        }

        protected override bool HandlePointerUp(double x, double y)
        {
            _scrollHelper.HandleMouseUp();
            NotifyScrollDelegateUp();
            return true;
        }

        /// <summary>
        /// beginDecel is true when the processor still has a scroll animation running after
        /// release; the delegate hears that as the start of deceleration.
        /// </summary>
        private void NotifyScrollDelegateUp()
        {
            if (ScrollDelegate != null)
            {
                bool beginDecel = _scrollHelper.IsScrollAnimationRunning();
                ScrollDelegate.ScrollViewDidEndDragging(this, beginDecel);
                if (beginDecel)
                {
                    ScrollDelegate.ScrollViewWillBeginDecelerating(this);
                }
            }
        }
        #endregion

        #region Touch event Handling
        protected override bool HandleTouchesStart(double[] x, double[] y, bool quietly)
        {
            if (HandlesTouchEvents == false)
            {
                return false;
            }
            _scrollHelper.HandleTouchStart(x, y);
            return true;
        }

        protected override bool HandleTouchesMove(double[] x, double[] y)
        {
            if (HandlesTouchEvents == false)
            {
                return false;
            }
            bool validTouch = _scrollHelper.HandleTouchMove(x, y);
            // Only single-finger moves are reported to the delegate as scrolls.
            if (x.Length == 1 && ScrollDelegate != null)
            {
                ScrollDelegate.ScrollViewDidScroll(this);
            }
            return validTouch;
        }

        protected override void HandleTouchesEnd(int count)
        {
            if (HandlesTouchEvents == false)
            {
                return;
            }
            _scrollHelper.HandleTouchEnd(count);
            // Drag end is reported only when the count passed is 1.
            if (count == 1)
            {
                NotifyScrollDelegateUp();
            }
        }

        /// <summary>
        /// Public wrappers that route touches through the same handlers as this view's own touch
        /// events.
        /// </summary>
        public bool BeginTouchStart(double[] x, double[] y, bool quietly)
        {
            return HandleTouchesStart(x, y, quietly);
        }

        public bool BeginTouchMove(double[] x, double[] y)
        {
            return HandleTouchesMove(x, y);
        }

        public void BeginTouchEnd(int count)
        {
            HandleTouchesEnd(count);
        }
        #endregion

        #region ChordRendering inset
        /// <summary>
        /// When the processor reports that the insets changed, the cached offsets reset to -left
        /// and -top, putting the view at the very start of the inset area. The bars also receive
        /// the leading insets. Example: top 20 gives offset Y -20. Children are not repositioned
        /// here.
        /// </summary>
        public void SetInsets(double top, double left, double bottom, double right)
        {
            if (_scrollHelper.SetInsets(top, left, bottom, right))
            {
                _prevOffsetX = -left;
                _prevOffsetY = -top;
                _verticalScrollBarView.FrontInset = top;
                _horizontalScrollBarView.FrontInset = left;
            }
        }

        public double TopInset
        {
            get { return _scrollHelper.TopInset; }
        }

        public double LeftInset
        {
            get { return _scrollHelper.LeftInset; }
        }

        public double BottomInset
        {
            get { return _scrollHelper.BottomInset; }
        }

        public double RightInset
        {
            get { return _scrollHelper.RightInset; }
        }

        public void SetInterceptHorizontalScroll(DoubleForTwoDoublesBlock block)
        {
            _scrollHelper.SetInterceptHorizontalScroll(block);
        }

        public void SetInterceptVerticalScroll(DoubleForTwoDoublesBlock block)
        {
            _scrollHelper.SetInterceptVerticalScroll(block);
        }
        #endregion
        #region Layout

        /// <summary>
        /// Both bars are Padding15 thick along the bottom and right edges and span the full width
        /// or height, so they overlap in the corner.
        /// </summary>
        private void MeasureHorizontalScrollBar(double viewPortWidth)
        {
            double thumbSize = CurrentTheme.Padding15;
            MeasureView(_horizontalScrollBarView, 0, (CurrentHeight - thumbSize), viewPortWidth, thumbSize);
        }
        private void MeasureVerticalScrollBar(double viewPortHeight)
        {
            double thumbSize = CurrentTheme.Padding15;
            MeasureView(_verticalScrollBarView, (CurrentWidth - thumbSize), 0, thumbSize, viewPortHeight);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureHorizontalScrollBar(w);
            MeasureVerticalScrollBar(h);
            // Both bars are redrawn for the new size and told to hide.
            UpdateScrollBars(true, true);
        }
        #endregion

        public bool IsDragging
        {
            get
            {
                // True only while a scroll bar thumb is held; content drags do not count.
                return _horizontalScrollBarView.IsInThumbDrag || _verticalScrollBarView.IsInThumbDrag;
            }
        }

        public bool IsDecelerating
        {
            get { return _scrollHelper.IsScrollAnimationRunning(); }
        }

        #region ChordRendering
        public override bool ShouldSteaFocusFromTextEditors
        {
            get { return base.ShouldSteaFocusFromTextEditors; }
            set
            {
                // Propagated to both bars, which pass it on to their thumbs.
                _horizontalScrollBarView.ShouldSteaFocusFromTextEditors = value;
                _verticalScrollBarView.ShouldSteaFocusFromTextEditors = value;
                base.ShouldSteaFocusFromTextEditors = value;
            }
        }

        public override void Unload()
        {
            base.Unload();
            // Timers are stopped so none of their callbacks run after unloading.
            CleanupOpacityTimer();
            CleanupAnimationScrollTimer();
            _scrollHelper.Unload();
        }
        #endregion
    }
}
