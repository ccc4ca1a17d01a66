/*
 * Turns mouse, wheel and touch input into a content offset and zoom scale, and reports each change
 * through ScrollHelperDelegate.ScrollPositionUpdated. Down handlers record anchors, and move
 * handlers drag the offset once movement passes the platform touch slop. Up handlers start a
 * kinetic fling whose target comes from the last pointer velocity. Three CPTimer instances drive
 * eased scroll animations that switch to a bounce phase when they cross a content edge, plus a
 * delayed pass that lets intercept callbacks snap wheel scrolling. The delegate supplies the
 * viewport size and must be assigned before any call that reads limits, sizes content or notifies.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// The ScrollEventProcessor class is a central place for scroll-related event handling.
    /// There are input events for mouse down, up, move, scroll wheel, touch up, down, move, etc.
    /// There are several output values (ScrollPosition, ZoomScale) and a delegate for notifying changes.
    /// </summary>
    public class ScrollEventProcessor
    {
        private const double TIMER_THRESHOLD = 0.1;
        private const double BOUNCE_DURATION = 1d;
        private const int TO_MILLISECONDS = 1000;
        /// <summary>
        /// Scales every kinetic and paging animation length computed in MouseUpHelper; at 1 it
        /// leaves them as computed.
        /// </summary>
        private const double MUlTIPLIER = 1d;
        /// <summary>
        /// Divides the release velocity to give the fling distance in MouseUpHelper. Because it is
        /// negative, the displacement has the opposite sign to the pointer velocity, just as a drag
        /// moves the content against the pointer.
        /// </summary>
        private const double DECELERATION = -0.0020020026706730793;

        /// <summary>
        /// Supplies ViewportWidth and ViewportHeight and receives update and animation-complete
        /// calls; it is not set by the constructor.
        /// </summary>
        public ScrollEventProcessorDelegate ScrollHelperDelegate;

        /// <summary>
        /// Pointer velocity per GetNow time unit, clamped to ±15 by ScrollEventHelper, or stored
        /// unclamped by HandleTouchVelocity.
        /// </summary>
        private double _velocityX;
        private double _velocityY;
        /// <summary>
        /// Fling distance derived from velocity in MouseUpHelper; paging reads the horizontal one
        /// to decide whether to change page.
        /// </summary>
        private double _scrollDisplacementX;
        private double _scrollDisplacementY;
        /// <summary>
        /// Start positions for the eased scroll animations, and the content offset at the start of
        /// a pinch.
        /// </summary>
        private double _previousContentOffsetX;
        private double _previousContentOffsetY;
        /// <summary>
        /// Target offsets of the running animations; a fling may place them up to half a viewport
        /// beyond the scroll range.
        /// </summary>
        private double _finalContentOffsetX;
        private double _finalContentOffsetY;
        /// <summary>
        /// Last eased position reached by a scroll animation; the bounce phase starts from it.
        /// </summary>
        private double _lastX;
        private double _lastY;
        private double _zoomScale = 1;
        /// <summary>
        /// Previous pointer position during a one-finger drag; during a pinch these and the second
        /// pair hold the two finger positions captured at pinch start.
        /// </summary>
        private double _anchorPointX;
        private double _anchorPointY;
        private double _anchorPointX2;
        private double _anchorPointY2;

        private double _maxZoomScale;
        private double _minZoomScale;
        private CPTimer _scrollAnimationTimerHorizontal;
        private CPTimer _scrollAnimationTimerVertical;
        private CPTimer _delayMouseWheelAnimator;

        private double _scrollHDuration;
        private double _scrollVDuration;
        /// <summary>
        /// Time of the last drag sample (for velocity) and time of the last applied move (for the
        /// idle check on release).
        /// </summary>
        private double _previousTouchMoveTimeStamp;
        private double _tempTouchMoveTimeStamp;
        private bool _mouseDown;
        private bool _isScrolling;
        /// <summary>
        /// Page index nearest to the horizontal offset at pointer down, used as the base for paging
        /// flings.
        /// </summary>
        private int _startDragPage;
        private bool _scrollAnimationRunning;
        /// <summary>
        /// Cached delegates that route timer ticks to the scroll or bounce animation for each axis;
        /// created once so each restart reuses them.
        /// </summary>
        private AnimationTickBlock _hTickBlock;
        private AnimationTickBlock _vTickBlock;
        private AnimationTickBlock _hBTickBlock;
        private AnimationTickBlock _vBTickBlock;
        /// <summary>
        /// Shared by both axis timers and by both the scroll and bounce phases.
        /// </summary>
        private ExecutionBlock _scrollAnimationComplete;
        /// <summary>
        /// Together these track transitions between one and two fingers so anchors can be reset in
        /// ResetTouchAnchors.
        /// </summary>
        private bool _isMultitouch;
        private bool _wasMultitouch;
        /// <summary>
        /// Zoom scale and content size captured at pinch start; each pinch frame scales from these
        /// rather than from the previous frame.
        /// </summary>
        private double _prevZoomScale;
        private double _prevContentWidth;
        private double _prevContentHeight;
        private string _contextId;
        private double _contentWidth;
        private double _contentHeight;
        private double _contentOffsetX;
        private double _contentOffsetY;
        public double TopInset;
        public double LeftInset;
        public double BottomInset;
        public double RightInset;

        public bool SupportsBouncing { get; set; }
        private bool _mouseWheelDidMoveVertical;
        private bool _mouseWheelDidMoveHorizontal;

        private double _startX;
        private double _startY;
        /// <summary>
        /// NaN means no pointer position has been recorded yet; ScrollEventHelper then seeds it,
        /// and MouseUpHelper treats it as no fling.
        /// </summary>
        private double _previousTouchX;
        private double _previousTouchY;
        
        public ScrollEventProcessor(string contextId)
        {
            this._contextId = contextId;
            DirectionalLockEnabled = true;
            AllowMouseDrag = true;
            this._minZoomScale = 1;
            AlwaysBounceVertical = true;

            // Start without a previous touch so the first drag sample does not compute a velocity
            // from a stale position.
            _previousTouchX = double.NaN;
            _previousTouchY = double.NaN;
            // The horizontal timer also serves as the clock for GetNow, so every timestamp here
            // shares its time base.
            _scrollAnimationTimerHorizontal = new CPTimer(ContextId);
            _scrollAnimationTimerVertical = new CPTimer(ContextId);
            _delayMouseWheelAnimator = new CPTimer(ContextId);
            _hTickBlock = (p) => { AnimateScrollH(p); };
            _vTickBlock = (p) => { AnimateScrollV(p); };
            _hBTickBlock = (p) => { AnimateBounceH(p); };
            _vBTickBlock = (p) => { AnimateBounceV(p); };
            // Runs when an animation finishes: clears the running flag before the delegate hears
            // about completion.
            _scrollAnimationComplete = () =>
            {
                _scrollAnimationRunning = false;
                ScrollHelperDelegate.ScrollAnimationComplete();
            };
            
        }

        public string ContextId { get { return _contextId; } }
        public double ContentWidth { get { return this._contentWidth; } }
        public double ContentHeight { get { return this._contentHeight; } }
        public bool AllowMouseDrag { get; set; }
        public bool AlwaysBounceVertical { get; set; }
        public bool DirectionalLockEnabled { get; set; }
        public bool AlwaysBounceHorizontal { get; set; }
        public bool PagingEnabled { get; set; }

        public DoubleForTwoDoublesBlock InterceptHPosAction;
        public DoubleForTwoDoublesBlock InterceptVPosAction;

        /// <summary>
        /// The block receives a proposed final offset and a velocity and returns the offset to
        /// animate to, which allows snapping.
        /// </summary>
        public void SetInterceptHorizontalScroll(DoubleForTwoDoublesBlock block)
        {
            this.InterceptHPosAction = block;
        }
        public void SetInterceptVerticalScroll(DoubleForTwoDoublesBlock block)
        {
            this.InterceptVPosAction = block;
        }

        public bool IsScrollAnimationRunning()
        {
            return _scrollAnimationRunning;
        }

        public void SetContentSize(double cw, double ch)
        {
            // When zoomed, the content size follows the viewport times the zoom and the given
            // width and height are ignored.
            if (ZoomScale != 1)
            {
                _contentWidth = ScrollHelperDelegate.ViewportWidth * ZoomScale;
                _contentHeight = ScrollHelperDelegate.ViewportHeight * ZoomScale;
            }
            else
            {
                _contentWidth = cw;
                _contentHeight = ch;

            }

            // The offset is clamped to the new size, and listeners are told only if clamping moved
            // it.
            double oldX = _contentOffsetX;
            double oldY = _contentOffsetY;
            EnsureValidScrollPositions();

            if (oldX != _contentOffsetX || oldY != _contentOffsetY)
            {
                NotifyUpdateOccurred();
            }
        }

        public double ContentOffsetX { get { return this._contentOffsetX; } }
        public double ContentOffsetY { get { return this._contentOffsetY; } }

        /// <summary>
        /// Setting a new value resizes the content to viewport times zoom and re-clamps the offset;
        /// setting the same value does nothing.
        /// </summary>
        public double ZoomScale
        {
            get { return _zoomScale; }
            set
            {
                if (_zoomScale != value)
                {
                    _zoomScale = value;
                    this.SetContentSize(this.ScrollHelperDelegate.ViewportWidth * _zoomScale, this.ScrollHelperDelegate.ViewportHeight * _zoomScale);
                }
                
            }
        }


        public double MaximumZoomScale
        {
            get { return _maxZoomScale; }
            set
            {
                _maxZoomScale = value;
            }
        }
        public double MinimumZoomScale
        {
            get
            {
                return _minZoomScale;
            }

            set
            {
                _minZoomScale = value;
            }
        }

        /// <summary>
        /// Sets the offset as given with no clamping and always notifies.
        /// </summary>
        public void ScrollTo(double x, double y)
        {
            _contentOffsetX = x;
            _contentOffsetY = y;
            NotifyUpdateOccurred();
        }

        /// <summary>
        /// At zoom 1 the offset is clamped into [MinPosition, ScrollLimit]; Max is applied last, so
        /// content smaller than the viewport pins to the minimum (content 200, viewport 300, no
        /// insets: limit -100, min 0, offset 0). At any other zoom the content is centred: content
        /// 150 in viewport 300 gives -75, content 600 gives 150.
        /// </summary>
        private void EnsureValidScrollPositions()
        {

            if (ZoomScale == 1)
            {
                _contentOffsetY = Math.Min(VScrollLimit, _contentOffsetY);
                _contentOffsetY = Math.Max(MinYPosition, _contentOffsetY);
                _contentOffsetX = Math.Min(HScrollLimit, _contentOffsetX);
                _contentOffsetX = Math.Max(MinXPosition, _contentOffsetX);
            }
            else
            {
                _contentOffsetX = (_contentWidth - ScrollHelperDelegate.ViewportWidth) / 2;
                _contentOffsetY = (_contentHeight - ScrollHelperDelegate.ViewportHeight) / 2;
            }
        }

        private bool _pinchGestureEnabled = true;

        /// <summary>
        /// When enabled, two-finger moves and vertical wheel deltas zoom instead of scrolling.
        /// </summary>
        public void PinchGestureIsEnabled(bool enabled)
        {
            _pinchGestureEnabled = enabled;
        }
        public bool IsPinchGestureEnabled()
        {
            return _pinchGestureEnabled;
        }

        /// <summary>
        /// Only the top and left insets change the minimum offset. If the offset sat exactly at the
        /// old minimum corner, it moves to the new one so the content stays aligned with the inset
        /// origin, and true is returned.
        /// </summary>
        public bool SetInsets(double top, double left, double bottom, double right)
        {
            double oldMinX = MinXPosition;
            double oldMinY = MinYPosition;
            TopInset = top;
            LeftInset = left;
            RightInset = right;

            BottomInset = bottom;

            if (_contentOffsetX == oldMinX && _contentOffsetY == oldMinY)
            {
                _contentOffsetX = MinXPosition;
                _contentOffsetY = MinYPosition;
                return true;
            }

            return false;
        }

        /// <summary>
        /// The smallest allowed offset is negative so the left inset shows before the content;
        /// inset 20 gives -20.
        /// </summary>
        private double MinXPosition
        {
            get
            {
                return LeftInset * -1;
            }
        }

        private double MinYPosition
        {
            get
            {
                return TopInset * -1;
            }
        }
        
        private void StopAnimationTimers()
        {
            _scrollAnimationTimerHorizontal.Stop();
            _scrollAnimationTimerVertical.Stop();
        }
        
        /// <summary>
        /// An axis scrolls when its content plus insets exceeds the viewport, or when bouncing is
        /// on and always-bounce is set for that axis.
        /// </summary>
        private bool CanScrollHorizontally()
        {
            return (SupportsBouncing && AlwaysBounceHorizontal) || ContentWidthWithInsets > ScrollHelperDelegate.ViewportWidth;
        }

        private bool CanScrollVertically()
        {
            return (SupportsBouncing && AlwaysBounceVertical) || ContentHeightWithInsets > ScrollHelperDelegate.ViewportHeight;
        }

        /// <summary>
        /// Moving from two fingers to one re-anchors on the remaining finger so the drag does not
        /// jump. Moving from one finger to two records a new pinch baseline.
        /// </summary>
        private void ResetTouchAnchors(double[] x, double[] y)
        {
            if (_wasMultitouch && !_isMultitouch)
            {
                _anchorPointX = x[0];
                _anchorPointY = y[0];
                _wasMultitouch = false;
                _isMultitouch = false;
            }
            else if (!_wasMultitouch && _isMultitouch)
            {
                _wasMultitouch = true;
                StartMultiTouch(x, y);
            }
        }

        #region Scroll Animation

        /// <summary>
        /// Animates the offset back to the nearest edge of the scroll range using the ordinary
        /// scroll tick. Because the target is already inside the range, the tick never switches to
        /// the bounce phase. Nothing starts if the offset is already in range.
        /// </summary>
        private void BounceHelperH(double duration)
        {
            if (!CanScrollHorizontally())
            {
                return;
            }

            _finalContentOffsetX = _contentOffsetX < MinXPosition
                ? MinXPosition : _contentOffsetX > HScrollLimit
                ? HScrollLimit : _contentOffsetX;


            _previousContentOffsetX = _contentOffsetX;
            if (_finalContentOffsetX != _previousContentOffsetX)
            {
                _scrollHDuration = duration;
                _scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration,
                        _hTickBlock, _scrollAnimationComplete);
            }
        }

        public void BounceHelperV(double duration)
        {
            if (!CanScrollVertically())
            {
                return;
            }

            _finalContentOffsetY = _contentOffsetY < MinYPosition ? MinYPosition : _contentOffsetY > VScrollLimit ? VScrollLimit : _contentOffsetY;


            _previousContentOffsetY = _contentOffsetY;

            if (_finalContentOffsetY != _previousContentOffsetY)
            {
                _scrollVDuration = duration;
                _scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration,
                    _vTickBlock, _scrollAnimationComplete);
            }
        }

        /// <summary>
        /// Callers must set the final and previous horizontal offsets first; AnimateScrollH eases
        /// between them.
        /// </summary>
        public void StartScrollAnimationH(double duration)
        {
            if (!CanScrollHorizontally())
            {
                return;
            }

            _lastX = _contentOffsetX;
            _scrollAnimationRunning = true;

            _scrollHDuration = duration;
            _scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration,
                _hTickBlock, _scrollAnimationComplete);
        }

        public void StartScrollAnimationV(double duration)
        {
            if (!CanScrollVertically())
            {
                return;
            }

            _lastY = _contentOffsetY;
            _scrollAnimationRunning = true;

            _scrollVDuration = duration;
            _scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration,
                _vTickBlock, _scrollAnimationComplete);
        }

        /// <summary>
        /// Overshoot-and-return curve for the bounce phase, where contentOffset is the out-of-range
        /// fling target. The overshoot target is 30% of the distance past the edge. Once the eased
        /// position passes halfway to that target, it is reflected back toward the edge. Upper
        /// example: limit 500, target 600, last 500 gives an overshoot target of 530. An eased
        /// fraction of 0.2 gives 506 and stays there, while 1 gives 530, which is past 515 and so
        /// reflects to 500. An in-range target leaves oldOffset unchanged.
        /// </summary>
        private double CalculateNewScalePositionForBounce(double oldOffset, double contentOffset, double lastPos, double limit, double percentComplete, double minPos)
        {
            double result = oldOffset;
            if (contentOffset <= minPos)
            {
                // For the lower edge, target is scaled from the raw target and the minimum is
                // added after reflection. Example: minimum 0, target -100, last 0 gives -30; an
                // eased fraction of 1 gives -30, which reflects to 0.
                double target = contentOffset * 0.3;

                result = lastPos + CPMathUtility.EaseOutCubic(percentComplete) * (target - lastPos);

                if (result < target / 2)
                {
                    result = target - result;
                }
                result += minPos;
            }

            if (contentOffset >= limit)
            {
                double target = limit + (contentOffset - limit) * 0.3;
                result = lastPos + CPMathUtility.EaseOutCubic(percentComplete) * (target - lastPos);

                if (result > (limit + target) / 2)
                {
                    result = limit + target - result;
                }
            }
            return result;
        }

        private void NotifyUpdateOccurred()
        {
            ScrollHelperDelegate.ScrollPositionUpdated();
        }

        public void AnimateBounceH(double percentComplete)
        {
            double result = CalculateNewScalePositionForBounce(_contentOffsetX, _finalContentOffsetX, _lastX, HScrollLimit, percentComplete, MinXPosition);
            _contentOffsetX = (double)result;
            NotifyUpdateOccurred();
        }

        public void AnimateBounceV(double percentComplete)
        {
            double result = CalculateNewScalePositionForBounce(_contentOffsetY, _finalContentOffsetY, _lastY, VScrollLimit, percentComplete, MinYPosition);
            _contentOffsetY = (double)result;
            NotifyUpdateOccurred();
        }

        /// <summary>
        /// When a fling target lies beyond an edge and the offset has reached that edge, the timer
        /// restarts with the bounce tick for the remaining share of the duration, capped at 1:
        /// duration 2 at 0.6 complete leaves 0.8. Otherwise the offset eases from the previous to
        /// the final offset.
        /// </summary>
        public void AnimateScrollH(double percentComplete)
        {
            if ((_finalContentOffsetX < MinXPosition && _contentOffsetX <= MinXPosition) || (_finalContentOffsetX > HScrollLimit && _contentOffsetX >= HScrollLimit))
            {
                _scrollHDuration = Math.Min(1, _scrollHDuration * (1 - percentComplete));

                _scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration,
                        _hBTickBlock, _scrollAnimationComplete);
            }
            else
            {
                _contentOffsetX = (double)(_previousContentOffsetX + CPMathUtility.EaseOutCubic(percentComplete) * (_finalContentOffsetX - _previousContentOffsetX));
                _lastX = _contentOffsetX;
            }

            NotifyUpdateOccurred();
        }

        public void AnimateScrollV(double percentComplete)
        {
            if ((_finalContentOffsetY < MinYPosition && _contentOffsetY <= MinYPosition) || (_finalContentOffsetY > VScrollLimit && _contentOffsetY >= VScrollLimit))
            {
                _scrollVDuration = Math.Min(1, _scrollVDuration * (1 - percentComplete));

                _scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration,
                    _vBTickBlock, _scrollAnimationComplete);
            }
            else
            {
                _contentOffsetY = (double)(_previousContentOffsetY + CPMathUtility.EaseOutCubic(percentComplete) * (_finalContentOffsetY - _previousContentOffsetY));
                _lastY = _contentOffsetY;
            }

            NotifyUpdateOccurred();
        }

        #endregion

        #region Scroll Events

        /// <summary>
        /// Applies one drag sample: the content moves by the pointer's travel since the last
        /// anchor, and velocity is updated for a later fling.
        /// </summary>
        public void ScrollEventHelper(double ptX, double ptY, double timestamp)
        {
            if (!CanScrollHorizontally() && !CanScrollVertically())
            {
                return;
            }

            if (double.IsNaN(_previousTouchX) || double.IsNaN(_previousTouchY))
            {
                _previousTouchX = ptX;
                _previousTouchY = ptY;
            }

            // Past an edge, drag travel is divided by 3, so a 30-pixel pointer move shifts the
            // content 10.
            double resistanceX = 1.0;
            double resistanceY = 1.0;
            if (this._contentOffsetX < MinXPosition || this._contentOffsetX > HScrollLimit)
            {
                resistanceX = 3;
            }

            if (this._contentOffsetY < MinYPosition || this._contentOffsetY > VScrollLimit)
            {
                resistanceY = 3;
            }

            // An axis that cannot scroll is reset to its minimum offset rather than kept.
            double contentOffsetX = MinXPosition;
            double contentOffsetY = MinYPosition;
            if (CanScrollHorizontally())
            {
                contentOffsetX = this._contentOffsetX + (_anchorPointX - ptX) / resistanceX;
            }

            if (CanScrollVertically())
            {
                contentOffsetY = this._contentOffsetY + (_anchorPointY - ptY) / resistanceY;
            }

            _anchorPointX = ptX;
            _anchorPointY = ptY;

            // A non-positive interval becomes 2 to avoid dividing by zero. Example: a 20-unit move
            // over 10 time units gives velocity 2, while 200 over 5 gives 40, which is clamped to
            // 15.
            double elaspedTime = timestamp - this._previousTouchMoveTimeStamp;
            if (elaspedTime <= 0)
            {
                elaspedTime = 2;
            }

            double diffX = ptX - _previousTouchX;
            // A zero move on an axis keeps the earlier velocity, so a pause in one axis does not
            // cancel its fling.
            if (diffX != 0)
            {
                this._velocityX = Math.Max(Math.Min(15, diffX / elaspedTime), -15);
            }

            double diffY = ptY - _previousTouchY;
            if (diffY != 0)
            {
                this._velocityY = Math.Max(Math.Min(15, diffY / elaspedTime), -15);
            }

            this._previousTouchMoveTimeStamp = timestamp;
            this._previousTouchX = ptX;
            this._previousTouchY = ptY;

            // Read by MouseUpHelper to tell a flick from a release after the pointer has rested.
            this._tempTouchMoveTimeStamp = GetNow();

            _contentOffsetX = contentOffsetX;
            _contentOffsetY = contentOffsetY;
            NotifyUpdateOccurred();
        }

        /// <summary>
        /// Handles one wheel step. Only the larger of the two deltas is kept. With pinch enabled,
        /// the vertical delta zooms about the pointer; otherwise the deltas scroll, scaled by 1000.
        /// The offset is then clamped or set up to bounce, and intercept snapping is scheduled. It
        /// returns true if an offset changed.
        /// </summary>
        private bool MouseWheelHelper(double deltaX, double deltaY, double ptX, double ptY)
        {
            StopAnimationTimers();
            if(Math.Abs(deltaX) > Math.Abs(deltaY))
            {
                deltaY = 0;
            }
            else
            {
                deltaX = 0;
            }

            //If the mouse is always used for scrolling, prevent it interfering with the ultra-scroll delay system set up for finger scrolling.
            _delayMouseWheelAnimator.Stop();
            // Each wheel event cancels the pending intercept pass, so snapping runs only after the
            // wheel has been quiet for the delay.
            _scrollAnimationTimerVertical.Stop();

            double contentOffsetX = _contentOffsetX;
            double contentOffsetY = _contentOffsetY;
            bool scrollingHorizontally = false;
            bool scrollingVertically = false;
            double zoomScale = _zoomScale;

            if (_pinchGestureEnabled)
            {
                // Wheel zoom: tempZoomScale is 1 minus deltaY clamped to ±0.5. Zooming happens
                // only toward a bound not yet reached.
                double baseZoomScale = _contentWidth / ScrollHelperDelegate.ViewportWidth;
                double tempZoomScale = 1 - Math.Min(0.5, Math.Max(-0.5, deltaY));

                if ((deltaY > 0 && baseZoomScale < _maxZoomScale) || (deltaY < 0 && baseZoomScale > _minZoomScale))
                {
                    // touchLeft is the fraction of the content width under the pointer. Shifting
                    // the offset by that fraction of the growth keeps that point fixed. Example:
                    // offset 150, content 600, viewport 300, pointer 150, deltaY 0.2 gives
                    // touchLeft 0.5 and zoom 600/0.8/300 = 2.5, so content becomes 750 and the
                    // offset 225; the point under the pointer stays at half the content.
                    double touchLeft = this._contentOffsetX / _contentWidth + 1.0 / baseZoomScale * ptX / ScrollHelperDelegate.ViewportWidth;
                    double touchTop = this._contentOffsetY / _contentHeight + 1.0 / baseZoomScale * ptY / ScrollHelperDelegate.ViewportHeight;
                    double oldContentWidth = _contentWidth;
                    double oldContentHeight = _contentHeight;

                    zoomScale = _contentWidth / tempZoomScale / ScrollHelperDelegate.ViewportWidth;
                    zoomScale = Math.Min(Math.Max(zoomScale, _minZoomScale), _maxZoomScale);
                    _contentWidth = ScrollHelperDelegate.ViewportWidth * zoomScale;
                    _contentHeight = ScrollHelperDelegate.ViewportHeight * zoomScale;

                    // Below zoom 1 the smaller content is centred instead of anchored at the
                    // pointer.
                    if (zoomScale < 1)
                    {
                        contentOffsetX = (_contentWidth - ScrollHelperDelegate.ViewportWidth) / 2;
                        contentOffsetY = (_contentHeight - ScrollHelperDelegate.ViewportHeight) / 2;
                    }
                    else
                    {
                        contentOffsetX = Math.Max(0, Math.Min(HScrollLimit, contentOffsetX + (_contentWidth - oldContentWidth) * touchLeft));
                        contentOffsetY = Math.Max(0, Math.Min(VScrollLimit, contentOffsetY + (_contentHeight - oldContentHeight) * touchTop));
                    }
                }
            }
            else
            {
                // Past an edge a wheel step is divided by 25, so deltaY 0.1 moves 4 instead of
                // 100.
                if (_contentOffsetX < MinXPosition || _contentOffsetX > HScrollLimit)
                    deltaX /= 25.0;

                if (CanScrollHorizontally() && deltaX != 0)
                {
                    contentOffsetX += deltaX * 1000;
                }

                if (_contentOffsetY < MinYPosition || _contentOffsetY > VScrollLimit)
                    deltaY /= 25.0;

                if (CanScrollVertically() && deltaY != 0)
                {
                    // Positive deltaY lowers the vertical offset, while positive deltaX raises the
                    // horizontal one.
                    contentOffsetY -= deltaY * 1000 * 1;
                }
            }


            // Without bouncing, the new offset is clamped to the scroll range on each axis.
            if (SupportsBouncing == false)
            {
                if (contentOffsetX < MinXPosition)
                {
                    contentOffsetX = MinXPosition;
                }
                else if (contentOffsetX > HScrollLimit)
                {
                    contentOffsetX = HScrollLimit;
                }
                if (contentOffsetY < MinYPosition)
                {
                    contentOffsetY = MinYPosition;
                }
                else if (contentOffsetY > VScrollLimit)
                {
                    contentOffsetY = VScrollLimit;
                }
            }

            // An axis counts as scrolled only if its offset changed and bouncing is on or the new
            // offset is in range.
            if (this._contentOffsetX != contentOffsetX)
            {
                // Indicates content horizontal position axis has changed
                if (this.SupportsBouncing || (contentOffsetX >= MinXPosition && contentOffsetX <= HScrollLimit))
                {
                    scrollingHorizontally = true;
                    this._contentOffsetX = contentOffsetX;
                }
            }

            if (this._contentOffsetY != contentOffsetY)
            {
                // Indicates content vertical position axis has changed
                if (this.SupportsBouncing || (contentOffsetY >= MinYPosition && contentOffsetY <= VScrollLimit))
                {
                    scrollingVertically = true;
                    this._contentOffsetY = contentOffsetY;
                }
            }

            if (_zoomScale != zoomScale)
            {
                _zoomScale = zoomScale;
            }

            // With bouncing, an out-of-range wheel offset starts an animation back to the range
            // edge right away.
            if (!_pinchGestureEnabled && SupportsBouncing)
            {
                if (_contentOffsetX < MinXPosition || _contentOffsetX > HScrollLimit)
                {
                    BounceHelperH(0.7);
                }

                if (_contentOffsetY < MinYPosition || _contentOffsetY > VScrollLimit)
                {
                    // The vertical overshoot is first capped at 50 below -50 or 50 above the
                    // limit, so repeated wheel steps cannot push it further before the bounce.
                    double limit = 50;
                    //make sure we don't exceed too much
                    if (_contentOffsetY < -limit)
                    {
                        _contentOffsetY = -limit;
                    }
                    else if (_contentOffsetY > VScrollLimit + limit)
                    {
                        _contentOffsetY = VScrollLimit + limit;
                    }
                    BounceHelperV(0.5);
                }
            }

            if (scrollingHorizontally || scrollingVertically)
            {
                // Flags record which axes moved, so the delayed pass only consults the intercept
                // for those axes.
                if (InterceptHPosAction != null || InterceptVPosAction != null)
                {
                    if (scrollingHorizontally)
                    {
                        this._mouseWheelDidMoveHorizontal = true;
                    }
                    if (scrollingVertically)
                    {
                        this._mouseWheelDidMoveVertical = true;
                    }
                    //The intercept work needs a delay or else it seems the scroll wheel makes it fire too quickly
                    this._delayMouseWheelAnimator.StartAndFireOnce(0.25, () =>
                    {
                        this.MouseWheelInterceptDelay();
                    });
                }
                NotifyUpdateOccurred();
                return true;
            }

            return false;
        }
        /// <summary>
        /// Runs once after wheel scrolling settles. Each intercept that applies maps the current
        /// offset, with velocity 0, to a snapped offset, and a 0.25 animation moves there if it
        /// differs. The flags are then cleared.
        /// </summary>
        private void MouseWheelInterceptDelay()
        {
            if (InterceptVPosAction != null && this._mouseWheelDidMoveVertical)
            {
                double newImageY = InterceptVPosAction(this._contentOffsetY, 0);
                this._finalContentOffsetY = newImageY;
                if (_contentOffsetY != _finalContentOffsetY)
                {
                    this._previousContentOffsetY = this._contentOffsetY;
                    this.StartScrollAnimationV(0.25);
                }
            }
            if (InterceptHPosAction != null && this._mouseWheelDidMoveHorizontal)
            {
                double newImageXY = InterceptHPosAction(this._contentOffsetX, 0);
                this._finalContentOffsetX = newImageXY;
                if (_contentOffsetX != _finalContentOffsetX)
                {
                    this._previousContentOffsetX = this._contentOffsetX;
                    this.StartScrollAnimationH(0.25);
                }
            }

            this._mouseWheelDidMoveHorizontal = this._mouseWheelDidMoveVertical = false;
        }


        /// <summary>
        /// Handles release. Without paging or intercepts, a release more than 100 time units after
        /// the last move (or with no move recorded) gives no fling, only a return to range.
        /// Otherwise a fling target is derived from velocity and each axis is animated, bounced or
        /// intercepted.
        /// </summary>
        private void MouseUpHelper()
        {
            StopAnimationTimers();
            double nowTimeStamp = GetNow();
            if (!PagingEnabled)
            {
                if (InterceptHPosAction == null && InterceptVPosAction == null)
                {
                    if ((nowTimeStamp - _tempTouchMoveTimeStamp > 100) || double.IsNaN(_previousTouchX) || double.IsNaN(_previousTouchY))
                    {

                        if (_contentOffsetX < MinXPosition || _contentOffsetX > HScrollLimit)
                        {
                            BounceHelperH(1);
                        }

                        if (_contentOffsetY < MinYPosition || _contentOffsetY > VScrollLimit)

                        {
                            BounceHelperV(1);
                        }

                        return;
                    }
                }
            }

            //Kinetic scrolling
            _previousContentOffsetX = _contentOffsetX;
            _previousContentOffsetY = _contentOffsetY;

            _scrollDisplacementX = _velocityX / DECELERATION;
            _scrollDisplacementY = _velocityY / DECELERATION;

            // Fling targets are clamped to half a viewport beyond either end. Example: viewport
            // 300, content 1000, no insets gives [-150, 850] against a scroll limit of 700;
            // AnimateScroll then switches to the bounce phase at the edge.
            double scrollWidth = ScrollHelperDelegate.ViewportWidth / 2;
            double scrollHeight = ScrollHelperDelegate.ViewportHeight / 2;
            double minScrollXPosition = MinXPosition - scrollWidth;
            double minScrollYPosition = MinYPosition - scrollHeight;
            double maxScrollXPosition = ContentWidthWithInsets - scrollWidth;
            double maxScrollYPosition = ContentHeightWithInsets - scrollHeight;

            _finalContentOffsetX = Math.Min(maxScrollXPosition, Math.Max(minScrollXPosition, _contentOffsetX + _scrollDisplacementX));
            _finalContentOffsetY = Math.Min(maxScrollYPosition, Math.Max(minScrollYPosition, _contentOffsetY + _scrollDisplacementY));

            if (InterceptVPosAction != null)
            {
                // The intercept may replace the target, for example to snap; it always animates,
                // even when the target equals the current offset.
                _finalContentOffsetY = InterceptVPosAction(_finalContentOffsetY, _velocityY);

                //Vary the animation length based on how rabid the flick is.
                double velocityAbsValue = Math.Abs(_velocityY);
                // Duration grows with speed and then falls: velocity 0 gives 1, velocity 5 gives
                // 2, the peak at 7.5 gives 2.125, and 15 gives 1 again.
                double animationLength = ((-0.02 * velocityAbsValue * velocityAbsValue + 0.3 * velocityAbsValue + 1.0) * MUlTIPLIER);
                StartScrollAnimationV(animationLength);
            }
            else if (_contentOffsetY < MinYPosition || _contentOffsetY > VScrollLimit)
            {
                BounceHelperV(1);
            }
            else if (_finalContentOffsetY != _contentOffsetY)
            {

                //Vary the animation length based on how rabid the flick is.
                double velocityAbsValue = Math.Abs(_velocityY);
                double animationLength = ((-0.02 * velocityAbsValue * velocityAbsValue + 0.3 * velocityAbsValue + 1.0) * MUlTIPLIER);
                StartScrollAnimationV(animationLength);
            }

            if (InterceptHPosAction != null)
            {
                _finalContentOffsetX = InterceptHPosAction(_finalContentOffsetX, _velocityX);

                //Vary the animation length based on how rabid the flick is.
                double velocityAbsValue = Math.Abs(_velocityX);
                double animationLength = ((-0.02 * velocityAbsValue * velocityAbsValue + 0.3 * velocityAbsValue + 1.0) * MUlTIPLIER);
                StartScrollAnimationH(animationLength);
            }
            else if (_contentOffsetX < MinXPosition || _contentOffsetX > HScrollLimit)
            {
                BounceHelperH(1);
            }
            else if (_finalContentOffsetX != _contentOffsetX)
            {
                double animationLength = 0.0;
                // Paging moves at most one page per fling: a displacement beyond ±350 steps the
                // start page, and the result is clamped to [0, maxPage]. maxPage truncates:
                // content 1000 with viewport 300 gives 3.33 - 1, so 2. The target is the page
                // times the viewport width, animated over 0.5.
                if (PagingEnabled)
                {
                    // for X PagingEnabled.
                    int newStartDragPage = _startDragPage;
                    int maxPage = (int)((ContentWidthWithInsets / ScrollHelperDelegate.ViewportWidth) - 1);

                    if (_scrollDisplacementX > 350)
                    {

                        newStartDragPage++;
                    }
                    else if (_scrollDisplacementX < -350)
                    {

                        newStartDragPage--;
                    }
                    if (newStartDragPage < 0)
                    {
                        newStartDragPage = 0;
                    }
                    else if (newStartDragPage > maxPage)
                    {
                        newStartDragPage = maxPage;
                    }

                    animationLength = 0.5 * MUlTIPLIER;
                    _finalContentOffsetX = newStartDragPage * ScrollHelperDelegate.ViewportWidth;
                }
                else
                {
                    double velocityAbsValue = Math.Abs(_velocityX);
                    animationLength = ((-0.02 * velocityAbsValue * velocityAbsValue + 0.3 * velocityAbsValue + 1.0) * MUlTIPLIER);
                }

                StartScrollAnimationH(animationLength);
            }
        }

        /// <summary>
        /// One finger is handled as a touch drag. Two fingers pinch-zoom about their midpoint, and
        /// the move is ignored if that midpoint is outside the viewport. Three or more fingers, or
        /// a pinch that changes nothing, return false.
        /// </summary>
        private bool TouchMoveHelper(double[] x, double[] y)
        {
            this._isMultitouch = x.Length > 1;

            if (!_isMultitouch)
            {
                return ProcessMouseMove(x[0], y[0], false);
            }
            else if (x.Length == 2)
            {
                double firstPointX = x[0];
                double firstPointY = y[0];
                double secondPointX = x[1];
                double secondPointY = y[1];

                double midPointX = Math.Min(firstPointX, secondPointX) + Math.Abs(firstPointX - secondPointX) / 2;
                double midPointY = Math.Min(firstPointY, secondPointY) + Math.Abs(firstPointY - secondPointY) / 2;

                if (midPointX < 0 || midPointX > ScrollHelperDelegate.ViewportWidth || midPointY < 0 || midPointY > ScrollHelperDelegate.ViewportHeight)
                {
                    return false;
                }

                // The anchors are not updated during a pinch, so this is the distance at pinch
                // start. Zoom is the start zoom times the distance ratio: start 100, now 150,
                // start zoom 1 gives 1.5, clamped to [min, max].
                double prevPinchDistance = Math.Sqrt(Math.Pow(_anchorPointX - _anchorPointX2, 2) + Math.Pow(_anchorPointY - _anchorPointY2, 2));
                double pinchDistance = Math.Sqrt(Math.Pow(firstPointX - secondPointX, 2) + Math.Pow(firstPointY - secondPointY, 2));
                bool zoomIn = prevPinchDistance < pinchDistance;
                double zoomScale = _contentWidth / ScrollHelperDelegate.ViewportWidth;
                double contentOffsetX = _contentOffsetX;
                double contentOffsetY = _contentOffsetY;
                if (_pinchGestureEnabled)
                {
                    if (!zoomIn && zoomScale > _minZoomScale || zoomIn && zoomScale < _maxZoomScale)
                    {
                        zoomScale = (float)Math.Max(_minZoomScale, Math.Min(_maxZoomScale, _prevZoomScale * pinchDistance / prevPinchDistance));
                        // The focal fractions are computed from the pinch-start offset and size,
                        // so the point under the starting midpoint stays fixed as the scale
                        // changes.
                        double touchLeft = _previousContentOffsetX / _prevContentWidth + 1.0 / _prevZoomScale * midPointX / ScrollHelperDelegate.ViewportWidth;
                        double touchTop = _previousContentOffsetY / _prevContentHeight + 1.0 / _prevZoomScale * midPointY / ScrollHelperDelegate.ViewportHeight;

                        _contentWidth = ScrollHelperDelegate.ViewportWidth * zoomScale;
                        _contentHeight = ScrollHelperDelegate.ViewportHeight * zoomScale;

                        if (zoomScale < 1)
                        {
                            contentOffsetX = (_contentWidth - ScrollHelperDelegate.ViewportWidth) / 2;
                            contentOffsetY = (_contentHeight - ScrollHelperDelegate.ViewportHeight) / 2;
                        }

                        else
                        {
                            // At zoom 1 or more, the offset is only kept non-negative; it is not
                            // clamped to the upper limit.
                            contentOffsetX = (float)Math.Max(0f, _previousContentOffsetX + touchLeft * (_contentWidth - _prevContentWidth));
                            contentOffsetY = (float)Math.Max(0f, _previousContentOffsetY + touchTop * (_contentHeight - _prevContentHeight));
                        }
                    }
                }


                if (_contentOffsetX != contentOffsetX || _contentOffsetY != contentOffsetY || zoomScale != _zoomScale)
                {
                    _contentOffsetX = contentOffsetX;
                    _contentOffsetY = contentOffsetY;
                    _zoomScale = zoomScale;
                    NotifyUpdateOccurred();
                    return true;
                }
            }

            return false;
        }

        #endregion

        #region Public Interface Methods

        /// <summary>
        /// MouseDown handler:  Sets mouseDown to true, and updates scrolling anchor points
        /// </summary>
        /// <param name="x">current X of the mouse pointer</param>
        /// <param name="y">current Y of the mouse pointer</param>
        public void HandleMouseDown(double x, double y)
        {
            ProcessDown(x, y, true);
        }

        /// <summary>
        /// Touch always starts a drag; a mouse starts one only when AllowMouseDrag is set. The
        /// start page rounds offset over viewport width to the nearest page: 650 / 300 = 2.17 gives
        /// 2, and 800 / 300 = 2.67 gives 3.
        /// </summary>
        private void ProcessDown(double x, double y, bool isMouse)
        {
            if (!isMouse || AllowMouseDrag)
            {
                // Scrolling is cleared so that a drag must pass the touch slop again before it
                // moves content.
                _isScrolling = false;
                StopAnimationTimers();
                double percent = _contentOffsetX / ScrollHelperDelegate.ViewportWidth;
                _startDragPage = (int)percent;

                if (percent - _startDragPage  > 0.5)
                {
                    _startDragPage++;
                }

                _previousTouchMoveTimeStamp = GetNow();
                _startX = x;
                _startY = y;
                _mouseDown = true;
                _previousTouchX = x;
                _previousTouchY = y;
                _anchorPointX = x;
                _anchorPointY = y;
            }
        }
        
        /// <summary>
        /// MouseUp handler: If scrolling, hands off to the kinetic scroll handling
        /// </summary>
        public void HandleMouseUp()
        {
            ProcessUp(true);
        }

        /// <summary>
        /// A fling starts only if this gesture passed the slop; a tap or a click releases without
        /// moving anything.
        /// </summary>
        private void ProcessUp(bool isMouse)
        {
            if (!isMouse || AllowMouseDrag)
            {
                _mouseDown = false;
                if (_isScrolling)
                {
                    _isScrolling = false;
                    MouseUpHelper();
                }
            }
        }

        /// <summary>
        /// Captures the pinch baseline: zoom, size, offset and both finger positions.
        /// TouchMoveHelper scales relative to these.
        /// </summary>
        private void StartMultiTouch(double[] x, double[] y)
        {
            _isMultitouch = true;
            _prevZoomScale = this._zoomScale;
            _prevContentWidth = this._contentWidth;
            _prevContentHeight = this._contentHeight;
            _previousContentOffsetX = this._contentOffsetX;
            _previousContentOffsetY = this._contentOffsetY;
            _anchorPointX = x[0];
            _anchorPointY = y[0];
            _anchorPointX2 = x[1];
            _anchorPointY2 = y[1];
        }

        /// <summary>
        /// Single or multi touch finger down so we can set different anchor positions in the cases 
        /// of one or two fingers down.
        /// </summary>
        public void HandleTouchStart(double[] x, double[] y)
        {
            // The first finger always sets the drag anchor; a second finger also records the pinch
            // baseline.
            ProcessDown(x[0], y[0], false);

            if (x.Length > 1)
            {
                StartMultiTouch(x, y);
            }
        }
        
        public bool HandleTouchMove(double[] x, double[] y)
        {

            // The finger count is updated before ResetTouchAnchors so it can detect a change
            // between one and two fingers.
            this._isMultitouch = x.Length > 1;
            ResetTouchAnchors(x, y);
            return TouchMoveHelper(x, y);
        }

        public void HandleTouchEnd(int numTouches)
        {
            this._isMultitouch = false;
            _wasMultitouch = false;
            _mouseDown = false;
            // Only the scale value is raised to the minimum; the content size is not recomputed
            // here.
            if (_zoomScale < _minZoomScale)
            {
                _zoomScale = _minZoomScale;
            }

            ProcessUp(false);
        }

        /// <summary>
        /// Uses a platform-measured velocity in place of the tracked one and runs the fling logic
        /// at once, whether or not a drag passed the slop.
        /// </summary>
        public void HandleTouchVelocity(double x, double y)
        {
            _velocityX = x;
            _velocityY = y;
            MouseUpHelper();
        }

        public bool HandleMouseWheel(double x, double y, double deltaX, double deltaY)
        {
            // The wheel is also gated by AllowMouseDrag; the pointer position and deltas are
            // passed on in reordered arguments.
            return AllowMouseDrag && MouseWheelHelper(deltaX, deltaY, x, y);
        }
        /// <summary>
        /// Largest horizontal offset: content 1000 with left and right insets of 20 in a 300
        /// viewport gives 740, against a minimum of -20.
        /// </summary>
        private double HScrollLimit
        {
            get { return ContentWidthWithInsets - ScrollHelperDelegate.ViewportWidth; }
        }
        private double VScrollLimit
        {
            get { return ContentHeightWithInsets - ScrollHelperDelegate.ViewportHeight; }
        }
        public double ContentHeightWithInsets
        {
            get { return this._contentHeight + this.BottomInset + this.TopInset; }
        }
        public double ContentWidthWithInsets
        {
            get { return this._contentWidth + this.RightInset + this.LeftInset; }
        }
        /// <summary>
        /// Once the pointer moves more than the platform touch slop on an axis that can scroll, the
        /// drag becomes a scroll and stays one until release.
        /// </summary>
        private bool EnsureIsScrolling(double x, double y)
        {
            if (!_isScrolling)
            {
                double touchSlop = NativeUIUtility.Utility().ScrollingTouchSlop;
                double diffX = x - _previousTouchX;
                double diffY = y - _previousTouchY;
                if (CanScrollHorizontally() && Math.Abs(diffX) > touchSlop)
                {
                    _isScrolling = true;
                }
                else if (CanScrollVertically() && Math.Abs(diffY) > touchSlop)
                {
                    _isScrolling = true;
                }
            }

            return _isScrolling;
        }

        public bool HandleMouseMove(double x, double y)
        {
            return ProcessMouseMove(x, y, true);
        }
        
        /// <summary>
        /// Moves take effect only while the pointer is down. The return value reports whether this
        /// gesture is currently scrolling, even when this move was below the slop.
        /// </summary>
        private bool ProcessMouseMove(double x, double y, bool isMouse)
        {
            if (!isMouse || AllowMouseDrag)
            {
                if (_mouseDown)
                {
                    _isScrolling = EnsureIsScrolling(x, y);
                    if (_isScrolling)
                    {
                        ScrollEventHelper(x, y, GetNow());
                    }
                }

                return _isScrolling;
            }

            return false;
        }

        /// <summary>
        /// Reads the clock of the horizontal animation timer, so drag, release and animation times
        /// are compared on one base.
        /// </summary>
        public double GetNow()
        {
            return _scrollAnimationTimerHorizontal.GetNow();
        }
        #endregion

        #region Hover

        /// <summary>
        /// Method used to fulfill the CPView's interface during mouse hover.  Does nothing in WPF.
        /// </summary>
        public void HandleMouseEnter()
        {

        }

        /// <summary>
        /// Clears the mouse down state when the pointer leaves.
        /// </summary>
        public void HandleMouseLeave()
        {
            // Later moves stop dragging until the next down, but the scrolling flag stays as it
            // was.
            _mouseDown = false;   
        }

        #endregion

        /// <summary>
        /// Stops all three timers, so no animation or delayed intercept pass fires after unloading.
        /// </summary>
        public void Unload()
        {
            if (_scrollAnimationTimerHorizontal != null)
            {
                this._scrollAnimationTimerHorizontal.Stop();
            }
            if (_scrollAnimationTimerVertical != null)
            {
                this._scrollAnimationTimerVertical.Stop();
            }
            if (_delayMouseWheelAnimator != null)
            {
                this._delayMouseWheelAnimator.Stop();
            }
        }

    }
}
