/*
 * Adds a bound view, auto-scrolling while dragging and delayed tooltips to the mouse operation
 * state machine. Initialize attaches or releases the view together with its layout bounds. While
 * input is captured, OnMouseMove compares the pointer with the layer bounds and starts a row or
 * column ScrollTimer when it is outside them. Each timer tick scrolls one line and then replays
 * the last move, so the drag keeps tracking content that moves under a still pointer. Any move to
 * Cancelling, NotStarted or Ending stops the timers. Pane operations and header operations then
 * map the view to its row and column scroll regions.
 */
using System;
using Infragistics.Controls.Core;
using Infragistics.Portable;
using Infragistics.Shared;
using System.Linq;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Core
{
    internal abstract class SpreadsheetMouseOperation<T> : SpreadsheetMouseOperation
        where T : class
    {
        #region Fields
        private T _view;
        /// <summary>
        /// Layer bounds whose edges decide when auto-scroll starts; they are refreshed by every
        /// Initialize call, including a release.
        /// </summary>
        private Rect _bounds;
        private Rect _controlBounds;

        /// <summary>
        /// The move to replay after each scroll tick; it is kept only while a scroll timer is
        /// running.
        /// </summary>
        private InputProxy _lastMoveProxy;
        private InputProxy _lastInputProxy;

        private ScrollTimer _rowScrollTimer;
        private ScrollTimer _colScrollTimer;

        private TimedOperation _toolTipDelay;
        #endregion // Fields

        #region Properties

        #region Public
        public T View
        {
            get { return this._view; }
        }
        #endregion // Public

        #region Protected

        protected InputProxy LastInputProxy
        {
            get { return this._lastInputProxy; }
        }
        #endregion // Protected

        #region Internal
        internal Rect ControlBounds
        {
            get { return this._controlBounds; }
        }
        #endregion // Internal

        #region Abstract

        protected abstract bool AllowScrollColumns { get; }
        protected abstract bool AllowScrollRows { get; }
        public abstract SpreadsheetColumnScrollRegion ColumnScrollRegion { get; }
        public abstract SpreadsheetCursor Cursor { get; }
        public abstract SpreadsheetRowScrollRegion RowScrollRegion { get; }

        #endregion // Abstract

        #endregion // Properties

        #region Methods

        #region Protected

        /// <summary>
        /// Auto-scroll lives only while a gesture is Starting or Started; every state that ends or
        /// resets a gesture tears the timers down.
        /// </summary>
        protected override void OnCurrentStateChanged(MouseOperationState oldState, MouseOperationState newState)
        {
            switch (newState)
            {
                case MouseOperationState.Cancelling:
                case MouseOperationState.NotStarted:
                case MouseOperationState.Ending:
                    {
                        this.StopTimers();
                        break;
                    }
            }
        }

        protected internal override void OnMouseMove(InputProxy input)
        {
            // The cache is refreshed on every move, including moves without capture.
            this.UpdateLastInputProxyCache(input);

            if (input.HasCapture())
            {
                System.Drawing.PointF relativePoint = input.GetRelativePoint();

                // The horizontal position drives the column timer and the vertical position drives
                // the row timer, so a pointer past a corner scrolls both ways at once.
                this.UpdateScrollTimer(ref this._colScrollTimer, this.ColumnScrollRegion, relativePoint.X, this._bounds.Left, this._bounds.Right, this.AllowScrollColumns);
                this.UpdateScrollTimer(ref this._rowScrollTimer, this.RowScrollRegion, relativePoint.Y, this._bounds.Top, this._bounds.Bottom, this.AllowScrollRows);

                // The move is kept for replay only while at least one timer is running; once the
                // pointer is back inside the bounds, nothing is replayed.
                if ((this._rowScrollTimer != null && this._rowScrollTimer.IsEnabled)
                    || (this._colScrollTimer != null && this._colScrollTimer.IsEnabled))
                {
                    this._lastMoveProxy = input;
                }
                else
                {
                    this._lastMoveProxy = null;
                }
            }
            else
            {
                this._lastMoveProxy = null;
            }
        }

        internal override MouseDownInProgressResult OnPreMouseDown(InputProxy proxy)
        {
            this.UpdateLastInputProxyCache(proxy);
            return base.OnPreMouseDown(proxy);
        }
        #endregion
        #region Private

        /// <summary>
        /// Maps the distance past an edge to a tick interval that falls off with the cube of the
        /// distance. An offset of 30 gives (88/118)^3 * 500 ≈ 207 ms, 10 gives ≈ 383 ms, and 0
        /// gives 500 ms. Offsets are capped at 116, where the result is under 1 ms.
        /// </summary>
        private double CalculateTimerInterval(double offset)
        {
            offset = System.Math.Min(116, System.Math.Abs(offset));
            double percent = (118 - offset) / 118;
            return System.Math.Pow(percent, 3d) * 500d;
        }

        private void OnScrollTimerTick()
        {
            // The column region wins when both exist; either one is enough to reach the shared
            // pane owner.
            SpreadsheetScrollRegion scrollRegion = (SpreadsheetScrollRegion)this.ColumnScrollRegion ?? (SpreadsheetScrollRegion)this.RowScrollRegion;
            if (scrollRegion != null)
            {
                // Positions are checked again after each line scroll and before the move is
                // replayed, so the replayed move sees the scrolled layout.
                scrollRegion.SheetPaneOwner.VerifyScrollPositions();
            }

            if (this._lastMoveProxy != null)
            {
                // Replaying through OnMouseMove runs UpdateScrollTimer again, so the interval and
                // direction follow the still pointer, and the timer stops if scrolling has brought
                // it inside the bounds.
                this.OnMouseMove(this._lastMoveProxy);
            }
        }

        private void StopTimer(ref ScrollTimer timer)
        {
            if (timer != null)
            {
                timer.StopTimer();
            }

            // The reference is cleared so the next UpdateScrollTimer builds a new ScrollTimer.
            timer = null;
        }

        private void StopTimers()
        {
            this._lastMoveProxy = null;
            this.StopTimer(ref this._rowScrollTimer);
            this.StopTimer(ref this._colScrollTimer);
        }

        /// <summary>
        /// Returns without a timer when scrolling is not allowed. A pointer inside [boundsStart,
        /// boundsEnd) stops the timer but keeps it for reuse. With bounds 0 to 400, X = 430 scrolls
        /// forward with offset 30, and X = -10 scrolls back with offset 10.
        /// </summary>
        private void UpdateScrollTimer(ref ScrollTimer timer, SpreadsheetScrollRegion scrollRegion, double mousePos, double boundsStart, double boundsEnd, bool allowScroll)
        {
            if (scrollRegion == null || !allowScroll)
            {
                this.StopTimer(ref timer);
                return;
            }

            if (timer == null)
            {
                timer = new ScrollTimer(this.OnScrollTimerTick);
            }

            // A position exactly on boundsEnd counts as past the end, with offset 0 and the
            // slowest interval of 500 ms.
            bool increase = mousePos >= boundsEnd;
            if (!increase && mousePos >= boundsStart)
            {
                timer.StopTimer();
                return;
            }

            double offset = increase ? mousePos - boundsEnd : boundsStart - mousePos;

            // cap to reasonable timer interval values
            double intervalFull = this.CalculateTimerInterval(offset);

            // The interval is cut to whole milliseconds, so 207.4 becomes 207.
            timer.StartTimer(scrollRegion, increase, (int)System.Math.Abs(intervalFull));
        }

        #endregion
        #region Protected Virtual

        /// <summary>
        /// Gets the tool tip context that should be set to the tooltip property, after a delay.
        /// </summary>
        protected virtual SpreadsheetToolTipContext GetDelayedToolTip() 
        {
            return null;
        }

        /// <summary>
        /// Should close open or in-progress ToolTip
        /// </summary>
        protected internal virtual void HideToolTip()
        {
            // Cancelling the pending delay keeps a tooltip that is already scheduled from
            // appearing after it has been hidden.
            if (_toolTipDelay != null)
            {
                _toolTipDelay.Cancel();
                _toolTipDelay = null;
            }
            this.ToolTip = null;
        }

        protected virtual void OnAttached(T newView)
        {
        }

        protected virtual void OnLastInputProxyCached(InputProxy oldProxy, InputProxy newProxy)
        {
        }

        /// <summary>
        /// Releasing the view also ends auto-scroll, so no timer keeps scrolling a detached region.
        /// </summary>
        protected virtual void OnReleased(T oldView)
        {
            this.HideToolTip();
            this.StopTimers();
        }
        #endregion
        #region Internal

        /// <summary>
        /// View and bounds are stored before the hooks run, so OnReleased and OnAttached already
        /// see the new values. A null view means release, and OnReleased gets the view that was
        /// there before.
        /// </summary>
        internal void Initialize(T view, Rect layerBounds, Rect controlBoundsRelativeToLayer)
        {
            T oldView = this._view;
            this._view = view;

            this._controlBounds = controlBoundsRelativeToLayer;
            this._bounds = layerBounds;

            if (this._view == null)
            {
                this.OnReleased(oldView);
            }
            else
            {
                this.OnAttached(view);
            }
        }
        #endregion
        #region Protected

        /// <summary>
        /// Returns true if the pane was activated, or if it is frozen while another pane is already
        /// active. Returns false when there are no regions, no pane, or the owner refuses
        /// activation.
        /// </summary>
        protected bool ActivatePane()
        {
            SpreadsheetRowScrollRegion rowScrollRegion = this.RowScrollRegion;
            SpreadsheetColumnScrollRegion columnScrollRegion = this.ColumnScrollRegion;

            // A missing region is filled from the other region's AdjacentRowColumn, so an
            // operation bound to a single header can still find its pane.
            if (rowScrollRegion == null)
            {
                if (columnScrollRegion == null)
                {
                    return false;
                }

                rowScrollRegion = columnScrollRegion.AdjacentRowColumn as SpreadsheetRowScrollRegion;
            }
            else if (columnScrollRegion == null)
            {
                columnScrollRegion = rowScrollRegion.AdjacentRowColumn as SpreadsheetColumnScrollRegion;
            }

            ISpreadsheetPaneOwner owner = rowScrollRegion.SheetPaneOwner;

            var pane = owner.GetPane(rowScrollRegion, columnScrollRegion);

            if (pane == null)
            {
                return false;
            }

            // A frozen row or column pane that cannot be activated is still reported as a success
            // while some pane is active, so the caller goes on routing through the owner.
            if (!owner.CanActivatePane(pane))
            {
                // when navigating to the frozen pane, its ok to route to its ISpreadsheetPaneOwner
                if (owner.ActivePane != null && (rowScrollRegion.IsFrozen || columnScrollRegion.IsFrozen))
                {
                    return true;
                }
                return false;
            }

            return owner.ActivatePane(pane);
        }
        /// <summary>
        /// Any pending delay is cancelled first, so repeated calls push the tooltip back instead of
        /// stacking callbacks.
        /// </summary>
        protected void StartToolTipTimer()
        {
            if (_toolTipDelay != null)
            {
                _toolTipDelay.Cancel();
            }
            _toolTipDelay = new TimedOperation(() => 
            {
                // When the delay runs out, the subclass decides whether to show a tooltip; a null
                // result hides any current tooltip.
                var tooltip = GetDelayedToolTip();
                if (tooltip == null)
                {
                    HideToolTip();
                }
                else
                {
                    ToolTip = tooltip;
                }
            }, 
            // Avoid using Spreadsheet.DoubleClickDelay, which is too long
            250);
        }
        #endregion
        #region Protected Virtual

        /// <summary>
        /// While a view is attached, each call stores the proxy and fires OnLastInputProxyCached,
        /// even when the same proxy is stored again. After release, the first call clears the cache
        /// and notifies once; later calls do nothing.
        /// </summary>
        protected void UpdateLastInputProxyCache(InputProxy proxy)
        {
            if (this.View != null)
            {
                var oldProxy = this._lastInputProxy;
                this._lastInputProxy = proxy;
                this.OnLastInputProxyCached(oldProxy, this._lastInputProxy);
            }
            else if (this._lastInputProxy != null)
            {
                var oldProxy = this._lastInputProxy;
                this._lastInputProxy = null;
                this.OnLastInputProxyCached(oldProxy, this._lastInputProxy);
            }
        }
        #endregion

        #endregion // Methods

        #region ScrollTimer*

        /// <summary>
        /// Scrolls one line per tick in a fixed direction and then runs the after-scroll callback.
        /// The platform timer is created on first start and then reused across stops and starts.
        /// </summary>
        private class ScrollTimer
        {
            #region Fields

            private SpreadsheetScrollRegion _scrollRegion;
            private PlatformTimer _timer;
            private bool _increase;

            private Action _afterScrollAction;
            #endregion Fields

            #region Properties

            #region Internal
            internal bool IsEnabled
            {
                get
                {
                    // Reports false before the first StartTimer, because the platform timer does
                    // not exist yet.
                    return this._timer != null && this._timer.IsEnabled;
                }
            }
            #endregion Internal

            #endregion Properties

            #region Methods

            #region Internal
            internal ScrollTimer(Action afterScrollAction)
            {
                this._afterScrollAction = afterScrollAction;
            }

            /// <summary>
            /// Direction and region are replaced on every call, so one timer can switch between
            /// scrolling forward and back while it runs.
            /// </summary>
            internal void StartTimer(SpreadsheetScrollRegion scrollRegion, bool increase, int intervalInMs)
            {
                this._increase = increase;
                this._scrollRegion = scrollRegion;

                if (this._timer == null)
                {
                    this._timer = new PlatformTimer();
                    this._timer.Tick += this.OnTimerTick;
                }

                // A running timer only gets its new interval; Start is called only when the timer
                // is stopped.
                if (!this._timer.IsEnabled)
                {
                    this._timer.Interval = intervalInMs;
                    this._timer.Start();
                }
                else
                {
                    this._timer.Interval = intervalInMs;
                }
            }

            internal void StopTimer()
            {
                if (this._timer != null)
                {
                    this._timer.Stop();
                }
            }

            #endregion Internal
            #region Private

            private void OnTimerTick(object sender, EventArgs e)
            {
                // Forward is LineDown and back is LineUp, whether the region scrolls rows or
                // columns.
                this._scrollRegion.ScrollInfo.Scroll(this._increase ? ScrollInfoAmount.LineDown : ScrollInfoAmount.LineUp);

                // The callback runs after the scroll, so it reacts to the new position.
                this._afterScrollAction.Invoke();
            }
            #endregion Private

            #endregion Methods
        }

        #endregion // ScrollTimer*
    }

    /// <summary>
    /// Base class for an operation related to a <see cref="SpreadsheetPane"/>.
    /// </summary>
    internal abstract class SpreadsheetPaneMouseOperation : SpreadsheetMouseOperation<SpreadsheetPane>
    {
        #region Properties

        #region Public

        public override SpreadsheetColumnScrollRegion ColumnScrollRegion
        {
            // Both regions come from the bound pane, so View must be attached before these are
            // read.
            get { return this.View.ColumnScrollRegion; }
        }

        public override SpreadsheetRowScrollRegion RowScrollRegion
        {
            get { return this.View.RowScrollRegion; }
        }
        #endregion // Public

        #endregion // Properties
    }

    /// <summary>
    /// Base class for an operation related to a <see cref="SpreadsheetScrollRegion"/>.
    /// </summary>
    internal abstract class SpreadsheetHeaderMouseOperation : SpreadsheetMouseOperation<SpreadsheetScrollRegion>
    {
        #region Properties

        #region Public
        public override SpreadsheetColumnScrollRegion ColumnScrollRegion
        {
            // The header view is either a column region or a row region; whichever type it is gets
            // returned here, and the other override returns null.
            get { return this.View as SpreadsheetColumnScrollRegion; }
        }

        public override SpreadsheetRowScrollRegion RowScrollRegion
        {
            get { return this.View as SpreadsheetRowScrollRegion; }
        }
        #endregion // Public

        #region Protected
        protected bool IsRowHeader
        {
            get
            {
                // False when no view is attached.
                return this.View != null && this.View.IsRowHeader;
            }
        }
        #endregion

        #endregion
    }
}
