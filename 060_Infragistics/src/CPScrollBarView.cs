/*
 * Draws one scroll bar, horizontal or vertical, as a thumb child plus a thin track view, and
 * converts between content units and the bar's own pixel space. UpdateScrollBar derives thumb
 * length and position from offset, viewport and content size. It stores the pixel-space values
 * that thumb drags and track clicks later convert back, through NotifyThumbMoved, into content
 * offsets for ThumbMoved listeners. Hovering switches to the large thumb and blocks hiding;
 * leaving the bar or releasing the thumb shrinks the thumb and animates the bar hidden.
 * AnimateUpdateScrollBar wraps UpdateScrollBar in a theme-length animation.
 */
using System;
using System.Linq;
using System.Windows.Media;

namespace Infragistics
{
    public class CPScrollBarView : CPView
    {
        private CPScrollBarThumbView _thumbView;
        private CPViewBase _borderView;
        private bool _isVerticalOrientation;
        /// <summary>
        /// These three hold content-unit values as last passed to UpdateScrollBar. The _native
        /// fields below are the same quantities scaled to the bar's length in pixels.
        /// </summary>
        private double _currentOffset;
        private double _contentSize;
        private double _currentViewportSize;
        private double _nativeOffset;
        private double _nativeContentSize;
        private double _nativeViewportSize;
        /// <summary>
        /// Thumb start and length along the bar, in the bar's pixel space, clamped so the thumb
        /// stays inside the bar.
        /// </summary>
        private double _thumbLocation;
        private double _thumbLength;
        /// <summary>
        /// Receives the drag flag and the new offset in content units.
        /// </summary>
        public DoubleObjectBlock ThumbMoved;
        public ExecutionBlock ThumbReleased;
        /// <summary>
        /// Toggled by hover: the large thumb shows while the pointer is over the bar, and only then
        /// does track-click paging work.
        /// </summary>
        public bool UseLargeThumb = false;
        public double FrontInset;
        /// <summary>
        /// Read by CPScrollViewBase to decide whether to restart its fade timer.
        /// </summary>
        public bool IsScrollBarVisible;
        public bool AlwaysVisible;
        /// <summary>
        /// False while the pointer is over the bar, so a timed hide request leaves the bar showing.
        /// </summary>
        private bool _canHide = true;
        private bool _supportsTouch = false;
        /// <summary>
        /// Set when the thumb switches between small and large, so an AlwaysVisible bar still
        /// re-lays out once.
        /// </summary>
        private bool _isScrollDirty;
        /// <summary>
        /// Direction fixed by the first track press of a hold: -1 toward the start, 1 toward the
        /// end, 0 when no press is held.
        /// </summary>
        private int _mouseDownScrollDirection = 0;

        public CPScrollBarView(string contextId, bool vertical)
            : base(contextId)
        {
            _isVerticalOrientation = vertical;
            this.ClipToBounds = true;
            // Fully transparent background; only the thumb and the track view are seen.
            this.SetBackgroundColor(ColorUtility.CreateNativeColor(0,0,0,0));
            
            _thumbView = new CPScrollBarThumbView(ContextId, vertical);
            _thumbView.SetBackgroundColor(ThumbColor);
            // Thumb drags arrive as pixel deltas and go through ThumbUpdated with drag set to
            // true.
            _thumbView.ThumbMoved = delegate(object change) { ThumbUpdated(true, (double)change); };
            // On release the listener is told first. The thumb then shrinks and hides, unless the
            // pointer is still over the bar.
            _thumbView.ThumbReleased = delegate()
            {
                if (ThumbReleased != null)
                {
                    ThumbReleased();
                }
                HideThumb();
            };

            AddSubview(_thumbView);

            _borderView = new CPViewBase(ContextId);
            _borderView.SetBackgroundColor(BarColor);
            AddSubview(_borderView);
            UIUtility.SetAccessibilityName(_borderView, "borderView");
            UIUtility.SetAccessibilityName(_thumbView, "thumbView");
        }

        protected virtual System.Windows.Media.Color ThumbColor { get { return CurrentTheme.ScrollBarThumbColor.Native; } }
        protected virtual System.Windows.Media.Color BarColor { get { return CPTheme.ClearColor().Native; } }

