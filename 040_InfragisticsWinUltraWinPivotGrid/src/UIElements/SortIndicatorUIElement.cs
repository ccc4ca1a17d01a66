using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.Data;

using ComponentModel = System.ComponentModel;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    #region SortIndicatorUIElement class

    /// <summary>
    /// A <see cref="UIElement"/> representing the sort arrow in the header.
    /// </summary>
	public class SortIndicatorUIElement : TriangularIndicatorUIElement, IToolTipItem
	{

		#region Private Data Members

		private ComponentModel.ListSortDirection? direction = null;

        private SortIndicatorVisibility visibility = SortIndicatorVisibility.Hidden;

		#endregion // Private Data Members

		#region Constructor

        /// <summary>
        /// Initializes a new SortIndicatorUIElement instance.
        /// </summary>
        /// <param name="parent">The parent element.</param>
        /// <param name="visibility">Specifies the visibility of this ui element.</param>
        /// <param name="direction">Specifies the sort direction to display the ui element for.</param>
        public SortIndicatorUIElement(UIElement parent, SortIndicatorVisibility visibility, ComponentModel.ListSortDirection? direction )
			: base(parent, ArrowDirection.Down )
		{
            this.Initialize(visibility, direction);
            // The element serves as its own tooltip provider.
            this.ToolTipItem = this;
		}

        /// <summary>
        /// Initializes the UI element.
        /// </summary>
        /// <param name="visibility">Specifies the visibility of this ui element.</param>
        /// <param name="direction">Specifies the sort direction to display the ui element for.</param>
		public void Initialize(SortIndicatorVisibility visibility, ComponentModel.ListSortDirection? direction )
		{
			this.visibility = visibility;
			this.direction = direction;

			// A null direction keeps the arrow direction already set. Descending maps to Down and
			// Ascending to Up.
			if ( this.direction.HasValue )
				this.Initialize( ComponentModel.ListSortDirection.Descending == this.direction.Value
                    ? ArrowDirection.Down
                    : ArrowDirection.Up );
		}

		#endregion // Constructor

        #region OnClick

        protected override void OnClick()
        {
            bool clicked = false;

            UltraPivotGrid grid = this.PivotGrid;

            if (grid == null || grid.IsUILocked)
                return;

            ColumnHeaderUIElement element = this.GetAncestor(typeof(ColumnHeaderUIElement)) as ColumnHeaderUIElement;
            // Only the primary column header starts a sort. Clicks anywhere else go to the base
            // behavior.
            if (element != null && element.IsPrimary)
            {
                int colIdx = element.GridPosition.X;

                // The sort direction passed in is the one returned by
                // PivotGridColumn.GetSortDirection for this column.
                ColumnHeaderUIElement.Sort(grid, colIdx, PivotGridColumn.GetSortDirection(grid, colIdx));
                clicked = true;
            }

            if (!clicked)
                base.OnClick();
        }

        #endregion OnClick

        #region SelectableItem

        /// <summary>
        /// The selectable item
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem { get { return null; } }

        #endregion SelectableItem

        #region AddImageElement

        /// <summary>
        /// Adds a UIElement to render an image.
        /// </summary>
        /// <param name="image">The image</param>
        /// <remarks>
        /// <para class="body">This is called only if the Image property is set to a non-null value. Implementors should return true to add an ImageUIElement which uses the Image returned in the image common.</para>
        /// <para class="note"><b>Note: </b>ImageUIElement always preserves the image's aspect ratio.</para>
        /// </remarks>
        protected override bool AddImageElement(out Image image)
        {
            image = this.Image;
            return image != null;
        }

        #endregion AddImageElement

        #region DrawForeground

        /// <summary>
        /// Draws the foreground
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawForeground( ref UIElementDrawParams drawParams )
        {
			UltraPivotGrid grid = this.PivotGrid;
			// When an image is set or no grid is attached, the base drawing is used instead of the
			// custom shape.
			if ( this.HasImage || null == grid )
			{
				base.DrawForeground( ref drawParams );
				return;
			}

            ColumnHeaderUIElement headerElem = ( this.GetAncestor( typeof( ColumnHeaderUIElement ) )
                as ColumnHeaderUIElement );

            // Hot tracking is read from the parent column header, so the indicator can appear
            // while the header is hovered.
            UIStates state = null != headerElem ? headerElem.GetState( this.PivotGrid ) : UIStates.Normal;

            bool hotTracking = ( state & UIStates.HotTrackingDirect ) == UIStates.HotTrackingDirect;

			bool visible = false;
			switch ( this.visibility )
			{
				case SortIndicatorVisibility.Hidden :
					visible = false;
					break;
				case SortIndicatorVisibility.MouseOverWhenNotSorted :
					// For MouseOverWhenNotSorted, the indicator shows when a sort direction exists
					// or while the header is hot-tracked.
					visible = direction.HasValue | hotTracking;
					break;
				case SortIndicatorVisibility.VisibleWhenSorted :
					visible = direction.HasValue;
					break;
				case SortIndicatorVisibility.Visible :
					visible = true;
					break;
			}

			if ( !visible )
			{
				base.DrawForeground( ref drawParams );
				return;
			}

			Graphics g = drawParams.Graphics;

            // Since ResolveProp uses the border color to do the drawing,
            // we use the border color as the color that is used to draw the
            // border and use the background color as the color of the up/down
            // triange.
            //
            Color backColor  = drawParams.AppearanceData.BackColor;
            Color borderColor = drawParams.AppearanceData.BorderColor;

			Rectangle rectInsideBorders = this.RectInsideBorders;

            Size sz = Size.Empty;

            // Now check the preferred size and padding information from Pivot Grid get the
            // size of this indicator.
            Padding padInfo = Padding.Empty;
            // The indicator's size comes from the grid's touch element metrics, and the rectangle
            // is then centered within the borders.
            grid.Metrics.TouchElementSizes.GetElementSize(
                TouchElement.SortIndicator, out sz, out padInfo);
            
            Rectangle rect = new Rectangle( Point.Empty, sz );
			DrawUtility.AdjustHAlign( HAlign.Center, ref rect, rectInsideBorders );
			DrawUtility.AdjustVAlign( VAlign.Middle, ref rect, rectInsideBorders );

            // If sort direction isn't specified, show a solid shape while hovering.
			if ( !direction.HasValue )
			{
				// With no direction set, a square whose side equals the height is drawn, centered
				// on the rectangle's horizontal middle. For example, an 11x7 rect at X=0 gives X =
				// 0 + 5 - 3 = 2 and a 7x7 square.
				int small = rect.Height / 2;
                int smallHalf = rect.Width / 2;

                int offset = rect.Left + smallHalf - small;

                rect.X = offset;
                rect.Width = rect.Height;

				using ( SolidBrush brush = new SolidBrush( backColor ) )
					g.FillRectangle( brush, rect );
				
				using ( Pen pen = new Pen( borderColor ) )
					g.DrawRectangle( pen, rect );
				
				return;
			}

			// A direction value of 0 draws an Up arrow and any other value draws Down. This
			// mapping is the reverse of the one in Initialize.
			ArrowDirection arrowDirection = (int)this.direction.Value == 0 ? ArrowDirection.Up : ArrowDirection.Down;

			TriangularIndicatorUIElement.DrawForeground( g, rect, arrowDirection, borderColor, backColor );
		}
		#endregion // DrawForeground

        #region InitAppearance

        /// <summary>
        /// Initializes the appearance object
        /// </summary>
        /// <param name="appearance">Appearance data object</param>
        /// <param name="requestedProps">A flags that specifies properties that are requested to be resolved.</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraPivotGrid pivotGrid = this.PivotGrid;

            if (pivotGrid == null)
                return;

            ColumnHeaderUIElement header = this.GetAncestor(typeof(ColumnHeaderUIElement)) as ColumnHeaderUIElement;
            pivotGrid.AppearanceManager.ResolveSortIndicatorAppearance(ref appearance, ref requestedProps, header, State, this.UIRole);
        }
        #endregion // InitAppearance

		#region HotTrackContext
		/// <summary>
		/// Returns the object to be used to track whether the element is currently 
		/// in a hot tracked state
		/// </summary>
		protected internal override object HotTrackContext
		{
			get
			{
				// The element uses itself as its hot-track context, so hovering over it is tracked
				// apart from the header.
				return this;
			}
		}
		#endregion //HotTrackContext

		#region OnHotTrackingStatusChanged
		internal override void OnHotTrackingStatusChanged(bool isHotTracking)
		{
			base.OnHotTrackingStatusChanged(isHotTracking);

			if (!isHotTracking)
			{
				UltraPivotGrid pivotGrid = this.PivotGrid;

				// clear the hot track context from hte control if we were the ones generating them
				ColumnHeaderUIElement colHeader = this.GetAncestor(typeof(ColumnHeaderUIElement)) as ColumnHeaderUIElement;

				if (colHeader != null && pivotGrid != null)
				{
					// When hovering leaves the indicator, the grid's hot-track context goes back
					// to the parent column header.
					pivotGrid.HotTrackContext = colHeader.HotTrackContext;
				}
			}
		}
		#endregion //OnHotTrackingStatusChanged

        #region IToolTipItem Members
        ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo info)
        {
            if (this.ShowToolTips)
            {
                info.DisplayStyle = ToolTipDisplayStyle.MultiLineWithHeader;
                // The tooltip text is shown only when ShowToolTips is set. Otherwise the incoming
                // info is returned unchanged.
                info.ToolTipText = SR.GetString("Tooltip_Sort");
            }
            return info;
        }
        #endregion
        
        #region UIRoleID

        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get { return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.SortIndicator; }
        }
        #endregion //UIRoleID

        #region Gesture Support

        #region SupportsGestures

        /// <summary>
        /// Indicates whether the item we be part of any gesture based interactions.
        /// </summary>
        /// <remarks>
        /// <p class="body">This property gets called frequently and should simply return a bool value indicating whether the tab item is involved with any gestures.  False, if it should only be a part of tap operations, true if it should also
        /// be involved with touch interractions such as rubber band selection, pinch zooming or drag operations.</p>
        /// </remarks>
        protected internal override bool SupportsGestures
        {
            get
            {
                // The sort indicator should support click and press gestures. It should not support zooming, panning or dragging.
                return false;
            }
        }
        #endregion SupportsGestures

        #endregion //Gesture Support

        #region Properties

        #region SortDirection

        /// <summary>
        /// Returns the sort direction, if visible. Can be null.
        /// </summary>
        public ComponentModel.ListSortDirection? SortDirection
        {
            // The value is null when no sort direction was supplied.
            get { return this.direction; }
        } 
        #endregion // SortDirection

        #endregion //Properties
    }
    #endregion //SortIndicatorUIElement class
}
