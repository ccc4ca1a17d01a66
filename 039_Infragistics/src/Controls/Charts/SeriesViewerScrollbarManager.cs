/*
 * Sizes, positions, fades and drags a horizontal and a vertical scrollbar rectangle over a series
 * viewer's plot area. UpdateScrollbars and the dimension, appearance and position setters all
 * funnel into UpdateScrollbarsWith. That method maps the normalized window rectangle onto inset
 * track rectangles, caches the bar geometry in fields and then calls UpdateScrollbarVisuals to
 * push it onto the two shapes. A delayed check started by EnsureFadeTimer and driven by
 * LastUpdated starts the Animator, whose progress sets _fadeAmount and redraws the bars. Pointer
 * input is first tested by ShouldHandleInteraction, which records the drag axis and start point;
 * OnScrollbarDrag then turns each pixel delta into a shift of the owner's WindowRect.
 */
using System;
using System.Linq;
using Infragistics.Portable;
using Infragistics.Portable.Components;
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Components.UI;
using System.ComponentModel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Implements the viewer's scrollbar contract; Owner, ExecutionContext and Animator must be
    /// assigned before updates, fading or drags run, because those paths dereference them without
    /// checks.
    /// </summary>
    internal class SeriesViewerScrollbarManager : ISeriesViewerScrollbarManager
    {
        /// <summary>
        /// Set by whichever mode-change method ran most recently: true for any visible mode, false
        /// for None.
        /// </summary>
        private bool _isActive;
        /// <summary>
        /// Cached bar geometry in viewport pixels, written by UpdateScrollbarsWith and read by
        /// rendering, hit testing and drag conversion; the virtual insets hold how far a bar was
        /// widened on each side to meet its minimum length.
        /// </summary>
        private double _hTrackVirtualInset, _vTrackVirtualInset, _vBarTop, _vBarBottom, _vBarHeight, _hBarLeft, _hBarRight, _hBarWidth, _vBarLeft, _hBarTop;
        /// <summary>
        /// Guard flags so each rectangle is handed to the view's attach call only once.
        /// </summary>
        private bool _hbarRectAttached, _vBarRectAttached;
        /// <summary>
        /// Track rectangles after inset; the drag methods divide pixel deltas by their length.
        /// </summary>
        private Rect _trackHorizontalViewport, _trackVerticalViewport;
        /// <summary>
        /// _fadeTimerRunning keeps more than one delayed fade check from being queued;
        /// _animatorHooked keeps the PropertyChanged handler from being added twice.
        /// </summary>
        private bool _fadeTimerRunning, _animatorHooked;
        /// <summary>
        /// _fadeAmount runs from 0 (bars fully shown) to 1 (fully faded or thinned);
        /// _animationStartFadeAmount is its value when the current fade animation began.
        /// </summary>
        private double _fadeAmount, _animationStartFadeAmount;
        private bool _isDragging;
        /// <summary>
        /// Chooses the axis for OnScrollbarDrag: true moves the horizontal bar, false the vertical
        /// one.
        /// </summary>
        private bool _isHDrag;
        /// <summary>
        /// Last pointer position seen during a drag, in the same offset coordinates as the bar
        /// geometry, so that each drag event moves by an increment.
        /// </summary>
        private Point _previousDragPosition;

        /// <summary>
        /// Initializes the scrollbar manager
        /// </summary>
        public SeriesViewerScrollbarManager()
        {
            // Starts fully faded, so a Fading bar is invisible until EnsureScrollbarsVisible
            // resets the amount.
            _fadeAmount = 1;
            this.CurrentHorizontalMode = SeriesViewerScrollbarMode.None;
            this.CurrentVerticalMode = SeriesViewerScrollbarMode.None;
            this.CurrentHorizontalPosition = SeriesViewerHorizontalScrollbarPosition.InsideBottom;
            this.CurrentVerticalPosition = SeriesViewerVerticalScrollbarPosition.InsideRight;
        }


        /// <summary>
        /// The series viewer that owns these scrollbars
        /// </summary>
        [Weak]
        public SeriesViewer Owner { get; set; }

        /// <summary>
        /// Reflects only the most recent mode change on either axis.
        /// </summary>
        public bool IsActive => _isActive;

        public IExecutionContext ExecutionContext { get; set; }
        public DoubleAnimator Animator { get; set; }

        // The scroll position modes of the scrollbars
        private SeriesViewerScrollbarMode CurrentHorizontalMode { get; set; }
        private SeriesViewerScrollbarMode CurrentVerticalMode { get; set; }
        private SeriesViewerHorizontalScrollbarPosition CurrentHorizontalPosition { get; set; }
        private SeriesViewerVerticalScrollbarPosition CurrentVerticalPosition { get; set; }

        #region Visibility state modifiers

        /// <summary>
        /// Synchronizes with the new scrollbar mode
        /// </summary>
        /// <param name="mode">The new mode to change to</param>
        public void OnHorizontalScrollbarModeChanged(SeriesViewerScrollbarMode mode)
        {
            // Keeps the previous mode so that a bar is hidden only on a real transition into None.
            var oldMode = this.CurrentHorizontalMode;
            this.CurrentHorizontalMode = mode;

            // Only None changes the shape directly; the other modes just mark the manager active,
            // and their visual effect appears at the next UpdateScrollbarVisuals call.
            switch (mode)
            {
                case SeriesViewerScrollbarMode.None:
                    if (oldMode != SeriesViewerScrollbarMode.None)
                        this.HideHorizontalScrollbar();
                    _isActive = false;
                    break;

                case SeriesViewerScrollbarMode.Fading:
                    _isActive = true;
                    break;
                case SeriesViewerScrollbarMode.FadeToLine:
                    _isActive = true;
                    break;
                case SeriesViewerScrollbarMode.Persistent:
                    _isActive = true;

                    break;
            }
        }

        /// <summary>
        /// Synchronizes with the new scrollbar mode
        /// </summary>
        /// <param name="mode">The new mode to change to</param>
        public void OnVerticalScrollbarModeChanged(SeriesViewerScrollbarMode mode)
        {
            // Same logic as the horizontal handler, but applied to the vertical bar.
            var oldMode = this.CurrentVerticalMode;
            this.CurrentVerticalMode = mode;

            switch (mode)
            {
                case SeriesViewerScrollbarMode.None:
                    if (oldMode != SeriesViewerScrollbarMode.None)
                        this.HideVerticalScrollbar();
                    _isActive = false;
                    break;

                case SeriesViewerScrollbarMode.Fading:
                    _isActive = true;
                    break;
                case SeriesViewerScrollbarMode.FadeToLine:
                    _isActive = true;
                    break;
                case SeriesViewerScrollbarMode.Persistent:
                    _isActive = true;

                    break;
            }
        }

        /// <summary>
        /// Only collapses the shape; UpdateScrollbarVisuals sets it back to Visible on its next run
        /// whenever the vertical mode is not None.
        /// </summary>
        public void HideVerticalScrollbar()
        {
            _vBarRect.Visibility = Visibility.Collapsed;
        }
        /// <summary>
        /// Same as HideVerticalScrollbar, for the horizontal shape.
        /// </summary>
        public void HideHorizontalScrollbar()
        {
            _hBarRect.Visibility = Visibility.Collapsed;
        }

        #endregion Visibility state modifiers

        #region Size and Appearance modifiers

        /// <summary>
        /// Last window and viewport passed to UpdateScrollbarsWith, kept so that the setters can
        /// recompute the layout without new input.
        /// </summary>
        Rect _actualWindowRect = Rect.Empty;
        Rect _viewportRect = Rect.Empty;

        /// <summary>
        /// The two shapes are created once and reused; every update mutates them in place.
        /// </summary>
        private Rectangle _hBarRect = new Rectangle();
        private Rectangle _vBarRect = new Rectangle();

        #region HorizontalBar Properties

        //All of the Horizontal bar settable properties, with their defaults
        private double _hBarHeight = DefaultHBarHeight;
        /// <summary>
        /// Defaults are converted through DeviceUtils.ToPixelUnits, so the stored sizes are in
        /// device pixel units.
        /// </summary>
        private static double DefaultHBarHeight = DeviceUtils.ToPixelUnits(8);
        private double _hBarPlotInset = DefaultHBarInset;
        private static double DefaultHBarInset = DeviceUtils.ToPixelUnits(1);
        private double _hBarTrackStartInset = DefaultHBarTrackStartInset;
        private static double DefaultHBarTrackStartInset = DeviceUtils.ToPixelUnits(0);
        private double _hBarTrackEndInset = DefaultHBarTrackEndInset;
        private static double DefaultHBarTrackEndInset = DeviceUtils.ToPixelUnits(0);
        /// <summary>
        /// When true, the horizontal track is shortened at the end where the vertical bar sits, so
        /// the two bars do not overlap.
        /// </summary>
        private bool _hBarShouldAddAutoTrackInsets = true;
        private double _vBarPlotInset = DefaultVBarPlotInset;
        private static double DefaultVBarPlotInset = DeviceUtils.ToPixelUnits(1);
        private double _hBarCornerRadius = DefaultHBarCornerRadius;
        private Brush _hBarFill = DefaultHBarFill;
        private static double DefaultHBarCornerRadius = DeviceUtils.ToPixelUnits(4);
        private Brush _hBarStroke = DefaultHBarStroke;
        private static Brush DefaultHBarFill = BrushUtil.FromArgb(255, 120, 120, 120);
        private static Brush DefaultHBarStroke = BrushUtil.FromArgb(255, 120, 120, 120);
        private double _hBarStrokeThickness = DefaultHBarStrokeThickness;
        private static double DefaultHBarStrokeThickness = DeviceUtils.ToPixelUnits(1);
        private double _hBarMaxOpacity = DefaultHBarMaxOpacity;
        private static double DefaultHBarMaxOpacity = DeviceUtils.ToPixelUnits(0.9);

        #endregion

        #region VerticalBar Properties

        //All of the Vertical bar settable properties, with their defaults
        private double _vBarWidth = DefaultVBarWidth;
        private static double DefaultVBarWidth = DeviceUtils.ToPixelUnits(8);
        private double _vBarCornerRadius = DefaultVBarCornerRadius;
        private static double DefaultVBarCornerRadius = DeviceUtils.ToPixelUnits(4);
        private double _vBarTrackStartInset = DefaultVBarTrackStartInset;
        private static double DefaultVBarTrackStartInset = DeviceUtils.ToPixelUnits(0);
        private double _vBarTrackEndInset = DefaultVBarTrackEndInset;
        private static double DefaultVBarTrackEndInset = DeviceUtils.ToPixelUnits(0);
        /// <summary>
        /// When true, the vertical track is shortened at the end where the horizontal bar sits.
        /// </summary>
        private bool _vBarShouldAddAutoTrackInsets = true;

        private Brush _vBarFill = DefaultVBarFill;
        private static Brush DefaultVBarFill = BrushUtil.FromArgb(255, 120, 120, 120);
        private Brush _vBarStroke = DefaultVBarStroke;
        private static Brush DefaultVBarStroke = BrushUtil.FromArgb(255, 120, 120, 120);
        private double _vBarStrokeThickness = DefaultVBarStrokeThickness;
        private static double DefaultVBarStrokeThickness = DeviceUtils.ToPixelUnits(1);
        private double _vBarMaxOpacity = DefaultVBarMaxOpacity;
        private static double DefaultVBarMaxOpacity = DeviceUtils.ToPixelUnits(0.9);

        #endregion

        #region Setters

        /// <summary>
        /// Entry point for window or viewport changes; an empty rect on either side hides both
        /// bars.
        /// </summary>
        public void UpdateScrollbars(SeriesViewer viewer, Rect oldActualWindowRect, Rect actualWindowRect, Rect oldViewportRect, Rect viewportRect)
        {
            if (actualWindowRect.IsEmpty || viewportRect.IsEmpty)
            {
                this.HideHorizontalScrollbar();
                this.HideVerticalScrollbar();
                return;
            }
            // Nothing moved, so the bars keep their current fade state and no timer is restarted.
            if (oldActualWindowRect.Equals(actualWindowRect) && oldViewportRect.Equals(viewportRect))
                return;

            // Only a window change (a scroll or zoom) brings the bars back to full visibility; a
            // change in viewport size alone just relays them out.
            if (!oldActualWindowRect.Equals(actualWindowRect))
                this.EnsureScrollbarsVisible();
            this.UpdateScrollbarsWith(viewer, actualWindowRect, viewportRect);

            // Every real update restarts the idle countdown that leads to fading the bars out
            // again.
            this.EnsureFadeTimer();
        }

        /// <summary>
        /// Stays true until UpdateScrollbarsWith sees a window narrower or shorter than 1 (zoomed
        /// in); until then, making the bars visible leaves _fadeAmount unchanged.
        /// </summary>
        private bool _isNew = true;
        /// <summary>
        /// Resets the fade so that the bars show at full opacity and size, cancels any fade in
        /// progress, and stamps LastUpdated, which the fade check measures from.
        /// </summary>
        private void EnsureScrollbarsVisible()
        {
            if (!_isNew)
            {
                _fadeAmount = 0;
            }

            // Stops a running fade so that its PropertyChanged callbacks do not overwrite the
            // reset amount.
            if (this.Animator.AnimationActive())
                this.Animator.Stop();

            this.LastUpdated = DateTime.Now;
        }

        /// <summary>
        /// NaN for any size means "use the default". Each value is compared with the stored one,
        /// and the layout is recomputed only if at least one value changed.
        /// </summary>
        public void UpdateBarDimensions(
            SeriesViewer viewer,
            double hBarHeight,
            double hBarCornerRadius,
            double hBarPlotInset,
            bool hBarAddAutoInsets,
            double hBarStartInset,
            double hBarEndInset,
            double vBarWidth,
            double vBarCornerRadius,
            double vBarPlotInset,
            bool vBarAddAutoInsets,
            double vBarStartInset,
            double vBarEndInset)
        {
            bool dirty = false;
            var tempHBarHeight = double.IsNaN(hBarHeight) ? DefaultHBarHeight : hBarHeight;
            var tempHBarCornerRadius = double.IsNaN(hBarCornerRadius) ? DefaultHBarCornerRadius : hBarCornerRadius;
            var tempHBarPlotInset = double.IsNaN(hBarPlotInset) ? DefaultHBarInset : hBarPlotInset;
            var tempHBarStartInset = double.IsNaN(hBarStartInset) ? DefaultHBarTrackStartInset : hBarStartInset;
            var tempHBarEndInset = double.IsNaN(hBarEndInset) ? DefaultHBarTrackEndInset : hBarEndInset;
            var tempHBarAddAutoInsets = hBarAddAutoInsets;
            var tempVBarWidth = double.IsNaN(vBarWidth) ? DefaultVBarWidth : vBarWidth;
            var tempVBarCornerRadius = double.IsNaN(vBarCornerRadius) ? DefaultVBarCornerRadius : vBarCornerRadius;
            var tempVBarPlotInset = double.IsNaN(vBarPlotInset) ? DefaultVBarPlotInset : vBarPlotInset;
            var tempVBarStartInset = double.IsNaN(vBarStartInset) ? DefaultVBarTrackStartInset : vBarStartInset;
            var tempVBarEndInset = double.IsNaN(vBarEndInset) ? DefaultVBarTrackEndInset : vBarEndInset;
            var tempVBarAddAutoInsets = vBarAddAutoInsets;

            if (tempHBarHeight != _hBarHeight)
            {
                _hBarHeight = tempHBarHeight;
                dirty = true;
            }
            if (tempHBarCornerRadius != _hBarCornerRadius)
            {
                _hBarCornerRadius = tempHBarCornerRadius;
                dirty = true;
            }
            if (tempHBarPlotInset != _hBarPlotInset)
            {
                _hBarPlotInset = tempHBarPlotInset;
                dirty = true;
            }
            if (tempHBarStartInset != _hBarTrackStartInset)
            {
                _hBarTrackStartInset = tempHBarStartInset;
                dirty = true;
            }
            if (tempHBarEndInset != _hBarTrackEndInset)
            {
                _hBarTrackEndInset = tempHBarEndInset;
                dirty = true;
            }
            if (tempHBarAddAutoInsets != _hBarShouldAddAutoTrackInsets)
            {
                _hBarShouldAddAutoTrackInsets = tempHBarAddAutoInsets;
                dirty = true;
            }
            if (tempVBarWidth != _vBarWidth)
            {
                _vBarWidth = tempVBarWidth;
                dirty = true;
            }
            if (tempVBarCornerRadius != _vBarCornerRadius)
            {
                _vBarCornerRadius = tempVBarCornerRadius;
                dirty = true; 
            }
            if (tempVBarPlotInset != _vBarPlotInset)
            {
                _vBarPlotInset = tempVBarPlotInset;
                dirty = true;
            }
            if (tempVBarStartInset != _vBarTrackStartInset)
            {
                _vBarTrackStartInset = tempVBarStartInset;
                dirty = true;
            }
            if (tempVBarEndInset != _vBarTrackEndInset)
            {
                _vBarTrackEndInset = tempVBarEndInset;
                dirty = true;
            }
            if (tempVBarAddAutoInsets != _vBarShouldAddAutoTrackInsets)
            {
                _vBarShouldAddAutoTrackInsets = tempVBarAddAutoInsets;
                dirty = true;
            }

            // Reuses the cached rects because this call carries no new window or viewport.
            if (dirty)
                this.UpdateScrollbarsWith(viewer, _actualWindowRect, _viewportRect);
        }

        /// <summary>
        /// A null brush or NaN number falls back to the matching default; the bars are redrawn
        /// through a full relayout only when some value changed.
        /// </summary>
        public void UpdateBarAppearance(
            SeriesViewer viewer,
            Brush hBarFill,
            Brush vBarFill,
            Brush hBarStroke,
            Brush vBarStroke,
            double hBarStrokeThickness,
            double vBarStrokeThickness,
            double hBarMaxOpacity,
            double vBarMaxOpacity)
        {
            bool dirty = false;
            var tempHBarFill = hBarFill == null ? DefaultHBarFill : hBarFill;
            var tempHBarStroke = hBarStroke == null ? DefaultHBarStroke : hBarStroke;
            var tempVBarFill = vBarFill == null ? DefaultVBarFill : vBarFill;
            var tempVBarStroke = vBarStroke == null ? DefaultVBarStroke : vBarStroke;
            var tempHBarStrokeThickness = double.IsNaN(hBarStrokeThickness) ? DefaultHBarStrokeThickness : hBarStrokeThickness;
            var tempVBarStrokeThickness = double.IsNaN(vBarStrokeThickness) ? DefaultVBarStrokeThickness : vBarStrokeThickness;
            var tempHBarMaxOpacity = double.IsNaN(hBarMaxOpacity) ? DefaultHBarMaxOpacity : hBarMaxOpacity;
            var tempVBarMaxOpacity = double.IsNaN(vBarMaxOpacity) ? DefaultVBarMaxOpacity : vBarMaxOpacity;

            if (tempHBarFill != _hBarFill)
            {
                _hBarFill = tempHBarFill;
                dirty = true;
            }
            if (tempVBarFill != _vBarFill)
            {
                _vBarFill = tempVBarFill;
                dirty = true;
            }

            if (tempHBarStroke != _hBarStroke)
            {
                _hBarStroke = tempHBarStroke;
                dirty = true;
            }

            if (tempVBarStroke != _vBarStroke)
            {
                _vBarStroke = tempVBarStroke;
                dirty = true;
            }

            if (tempVBarStrokeThickness != _vBarStrokeThickness)
            {
                _vBarStrokeThickness = tempVBarStrokeThickness;
                dirty = true;
            }

            if (tempHBarStrokeThickness != _hBarStrokeThickness)
            {
                _hBarStrokeThickness = tempHBarStrokeThickness;
                dirty = true;
            }

            if (tempHBarMaxOpacity != _hBarMaxOpacity)
            {
                _hBarMaxOpacity = tempHBarMaxOpacity;
                dirty = true;
            }

            if (tempVBarMaxOpacity != _vBarMaxOpacity)
            {
                _vBarMaxOpacity = tempVBarMaxOpacity;
                dirty = true;
            }

            if (dirty)
                UpdateScrollbarsWith(viewer, _actualWindowRect, _viewportRect);
        }

        /// <summary>
        /// Auto resolves to InsideRight. A value not listed leaves the position unchanged, but the
        /// layout is always recomputed against Owner.
        /// </summary>
        public void UpdateVerticalScrollbarPosition(SeriesViewerVerticalScrollbarPosition position)
        {
            switch (position)
            {
                case SeriesViewerVerticalScrollbarPosition.Auto:
                case SeriesViewerVerticalScrollbarPosition.InsideRight:
                    this.CurrentVerticalPosition = SeriesViewerVerticalScrollbarPosition.InsideRight;
                    break;
                case SeriesViewerVerticalScrollbarPosition.InsideLeft:
                    this.CurrentVerticalPosition = SeriesViewerVerticalScrollbarPosition.InsideLeft;
                    break;
            }

            this.UpdateScrollbarsWith(this.Owner, _actualWindowRect, _viewportRect);
        }
        /// <summary>
        /// Auto resolves to InsideBottom, mirroring the vertical case; a relayout always follows.
        /// </summary>
        public void UpdateHorizontalScrollbarPosition(SeriesViewerHorizontalScrollbarPosition position)
        {
            switch (position)
            {
                case SeriesViewerHorizontalScrollbarPosition.Auto:
                case SeriesViewerHorizontalScrollbarPosition.InsideBottom:
                    this.CurrentHorizontalPosition = SeriesViewerHorizontalScrollbarPosition.InsideBottom;
                    break;
                case SeriesViewerHorizontalScrollbarPosition.InsideTop:
                    this.CurrentHorizontalPosition = SeriesViewerHorizontalScrollbarPosition.InsideTop;
                    break;
            }

            this.UpdateScrollbarsWith(this.Owner, _actualWindowRect, _viewportRect);
        }

        #endregion

        #region Update Scrollbars

        /// <summary>
        /// The window rect is read as fractions of the full range (0 to 1), and each bar's extent
        /// is that fraction mapped onto its track.
        /// </summary>
        private void UpdateScrollbarsWith(SeriesViewer viewer, Rect actualWindowRect, Rect viewportRect)
        {
            // A dimension below 1 means the user has zoomed in, after which showing the bars also
            // resets the fade.
            if (!actualWindowRect.IsEmpty && (actualWindowRect.Width < 1 || actualWindowRect.Height < 1))
                _isNew = false;

            // The inputs are cached before the empty check so that later setter calls reuse the
            // latest values, even empty ones.
            _actualWindowRect = actualWindowRect;
            _viewportRect = viewportRect;

            if (actualWindowRect.IsEmpty || viewportRect.IsEmpty)
            {
                this.HideHorizontalScrollbar();
                this.HideVerticalScrollbar();
                return;
            }

            var hTrackViewport = viewportRect;
            var vTrackViewport = viewportRect;

            //Shrink the horizontal bar's track by the width of the vertical bar and its inset. This prevents overlap
            hTrackViewport = this.InsetHorizontalViewport(viewer, hTrackViewport);
            // The track has no positive length after inset, so neither bar is drawn.
            if (hTrackViewport.IsEmpty)
            {
                this.HideHorizontalScrollbar();
                this.HideVerticalScrollbar();

                return;
            }
            _trackHorizontalViewport = hTrackViewport;

            //Shrink the vertical bar's track by the height of the horizontal bar and its inset. This prevents overlap
            vTrackViewport = this.InsetVerticalViewport(viewer, vTrackViewport);
            // Same guard, for the vertical track after the horizontal bar's space is removed.
            if (vTrackViewport.IsEmpty)
            {
                this.HideHorizontalScrollbar();
                this.HideVerticalScrollbar();

                return;
            }
            _trackVerticalViewport = vTrackViewport;

            //Vertical and Horizontal bar Top, Bottom, Height, Left, Right, and Width
            var vTop = actualWindowRect.Top * vTrackViewport.Height + vTrackViewport.Top;
            var vBot = actualWindowRect.Bottom * vTrackViewport.Height + vTrackViewport.Top;
            var hLeft = actualWindowRect.Left * hTrackViewport.Width + hTrackViewport.Left;
            var hRight = actualWindowRect.Right * hTrackViewport.Width + hTrackViewport.Left;

            var vHeight = vBot - vTop;
            var hWidth = hRight - hLeft;

            // A bar is never shorter than twice its corner radius, so the rounded ends still fit.
            var newVHeight = Math.Max(vHeight, _vBarCornerRadius * 2);
            var newHWidth = Math.Max(hWidth, _hBarCornerRadius * 2);

            double hBarVirtualInset = 0;
            double vBarVirtualInset = 0;
            // Growing a short bar symmetrically keeps it centred on its true extent. For example,
            // a true width of 5 with radius 4 grows to 8, giving an inset of 1.5 on each side.
            if (newHWidth > hWidth)
            {
                hBarVirtualInset = (newHWidth - hWidth) / 2;
                hLeft = hLeft - hBarVirtualInset;
                hRight = hRight + hBarVirtualInset;
                hWidth = newHWidth;
            }
            // Stored so that MoveHBar can subtract the padding when converting pixels to window
            // fractions.
            _hTrackVirtualInset = hBarVirtualInset;

            if(newVHeight > vHeight)
            {
                vBarVirtualInset = (newVHeight - vHeight) / 2;
                vTop = vTop - vBarVirtualInset;
                vBot = vBot + vBarVirtualInset;
                vHeight = newVHeight;
            }
            _vTrackVirtualInset = vBarVirtualInset;

            _vBarTop = vTop;
            _vBarBottom = vBot;
            _vBarHeight = vHeight;
            _hBarLeft = hLeft;
            _hBarRight = hRight;
            _hBarWidth = hWidth;

            //Position the vLeft and hTop taking Plot insets into account
            if (this.CurrentVerticalPosition == SeriesViewerVerticalScrollbarPosition.InsideRight)
                _vBarLeft = vTrackViewport.Right - (_vBarWidth + _vBarPlotInset);
            else
                _vBarLeft = vTrackViewport.Left + _vBarPlotInset;

            // The bar's cross-axis position is pinned to the chosen track edge, with a gap equal
            // to the plot inset; for example, bottom 500, height 8 and inset 1 give a top of 491.
            if (this.CurrentHorizontalPosition == SeriesViewerHorizontalScrollbarPosition.InsideBottom)
                _hBarTop = hTrackViewport.Bottom - (_hBarHeight + _hBarPlotInset);
            else
                _hBarTop = hTrackViewport.Top + _hBarPlotInset;

            // The geometry is cached above; this call applies it together with the current fade
            // and appearance values.
            this.UpdateScrollbarVisuals(viewer);
        }

        /// <summary>
        /// Starts from the user start and end insets. If auto insets are on and the vertical bar is
        /// not None, it also reserves the vertical bar's width plus its plot inset plus 1 on that
        /// bar's side.
        /// </summary>
        private Rect InsetHorizontalViewport(SeriesViewer viewer, Rect trackViewport)
        {
            double leftInset = _hBarTrackStartInset;
            double rightInset = _hBarTrackEndInset;
            if (_hBarShouldAddAutoTrackInsets)
            {
                switch (this.CurrentHorizontalPosition)
                {
                    case SeriesViewerHorizontalScrollbarPosition.InsideBottom:
                    case SeriesViewerHorizontalScrollbarPosition.InsideTop:
                        //If the v-bar is visible, we need to factor in space for it
                        if (this.CurrentVerticalMode != SeriesViewerScrollbarMode.None)
                        {
                            if (this.CurrentVerticalPosition == SeriesViewerVerticalScrollbarPosition.InsideRight)
                                rightInset += _vBarWidth + _vBarPlotInset + 1;

                            if (this.CurrentVerticalPosition == SeriesViewerVerticalScrollbarPosition.InsideLeft)
                                leftInset += _vBarWidth + _vBarPlotInset + 1;
                        }
                        break;
                }
            }

            // Example: width 500 with a right-side vertical bar of width 8 and inset 1 reserves
            // 10, leaving 490; a result of zero or less gives Rect.Empty, which hides both bars.
            var rectWidth = trackViewport.Width - (leftInset + rightInset);
            if (rectWidth <= 0)
                return Rect.Empty;
            return new Rect(trackViewport.Left + leftInset, trackViewport.Top, rectWidth, trackViewport.Height);
        }

        /// <summary>
        /// Mirror of InsetHorizontalViewport: it reserves the horizontal bar's height plus its plot
        /// inset plus 1 at the top or bottom when that bar is not None.
        /// </summary>
        private Rect InsetVerticalViewport(SeriesViewer viewer, Rect trackViewport)
        {
            double topInset = _vBarTrackStartInset;
            double botInset = _vBarTrackEndInset;
            if (_vBarShouldAddAutoTrackInsets)
            {
                switch (this.CurrentVerticalPosition)
                {
                    case SeriesViewerVerticalScrollbarPosition.InsideLeft:
                    case SeriesViewerVerticalScrollbarPosition.InsideRight:
                        //If the h-bar is visible, we need to factor in space for it
                        if (this.CurrentHorizontalMode != SeriesViewerScrollbarMode.None)
                        {
                            if (this.CurrentHorizontalPosition == SeriesViewerHorizontalScrollbarPosition.InsideBottom)
                                botInset += _hBarHeight + _hBarPlotInset + 1;

                            if (this.CurrentHorizontalPosition == SeriesViewerHorizontalScrollbarPosition.InsideTop)
                                topInset += _hBarHeight + _hBarPlotInset + 1;
                        }
                        break;
                }
            }

            var rectHeight = trackViewport.Height - (topInset + botInset);
            if (rectHeight <= 0)
                return Rect.Empty;
            return new Rect(trackViewport.Left, trackViewport.Top + topInset, trackViewport.Width, rectHeight);
        }

        #endregion

        #endregion

        #region Fade Timer

        /// <summary>
        /// Time of the last event that made the bars visible; CheckFadeTimer waits until 300 ms
        /// have passed since this time.
        /// </summary>
        private DateTime LastUpdated { get; set; }

        /// <summary>
        /// Computes opacity and fade-to-line geometry from _fadeAmount and the cached layout, then
        /// writes them to the two shapes and asks the view to render. It returns early when there
        /// is no viewer.
        /// </summary>
        private void UpdateScrollbarVisuals(SeriesViewer viewer)
        {
            if (viewer == null)
                return;
            var hBarOpacity = 1.0;
            var vBarOpacity = 1.0;
            //Determine the scrollbars' opacity given any fading
            if (this.CurrentHorizontalMode == SeriesViewerScrollbarMode.Fading || this._actualWindowRect.Width == 1)
                hBarOpacity = _hBarMaxOpacity - _hBarMaxOpacity * _fadeAmount;
            else
                hBarOpacity = _hBarMaxOpacity;
            if (this.CurrentVerticalMode == SeriesViewerScrollbarMode.Fading || this._actualWindowRect.Height == 1)
                vBarOpacity = _vBarMaxOpacity - _vBarMaxOpacity * _fadeAmount;
            else
                vBarOpacity = _vBarMaxOpacity;

            //Adjust the height, width, and disappear amount of the scrollbars in FadeToLine mode
            var hTop = _hBarTop;
            var hHeight = this._hBarHeight;
            // In FadeToLine mode the bar thins toward 3 pixels instead of vanishing. With height
            // 8, inset 1 and full fade, it is 3 tall and shifted down by 6, so it sits flush with
            // the plot edge.
            if (this.CurrentHorizontalMode == SeriesViewerScrollbarMode.FadeToLine && _fadeAmount != 0)
            {
                if (this.CurrentHorizontalPosition == SeriesViewerHorizontalScrollbarPosition.InsideBottom)
                {
                    hTop = _hBarTop + (_hBarHeight + _hBarPlotInset - 3) * _fadeAmount;
                    hHeight = this._hBarHeight - (this._hBarHeight - 3) * _fadeAmount;
                }
                // At the top, the top edge already touches the inset, so only the height shrinks.
                if (this.CurrentHorizontalPosition == SeriesViewerHorizontalScrollbarPosition.InsideTop)
                {
                    hTop = this._hBarTop;
                    hHeight = this._hBarHeight - (this._hBarHeight - 3) * _fadeAmount;
                }
            }

            var vLeft = this._vBarLeft;
            var vWidth = this._vBarWidth;
            // Vertical counterpart: at full fade an inside-right bar of width 8 with inset 1 moves
            // right by 6 and is 3 wide.
            if (this.CurrentVerticalMode == SeriesViewerScrollbarMode.FadeToLine && _fadeAmount != 0)
            {
                if (this.CurrentVerticalPosition == SeriesViewerVerticalScrollbarPosition.InsideRight)
                {
                    vLeft = _vBarLeft + (_vBarWidth + _vBarPlotInset - 3) * _fadeAmount;
                    vWidth = this._vBarWidth - (this._vBarWidth - 3) * _fadeAmount;
                }
                if (this.CurrentVerticalPosition == SeriesViewerVerticalScrollbarPosition.InsideLeft)
                {
                    vLeft = this._vBarLeft;
                    vWidth = this._vBarWidth - (this._vBarWidth - 3) * _fadeAmount;
                }
            }

            // Actually update the rectangles
            var hBarRect = _hBarRect;
            // Visibility is derived from the mode on every redraw, which undoes any earlier Hide
            // call while the mode is not None.
            hBarRect.Visibility = this.CurrentHorizontalMode == SeriesViewerScrollbarMode.None ?
                Visibility.Collapsed :
                Visibility.Visible;

            hBarRect.Width = _hBarWidth;
            hBarRect.Height = hHeight;
            hBarRect.StrokeThickness = _hBarStrokeThickness;
            hBarRect.Fill = _hBarFill;
            hBarRect.Stroke = _hBarStroke;
            hBarRect.RadiusX = _hBarCornerRadius;
            hBarRect.RadiusY = _hBarCornerRadius;
            hBarRect.Opacity = hBarOpacity;


            var vBarRect = _vBarRect;
            vBarRect.Visibility = this.CurrentVerticalMode == SeriesViewerScrollbarMode.None ?
                Visibility.Collapsed :
                Visibility.Visible;

            vBarRect.Width = vWidth;
            vBarRect.Height = _vBarHeight;
            vBarRect.StrokeThickness = _vBarStrokeThickness;
            vBarRect.Fill = _vBarFill;
            vBarRect.Stroke = _vBarStroke;
            vBarRect.RadiusX = _vBarCornerRadius;
            vBarRect.RadiusY = _vBarCornerRadius;
            vBarRect.Opacity = vBarOpacity;


            // Only the cross-axis coordinate takes the fade-to-line offset; the position along the
            // track comes straight from the layout.
            hBarRect.CanvasLeft = _hBarLeft;
            hBarRect.CanvasTop = hTop;

            vBarRect.CanvasLeft = vLeft;
            vBarRect.CanvasTop = _vBarTop;

            // Ensure that the scrollbars are extant on the dvCanvas
            if (!_hbarRectAttached)
            {
                _hbarRectAttached = true;
                viewer.View.EnsureHorizontalScrollbarAttached(hBarRect);
            }

            if (!_vBarRectAttached)
            {
                _vBarRectAttached = true;
                viewer.View.EnsureVerticalScrollbarAttached(vBarRect);
            }

            viewer.View.EnsureScrollbarsRendered();
        }

        /// <summary>
        /// Delay in milliseconds before the first idle check after an update.
        /// </summary>
        private int _fadeDelayTime = 1000;
        /// <summary>
        /// Queues at most one pending check, so bursts of updates do not pile up delayed callbacks.
        /// </summary>
        private void EnsureFadeTimer()
        {
            if (!_fadeTimerRunning)
            {
                _fadeTimerRunning = true;
                this.ExecutionContext.ExecuteDelayed(CheckFadeTimer, _fadeDelayTime);
            }
        }

        [Weak]
        void CheckFadeTimer()
        {
            // The fade starts only after 300 ms with no updates; otherwise the check is queued
            // again after a delay equal to the time elapsed so far, for example 120 ms.
            var durationSinceLastupdate = DateTime.Now - this.LastUpdated;
            if (durationSinceLastupdate > TimeSpan.FromMilliseconds(300))
            {
                _fadeTimerRunning = false;
                this.StartFade();
            }
            else
                this.ExecutionContext.ExecuteDelayed(
                    CheckFadeTimer, (int)(DateTime.Now - this.LastUpdated).TotalMilliseconds);
        }

        /// <summary>
        /// Does not fade while the last crosshair point is near either track; _currentPoint starts
        /// as NaN, and since every NaN comparison is false, nothing blocks the fade before the
        /// first move.
        /// </summary>
        private void StartFade()
        {
            if (this.NearHBarTrack(_currentPoint) || this.NearVBarTrack(_currentPoint))
                return;

            // The handler is added on the first fade and then kept, so later fades reuse it.
            if (!_animatorHooked)
            {
                _animatorHooked = true;
                this.Animator.PropertyChanged += Animator_PropertyChanged;
            }

            // Nothing is animated when the bars are already fully faded; otherwise the animator is
            // restarted from the beginning.
            if (_fadeAmount != 1)
            {
                this._animationStartFadeAmount = _fadeAmount;
                this.Animator.Stop();
                this.Animator.Start();
            }
        }

        [Unowned]
        void Animator_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Example: starting from 0, a progress of 0.4 gives a fade amount of 0.4. Each
            // animator property change redraws the bars at that amount.
            _fadeAmount = (1 - this._animationStartFadeAmount) * this.Animator.TransitionProgress;

            this.UpdateScrollbarVisuals(this.Owner);
        }

        #endregion

        #region Interaction Handling

        /// <summary>
        /// Hit and proximity margin in pixels.
        /// </summary>
        private double _closenessThreshold = 10;
        /// <summary>
        /// The point arrives relative to the viewport and is shifted into the coordinates of the
        /// bar geometry. The horizontal bar is tested first, so it wins where the two overlap, and
        /// the drag state is primed before the method returns true.
        /// </summary>
        public bool ShouldHandleInteraction(Point point, bool isFinger)
        {
            var realPoint = new Point(point.X + _viewportRect.Left, point.Y + _viewportRect.Top);
            if(this.CurrentHorizontalMode != SeriesViewerScrollbarMode.None && this.IsOverHBar(realPoint, isFinger))
            {
                _isDragging=true;
                _isHDrag = true;
                _scrollbarDragStart = new Point(realPoint.X, realPoint.Y);
                _previousDragPosition = new Point(realPoint.X, realPoint.Y);
                return true;
            }
            if(this.CurrentVerticalMode != SeriesViewerScrollbarMode.None && this.IsOverVBar(realPoint, isFinger))
            {
                _isDragging=true;
                _isHDrag=false;
                _scrollbarDragStart = new Point(realPoint.X, realPoint.Y);
                _previousDragPosition = new Point(realPoint.X, realPoint.Y);
                return true;
            }
            return false;
        }


        /// <summary>
        /// For a mouse the threshold is 0, and a strict less-than-zero distance can never hold, so
        /// only the bar's exact bounds count; a finger gets a 10-pixel margin past each edge.
        /// </summary>
        private bool IsOverVBar(Point point, bool isFinger)
        {
            if (this.CurrentVerticalMode == SeriesViewerScrollbarMode.None)
                return false;

            var threshold = _closenessThreshold;

            if (!isFinger)
                threshold = 0;

            bool xInRange =
                Math.Abs(point.X - _vBarLeft) < threshold ||
                Math.Abs(point.X - (_vBarLeft + _vBarWidth)) < threshold ||
                (point.X >= _vBarLeft && point.X <= _vBarLeft + _vBarWidth);

            bool yInRange =
                Math.Abs(point.Y - _vBarTop) < threshold ||
                Math.Abs(point.Y - (_vBarTop + _vBarHeight)) < threshold ||
                (point.Y >= _vBarTop && point.Y <= _vBarTop + _vBarHeight);

            return xInRange && yInRange;
        }
        /// <summary>
        /// Same hit test as IsOverVBar, against the horizontal bar's rectangle.
        /// </summary>
        private bool IsOverHBar(Point point, bool isFinger)
        {
            if (this.CurrentHorizontalMode == SeriesViewerScrollbarMode.None)
                return false;

            var threshold = _closenessThreshold;

            if (!isFinger)
                threshold = 0;

            bool xInRange =
                Math.Abs(point.X - _hBarLeft) < threshold ||
                Math.Abs(point.X - (_hBarLeft + _hBarWidth)) < threshold ||
                (point.X >= _hBarLeft && point.X <= _hBarLeft + _hBarWidth);

            bool yInRange =
                Math.Abs(point.Y - _hBarTop) < threshold ||
                Math.Abs(point.Y - (_hBarTop + _hBarHeight)) < threshold ||
                (point.Y >= _hBarTop && point.Y <= _hBarTop + _hBarHeight);

            return yInRange && xInRange;
        }

        private Point _currentPoint = new Point(double.NaN, double.NaN);

        /// <summary>
        /// Stores the point for StartFade. Hovering near a track keeps the bars shown and redraws
        /// them at once, while any other position restarts the idle countdown.
        /// </summary>
        public void OnCrosshairMoved(Point point)
        {
            _currentPoint = new Point(point.X, point.Y);
            if (this.NearHBarTrack(point) || this.NearVBarTrack(point))
            {
                this.EnsureScrollbarsVisible();
                this.UpdateScrollbarVisuals(this.Owner);
                return;
            }

            this.EnsureFadeTimer();
        }

        /// <summary>
        /// Tests only X, so any point in the vertical band around the bar counts as near, whatever
        /// its height; the margin applies for both mouse and finger.
        /// </summary>
        private bool NearVBarTrack(Point point)
        {
            if (this.CurrentVerticalMode == SeriesViewerScrollbarMode.None)
                return false;

            return  Math.Abs(point.X - _vBarLeft) < _closenessThreshold ||
                    Math.Abs(point.X - (_vBarLeft + _vBarWidth)) < _closenessThreshold ||
                    (point.X >= _vBarLeft && point.X <= _vBarLeft + _vBarWidth);
        }

        /// <summary>
        /// Tests only Y, so the whole horizontal strip around the bar counts as near.
        /// </summary>
        private bool NearHBarTrack(Point point)
        {
            if (this.CurrentHorizontalMode == SeriesViewerScrollbarMode.None)
                return false;

            return  Math.Abs(point.Y - _hBarTop) < _closenessThreshold ||
                    Math.Abs(point.Y - (_hBarTop + _hBarHeight)) < _closenessThreshold ||
                    (point.Y >= _hBarTop && point.Y <= _hBarTop + _hBarHeight);
        }

        /// <summary>
        /// Written when a drag starts; only _previousDragPosition drives the movement.
        /// </summary>
        private Point _scrollbarDragStart = new Point();

        #endregion

        #region Drag Handling

        /// <summary>
        /// Applies the offset used in ShouldHandleInteraction, then moves by the change since the
        /// previous event instead of the change since the start.
        /// </summary>
        public void OnScrollbarDrag(Point pt, bool isFinger)
        {
            var p = new Point(pt.X + _viewportRect.Left, pt.Y + _viewportRect.Top);

            var deltaX = p.X - _previousDragPosition.X;
            var deltaY = p.Y - _previousDragPosition.Y;

            _previousDragPosition = new Point(p.X, p.Y);

            if (_isHDrag)
                this.MoveHBar(deltaX);
            else
                this.MoveVBar(deltaY);
        }

        /// <summary>
        /// Converts pixels into a window fraction by dividing by the track length, minus the
        /// padding added by the minimum-length rule. Example: 40 pixels on a 400-pixel track shifts
        /// Top by 0.1.
        /// </summary>
        private void MoveVBar(double deltaY)
        {
            //Vertical and Horizontal delta
            var trackViewport = _trackVerticalViewport;
            var vertexInset = _vTrackVirtualInset * 2;

            var vDelta = deltaY / (trackViewport.Height - vertexInset);

            var windowRect = Owner.ActualWindowRect;
            var newWindowRect = new Rect(windowRect.Left, windowRect.Top + vDelta, windowRect.Width, windowRect.Height);

            // Writes through Owner.WindowRect; the owner can then call UpdateScrollbars back with
            // the new window.
            Owner.WindowRect = newWindowRect;
        }

        private void MoveHBar(double deltaX)
        {
            var trackViewport = _trackHorizontalViewport;
            var vertexInset = _hTrackVirtualInset * 2;

            // Example: dragging 40 pixels on a 400-pixel track that has a 1.5 virtual inset
            // divides by 397, which shifts Left by about 0.1008.
            var hDelta = deltaX / (trackViewport.Width - vertexInset);

            var windowRect = Owner.ActualWindowRect;
            var newWindowRect = new Rect(windowRect.Left + hDelta, windowRect.Top, windowRect.Width, windowRect.Height);

            Owner.WindowRect = newWindowRect;
        }

        /// <summary>
        /// Ends the drag without a final move; the last OnScrollbarDrag call already applied the
        /// position.
        /// </summary>
        public void OnScrollbarDragComplete(Point pt, bool isFinger)
        {
            _isDragging = false;
        }

        /// <summary>
        /// Clears the drag flag only; the window keeps whatever position the drag had reached.
        /// </summary>
        public void OnScrollbarDragCancel()
        {
            _isDragging = false;
        }

        #endregion
    }
}