        /// <summary>
        /// Converts a thumb drag into a content offset. Example: a 400 px bar with viewport 500 and
        /// content 2000 gives native content 1600. A thumb at 100 dragged by 15 maps to 1600 * 115
        /// / 400 = 460, clamped to 0..1200. NotifyThumbMoved turns that into 2000 * 460 / 1600 =
        /// 575. The bar is then redrawn at once at that offset, without animation.
        /// </summary>
        private void ThumbUpdated(bool drag, double change)
        {
            if (ThumbMoved != null)
            {
                double newLocation = (_nativeContentSize * ((_thumbLocation + change) / (double)_nativeViewportSize));
                newLocation = Math.Max(0, Math.Min(newLocation, _nativeContentSize - _nativeViewportSize));
                
                newLocation = NotifyThumbMoved(drag, newLocation - FrontInset);

                UpdateScrollBar(newLocation, _currentViewportSize, _contentSize, false);
            }
        }

        public void AnimateUpdateScrollBar(double offset, double viewportSize, double size, bool hide)
        {
            // Always-visible bars ignore hide requests and redraw only when the thumb size
            // changed.
            if (AlwaysVisible)
            {
                IsScrollBarVisible = true;
                hide = false;
                if (!_isScrollDirty)
                {
                    return;
                }
            }
            // Stops without animating when hiding is blocked by hover or the bar is already
            // hidden; either way the bar is reported as not visible.
            if (_canHide == false && hide != false || (hide && IsHidden == true))
            {
                IsScrollBarVisible = false;
                return;
            }

            // Only this path clears _isScrollDirty, so an AlwaysVisible bar redraws once per thumb
            // size change.
            _isScrollDirty = false;
            bool storedHide = hide;
            Animate(CurrentTheme.AnimationDuration, delegate() { UpdateScrollBar(offset, viewportSize, size, storedHide); }, delegate(bool finished) { });
        }

