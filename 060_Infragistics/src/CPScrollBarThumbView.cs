/*
 * Turns pointer drags on a scroll bar thumb into movement deltas along one axis, measured in the
 * parent's coordinates. A press records how far from the thumb's leading edge it was grabbed. Each
 * move while the mouse is down reports, through ThumbMoved, how far the pointer has drifted from
 * ThumbLocation plus that grab offset. Release clears the state and raises ThumbReleased.
 */
namespace Infragistics
{
    public class CPScrollBarThumbView : CPView
    {
        private bool _isVerticalOrientation;
        /// <summary>
        /// Distance from the thumb's leading edge to the grab point, in parent coordinates. The
        /// value -1 means no press is active, which is what IsInDrag tests.
        /// </summary>
        private double _startMoveLocation;
        /// <summary>
        /// Thumb position along the axis at press time. CPScrollBarView writes it back after each
        /// relayout, so later deltas are measured from where the thumb is now drawn.
        /// </summary>
        public double ThumbLocation;
        public ObjectBlock ThumbMoved;
        public ExecutionBlock ThumbReleased;
        
        public CPScrollBarThumbView(string contextId, bool vertical)
            : base(contextId)
        {
            _isVerticalOrientation = vertical;
            _startMoveLocation = -1;
            IgnoreSlop = true;
        }

        public bool IsInDrag
        {
            get
            {
                return _startMoveLocation != -1;
            }
        }

        public bool SupportsTouch { get; set; }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        protected override bool HandleMouseDown(double x, double y, bool quietly)
        {
            return HandleDown(x, y, quietly);
        }

        protected override bool HandleTouchDown(double x, double y, bool quietly)
        {
            return this.SupportsTouch && HandleDown(x, y, quietly);
        }

        private bool HandleDown(double x, double y, bool quietly)
        {
            var parent = (CPViewBase)GetParent();
            var local_coords = this.TranslatePoint(new System.Windows.Point(x, y), parent);
            // Example: a thumb at Y 40 pressed at parent Y 50 stores 10, so the grip point stays
            // fixed under the pointer.
            _startMoveLocation = _isVerticalOrientation ? ((double)local_coords.Y - CurrentY) : ((double)local_coords.X - CurrentX);
            ThumbLocation = _isVerticalOrientation ? CurrentY : CurrentX;
            return true;
        }

        protected override bool HandlePointerUp(double x, double y)
        {
            // Both are reset to -1 before ThumbReleased runs, so IsInDrag already reads false
            // inside that callback.
            ThumbLocation = -1;
            _startMoveLocation = -1;
            if(ThumbReleased != null)
                ThumbReleased();
            return true;
        }

        protected override bool HandlePointerMove(double x, double y)
        {
            if (IsMouseDown())
            {
                if (ThumbMoved != null)
                {
                    var parent = (CPViewBase)GetParent();
                    var local_coords = this.TranslatePoint(new System.Windows.Point(x, y), parent);
                    // Continuing the example, a pointer at Y 65 gives 65 - (40 + 10) = 15, which
                    // is passed boxed as the change.
                    double change = (_isVerticalOrientation ? (double)local_coords.Y : (double)local_coords.X) - (ThumbLocation + _startMoveLocation);
                    if (change != 0)
                    {
                        ThumbMoved(change);
                    }
                }
                return true;
            }
            return false;
        }
    }
}
