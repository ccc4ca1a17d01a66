using System.Drawing;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System.Windows.Forms;
using Infragistics.Win.SkinManager;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Olap.Core;
using Shared = Infragistics.Shared;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
	/// <summary>
	/// ScrollButton class to scroll the content in the drop area
	/// </summary>
    public class DropAreaScrollButtonUIElement : TriangularIndicatorUIElement
    {
		/// <summary>
		/// Drop area scroll UI element constructor
		/// </summary>
		/// <param name="parent">Parent UI element</param>
		/// <param name="direction">Scroll direction</param>
        public DropAreaScrollButtonUIElement( UIElement parent, ArrowDirection direction )
            : base( parent, direction )
        {
        }

        /// <summary>
        /// Initializes the appearance for this UI element
        /// </summary>
		/// <param name="appearance">AppearanceData object that is used to resolve colors</param>
		/// <param name="requestedProps">The properties that must be resolved</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
			UltraPivotGrid grid = this.PivotGrid;
			if ( grid == null ) return;

			// The scroll button is only ever placed inside a drop area element, so the ancestor
			// lookup is not checked for null.
			DropAreaUIElementBase dropAreaElement = this.GetAncestor(typeof(DropAreaUIElementBase)) as DropAreaUIElementBase;
			PivotGridDropAreaBase dropArea = dropAreaElement.DropArea;
			if ( dropArea == null ) return;

		    // State and resolved role are passed so hot-tracked and pressed buttons resolve
		    // different colors.
		    grid.AppearanceManager.ResolveDropAreaScrollButtonAppearance(ref appearance, ref requestedProps, dropArea, this.State, this.UIRoleResolved);
		}

		/// <summary>
		/// Builds the Image element.
		/// </summary>
		/// <param name="image">The Image resolved for the framework element.</param>
		/// <returns>True if the image path was resolved and we can draw the element.</returns>
		protected override bool AddImageElement(out Image image)
		{
			// An image supplied through the appearance replaces the drawn triangle; returning
			// false leaves the base to draw without one.
			image = this.Image;
			return image != null;
		}

		/// <summary>
		/// Draws the background of the element.
		/// </summary>
		/// <param name="drawParams">Parameters for drawing the UIElement</param>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			// A resolved image takes priority over the vector triangle.
			if (this.HasImage == true)
			{
				base.DrawForeground(ref drawParams);
				return;
			}

			// The triangle uses the remove button size so scroll arrows match the item buttons
			// drawn beside them.
			System.Drawing.Rectangle area = new System.Drawing.Rectangle(Point.Empty, Metrics.DropAreaItemRemoveButtonSize);

			DrawUtility.AdjustHAlign(HAlign.Center, ref area, this.RectInsideBorders);
			DrawUtility.AdjustVAlign(VAlign.Middle, ref area, this.RectInsideBorders);

			// If the triangle cannot be drawn, the base foreground is used as a fallback.
			if (TriangularIndicatorUIElement.DrawForeground(drawParams.Graphics, area, this.Direction, drawParams.AppearanceData.BorderColor, drawParams.AppearanceData.BackColor) == false)
			{
				base.DrawForeground(ref drawParams);
			}
		}

		/// <summary>
		/// Called when this UIElement is clicked.  Calls the drop area to scroll.
		/// </summary>
		protected override void OnClick()
		{
			UltraPivotGrid grid = this.PivotGrid;
			// Clicks are ignored while the grid UI is locked so scrolling cannot change the layout
			// mid-update.
			if (grid == null || grid.IsUILocked == true) return;

			System.Drawing.Rectangle insideBorders = this.RectInsideBorders;

			DropAreaUIElementBase dropAreaElement = this.GetAncestor(typeof(DropAreaUIElementBase)) as DropAreaUIElementBase;
			PivotGridDropAreaBase dropArea = dropAreaElement.DropArea;
			if (dropArea != null)
			{
				// Only Left and Right scroll; any other direction still falls through to the child
				// refresh below.
				switch (this.Direction)
				{
					case ArrowDirection.Left:
						// The visible button size is passed as the step for the scroll position.
						dropArea.DecrementScrollPos(insideBorders.Size);
						break;
					case ArrowDirection.Right:
						dropArea.IncrementScrollPos(insideBorders.Size);
						break;
				}

				// Child elements are dirtied so the items are repositioned at the new scroll
				// offset.
				dropAreaElement.DirtyChildElements(true);
			}

			base.OnClick();
		}

		/// <summary>
		/// Returns the HotTrackContext object for this element.
		/// </summary>
		protected internal override object HotTrackContext
		{
			get
			{
				// Returning the element itself makes each button hot-track separately from its
				// sibling.
				return this;
			}
		}

		internal override StyleUtils.Role? UIRoleID
		{
			get
			{
				ArrowDirection dir = this.Direction;
				// Any direction other than Left maps to the right button role.
				return dir == ArrowDirection.Left ? StyleUtils.Role.DropAreaScrollButtonLeft : StyleUtils.Role.DropAreaScrollButtonRight;
			}
		}

		/// <summary>
		/// Indicates whether the element supports gesture operations.
		/// </summary>
		/// <value><see langword="true"/> if gesture operations are supported.</value>
		/// <remarks>
		/// <para class="body">This is an internal API that supports the Infragistics infrastructure and is not intended to be used from application code.</para>
		/// </remarks>
		protected internal override bool SupportsGestures
		{
			get { return false; }
		}
    }
}