        protected virtual double ScrollbarThickness { get { return 0; } }
        protected virtual double ThumbPadding { get { return NativeUIUtility.Utility().Densify(2); } }
        protected virtual double ThumbSmallSize { get { return NativeUIUtility.Utility().Densify(8); } }
        protected virtual double ThumbLargeSize { get { return CurrentTheme.Padding15; } }
        protected virtual double ThumbLargeCornerRadius { get { return CurrentTheme.ItemCornerRadius; } }
        protected virtual double ThumbSmallCornerRadius { get { return CurrentTheme.SmallCornerRadius; } }
        /// <summary>
        /// Lays out the thumb and track from content-unit values, scaled to CurrentHeight or
        /// CurrentWidth. The three size arguments must share units, and the bar has to be measured
        /// before this runs.
        /// </summary>
        public void UpdateScrollBar(double offset, double viewPortSize, double size, bool hide)
        {
            // Nothing to scroll, or less than 0.001 to scroll: the whole bar is hidden and no
            // layout state is stored.
            if (size <= viewPortSize || size - viewPortSize < 0.001)
            {
                IsHidden = true;
                IsScrollBarVisible = false;
                return;
            }
            IsHidden = false;
            IsScrollBarVisible = !hide;
            _currentViewportSize = viewPortSize;
            _currentOffset = offset;
            _contentSize = size;
            if (_isVerticalOrientation)
            {
                _nativeViewportSize = CurrentHeight;
            }
            else
            {
                _nativeViewportSize = CurrentWidth;
            }
            // Example: content 2000, viewport 500 and a 400 px bar give native content 1600. An
            // offset of 500 gives percent 0.25 and a native offset of 400.
            _nativeContentSize = (_contentSize / (double)_currentViewportSize) * _nativeViewportSize;
            double percent = _currentOffset / (double)_contentSize;
            _nativeOffset = _nativeContentSize * percent;

            double size1;
            if (this.UseLargeThumb)
            {
                size1 = ThumbLargeSize;
                _thumbView.SetCornerRadius(ThumbLargeCornerRadius);
            }
            else
            {
                size1 = ThumbSmallSize;
                _thumbView.SetCornerRadius(ThumbSmallCornerRadius);
            }
            double minSize = CurrentTheme.Padding25;
            double thumbPadding = ThumbPadding;
            // thumbFront is the thumb's thickness across the bar: the chosen size less padding on
            // both sides.
            double thumbFront = size1 - (thumbPadding * 2);
            // Thumb length is the viewport's share of the bar, truncated to whole pixels and never
            // below the theme minimum. In the example that is 400 * 400 / 1600 = 100, placed at
            // 400 * 0.25 = 100 and clamped to 0..300.
            _thumbLength = Math.Max(minSize, (int)(_nativeViewportSize * ((double)_nativeViewportSize/_nativeContentSize)));
            _thumbLocation = _nativeViewportSize * percent;
            _thumbLocation  = Math.Max(0, Math.Min(_thumbLocation, _nativeViewportSize - _thumbLength));
            // While the thumb is held, its size and place are left alone so the drag tracks the
            // pointer. Otherwise, overscroll past either end shortens the thumb.
            if (!_thumbView.IsMouseDown())
                {
                    //pull more back in if overscolling
                    if (_nativeOffset < 0)
                    {
                        // _nativeOffset is negative here, so adding it shortens the thumb by the
                        // overscroll amount.
                        _thumbLength = Math.Max(minSize, _thumbLength + _nativeOffset);
                    }
                    else if (_nativeOffset + _nativeViewportSize > _nativeContentSize)
                    {
                        // Example: offset 1600 maps to native 1280, and 1280 + 400 - 1600 = 80 px
                        // past the end. The thumb, clamped at 300, becomes 20 px long at 380 if 20
                        // is above the minimum; otherwise it is pinned to the end at the minimum
                        // length.
                        double extra = ((_nativeOffset + _nativeViewportSize) - _nativeContentSize);
                        if (_thumbLength - extra > minSize)
                        {
                            _thumbLength -= extra;
                            _thumbLocation += extra;
                        }
                        else
                        {
                            _thumbLength = minSize;
                            _thumbLocation = _nativeViewportSize - minSize;
                        }
                    }
                }


            double border = (ScrollbarThickness);

            // The value passed for the thumb is 0 when hiding and 1 otherwise. The track's value
            // is 1 only while the large thumb is shown.
            double borderOpacity = 1.0;
            if (hide)
                borderOpacity = 0.0;

            double maxOpacity = 0.0;
            if (UseLargeThumb && !hide)
                maxOpacity = 1.0;

            if (_isVerticalOrientation)
            {
                // The thumb sits thumbPadding in from the right edge. The track lies just outside
                // it, ScrollbarThickness wide, and runs the bar's full height.
                var rightPos = CurrentWidth - thumbFront - thumbPadding;
                MeasureView(_thumbView, rightPos, _thumbLocation, thumbFront, _thumbLength, borderOpacity);
                MeasureView(_borderView, rightPos - thumbPadding - border, 0, border, CurrentHeight, maxOpacity);
            }
            else
            {
                // Horizontal mirror: the thumb is inset from the bottom edge, and the track lies
                // just above it across the full width.
                var topPos = CurrentHeight - thumbFront - thumbPadding;
                MeasureView(_thumbView, _thumbLocation, topPos, _thumbLength, thumbFront, borderOpacity);
                MeasureView(_borderView, 0, topPos - border - thumbPadding, CurrentWidth, border, maxOpacity);
            }
            // Gives the thumb's delta computation the position it is now drawn at.
            _thumbView.ThumbLocation = _thumbLocation;
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        public bool SupportsTouch
        {
            get { return _supportsTouch; }
            set {
                _supportsTouch = value;
                // Forwarded so the thumb accepts touch presses under the same rule as the track.
                if (_thumbView != null)
                {
                    _thumbView.SupportsTouch = value;
                }
            }
        }

        #region Mouse
        protected override void HandleMouseEnter(double x, double y)
        {
            // Marked dirty only if the thumb was small, so an always-visible bar grows to the
            // large thumb once on entry.
            _isScrollDirty = !UseLargeThumb;
            UseLargeThumb = true;
            _canHide = false;
            AnimateUpdateScrollBar(_currentOffset, _currentViewportSize, _contentSize, false);
            base.HandleMouseEnter(x, y);
        }

        protected override void HandleMouseLeave(double x, double y)
        {
            _canHide = true;
            HideThumb();
            base.HandleMouseLeave(x, y);
        }

        private void HideThumb()
        {
            // Skipped while the thumb is pressed or the pointer is over the bar. Otherwise the bar
            // is animated hidden with the small thumb.
            if (!_thumbView.IsMouseDown() && _canHide)
            {    
                _isScrollDirty = UseLargeThumb == true;
                UseLargeThumb = false;
                AnimateUpdateScrollBar(_currentOffset, _currentViewportSize, _contentSize, true);
            }
        }

        protected override bool HandleMouseDown(double x, double y, bool quietly)
        {
            return HandleDown(x, y, quietly);
        }

        protected override bool HandleTouchDown(double x, double y, bool quietly)
        {
            return this.SupportsTouch && HandleDown(x, y, quietly);
        }

        /// <summary>
        /// Track-click paging. It runs only when there is a listener and the large thumb is
        /// showing, and it moves one bar length toward the click.
        /// </summary>
        private bool HandleDown(double x, double y, bool quietly)
        {
            if (ThumbMoved != null && UseLargeThumb)
            {
                double clickLocation =  _isVerticalOrientation ? y : x; 
                double updateOffset = _nativeViewportSize;
                if (clickLocation < _thumbLocation)
                {
                    updateOffset *= -1;
                }             

                // The first press of a hold fixes the direction. Later presses that would page the
                // other way are swallowed. So are forward presses that land before the thumb's far
                // end, so paging stops once the thumb reaches the pointer.
                if(_mouseDownScrollDirection == 0) 
                {
                    _mouseDownScrollDirection = updateOffset < 0 ? -1 : 1;
                }

                if ((updateOffset < 0 && _mouseDownScrollDirection > 0)
                    || (updateOffset > 0 && _mouseDownScrollDirection < 0)) 
                {
                    return true; 
                }

                if (_mouseDownScrollDirection > 0 && clickLocation < (_thumbLocation + _thumbLength))
                {
                    return true;
                }
                
                // The target is clamped to 0..nativeContent - nativeViewport. With native offset
                // 400, a 400 px bar and native content 1600, a forward page lands at 800, reported
                // as content offset 1000 when FrontInset is 0.
                updateOffset = Math.Max(0, Math.Min(_nativeContentSize - _nativeViewportSize, _nativeOffset + updateOffset));
                // If the button is still down when the animation ends, HandlePointerDown is called
                // again with the same point. Paging repeats for as long as the direction checks
                // above allow it.
                Animate(CurrentTheme.AnimationDuration, delegate()
                {
                    NotifyThumbMoved(false, updateOffset - FrontInset);
                }, delegate(bool finished) { if (IsMouseDown()) { HandlePointerDown(x, y, quietly); } });
            }
            return true;
        }

        private double NotifyThumbMoved(bool drag, double location)
        {
            // Converts a bar-pixel position to content units by its fraction of the native content
            // size. It reports the result with the drag flag and returns the converted value.
            double percent = location / (double)_nativeContentSize;
            location = _contentSize * percent;
            ThumbMoved(drag, location);
            return location;
        }

        protected override bool HandlePointerUp(double x, double y)
        {
            // Ends a track hold, so the next press picks a new direction.
            _mouseDownScrollDirection = 0;
            return true;
        }

        #endregion

        public bool IsInThumbDrag
        {
            get { return _thumbView.IsInDrag; }
        }

        #region ChordRendering
        public override bool ShouldSteaFocusFromTextEditors
        {
            get { return base.ShouldSteaFocusFromTextEditors; }
            set 
            { 
                // Forwarded to the thumb so both views follow the same setting.
                _thumbView.ShouldSteaFocusFromTextEditors = value;
                base.ShouldSteaFocusFromTextEditors = value;
            }
        }
        #endregion
    }
}
