/*
 * Serves as the abstract base for header elements drawn as a small triangle, and holds the arrow
 * direction that the constructor sets through Initialize. The State property reports whether the
 * grid UI is locked and whether the element itself is hot-tracked. The static helpers let any
 * caller paint a triangle without an element instance: GetPoints builds a closed polygon inside a
 * rectangle, and DrawForeground fills and outlines that polygon. The sort indicator, for example,
 * calls DrawForeground with a rectangle sized from the grid's touch metrics. Back color and
 * background image drawing are suppressed, so only the foreground triangle shows.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Internal;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    #region TriangularIndicatorUIElement class

    /// <summary>
    /// A <see cref="UIElement"/> representing a triangular indicator such as the sort direction indicator in the header.
    /// </summary>
	public abstract class TriangularIndicatorUIElement : UIElementBase
	{
        #region Private Variables
        /// <summary>
        /// Down is only the default value; the constructor replaces it at once through Initialize,
        /// and subclasses may call Initialize again to flip it.
        /// </summary>
        private ArrowDirection direction = ArrowDirection.Down;
        private readonly static Size padding = new Size(3, 3);
        #endregion //Private Variables

        #region Constructor

        /// <summary>
        /// Initializes a new TriangularIndicatorUIElement instance.
        /// </summary>
        /// <param name="parent">The parent element.</param>
        /// <param name="direction">The triangle direction.</param>
        public TriangularIndicatorUIElement( UIElement parent, ArrowDirection direction )
			: base(parent)
		{
            this.Initialize(direction);
		}

        /// <summary>
        /// Initializes the indicator element.
        /// </summary>
        /// <param name="direction">The triangle direction.</param>
		public void Initialize( ArrowDirection direction )
		{
			this.direction = direction;
		}

		#endregion // Constructor

        #region Methods

        #region Public/internal methods

        #region State
        /// <summary>
        /// Outside an UltraPivotGrid this returns plain Normal. Otherwise flags are OR'd onto
        /// Normal, so a locked grid with the mouse over this element yields Normal | Updating |
        /// HotTrackingDirect. Subclasses pass this to appearance resolution.
        /// </summary>
        internal virtual UIStates State
        {
            get
            {
                UltraPivotGrid pivotGrid = this.Control as UltraPivotGrid;

                if (pivotGrid == null)
                    return UIStates.Normal;

                UIStates states = UIStates.Normal;

                if (pivotGrid.IsUILocked)
                    states |= UIStates.Updating;

                if (this.IsHotTracking)
                    states |= UIStates.HotTrackingDirect;

                return states;
            }
        }
        #endregion //State

        #region GetIdealSize

        /// <summary>
        /// Returns the preferred size of the indicator based on its direction.
        /// </summary>
        /// <param name="direction">The triangle direction.</param>
        public static Size GetIdealSize(ArrowDirection direction)
        {
            // Left and Right get a tall, narrow 7x11 box. Up, Down and any other value get the
            // wide 11x7 box, so the triangle's base always lies along the longer side.
            switch (direction)
            {
                case ArrowDirection.Left:
                case ArrowDirection.Right:
                    return new Size(7, 11);
                default:
                    return new Size(11, 7);
            }
        }
        #endregion //GetIdealSize

        #endregion //Public/internal methods

        #region Internal

        internal static System.Drawing.Point[] GetPoints(ArrowDirection direction,
            System.Drawing.Rectangle rect)
        {
            int left = rect.Left;
            int top = rect.Top;
            // Rectangle.Right and Bottom are exclusive, so one is subtracted to get the last drawn
            // pixel. For example, a rect at (10,20) sized 11x7 gives right 20 and bottom 26.
            int right = rect.Right - 1;
            int bottom = rect.Bottom - 1;

            // These are offsets from left and top, not absolute coordinates, so each point adds
            // them back. In the 11x7 example, midx is (20-10)/2 = 5, which puts the Down apex at
            // (15,26).
            int midx = (right - left) / 2;
            int midy = (bottom - top) / 2;

            // Four slots are used because the last point repeats the first, which closes the
            // outline. A direction with no case leaves all four at Point.Empty, so the polygon
            // collapses to a single point at the origin.
            System.Drawing.Point[] points = new System.Drawing.Point[] { Point.Empty, Point.Empty, Point.Empty, Point.Empty };
            switch (direction)
            {
                case ArrowDirection.Down:
                    points[0] = new System.Drawing.Point(left, top);
                    points[1] = new System.Drawing.Point(left + midx, bottom);
                    points[2] = new System.Drawing.Point(right, top);
                    points[3] = new System.Drawing.Point(left, top);
                    break;
                case ArrowDirection.Up:
                    points[0] = new System.Drawing.Point(left + midx, top);
                    points[1] = new System.Drawing.Point(left, bottom);
                    points[2] = new System.Drawing.Point(right, bottom);
                    points[3] = new System.Drawing.Point(left + midx, top);
                    break;
                case ArrowDirection.Left:
                    points[0] = new System.Drawing.Point(left, top + midy);
                    points[1] = new System.Drawing.Point(right, bottom);
                    points[2] = new System.Drawing.Point(right, top);
                    points[3] = new System.Drawing.Point(left, top + midy);
                    break;
                case ArrowDirection.Right:
                    points[0] = new System.Drawing.Point(left, top);
                    points[1] = new System.Drawing.Point(left, bottom);
                    points[2] = new System.Drawing.Point(right, top + midy);
                    points[3] = new System.Drawing.Point(left, top);
                    break;
            }

            return points;
        }

        internal static bool DrawForeground(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds,
            ArrowDirection direction, Color borderColor, Color backColor)
        {
            // When both colors are fully transparent, nothing is drawn and false is returned.
            // Every other path returns true, whether or not a polygon was produced.
            if (backColor.A == 0 && borderColor.A == 0)
            {
                return false;
            }

            System.Drawing.Point[] points = GetPoints(direction, bounds);

            if (points != null)
            {
                // The caller's smoothing mode is saved and put back after drawing, so the
                // antialiasing does not leak into later painting on the same Graphics.
                SmoothingMode oldSmoothingMode = graphics.SmoothingMode;
                graphics.SmoothingMode = SmoothingMode.AntiAlias;

                // The fill comes first so that the border drawn next sits on top of it. The brush
                // and pen are disposed by the using blocks.
                using (SolidBrush fillBrush = new SolidBrush(backColor))
                {
                    graphics.FillPolygon(fillBrush, points);
                }

                using (Pen borderPen = new Pen(borderColor))
                {
                    graphics.DrawPolygon(borderPen, points);
                }

                graphics.SmoothingMode = oldSmoothingMode;
            }

            return true;
        }
        
        #endregion //Internal
        #endregion //Methods

        #region Properties

        #region Direction

        /// <summary>
        /// <see cref="ArrowDirection"/> of the triangle.
        /// </summary>
        public ArrowDirection Direction
        {
            get { return this.direction; }
        }
        #endregion //Direction

        #endregion //Properties

        #region Base class overrides

        #region DrawBackColor
        /// <summary>
        /// No back color to draw.
        /// </summary>
        /// <param name="drawParams"></param>
        protected override void DrawBackColor( ref UIElementDrawParams drawParams )
        {
        }
        #endregion //DrawBackColor

        #region DrawImageBackground
        /// <summary>
        /// No image to draw.
        /// </summary>
        /// <param name="drawParams"></param>
        protected override void DrawImageBackground( ref UIElementDrawParams drawParams )
        {
        }
        #endregion //DrawImageBackground

        #endregion //Base class overrides
	}

	#endregion // TriangularIndicatorUIElement class
}
