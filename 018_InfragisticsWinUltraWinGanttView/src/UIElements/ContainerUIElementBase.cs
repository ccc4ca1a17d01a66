using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinScrollBar;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	/// <summary>
	/// Custom UIElement for containers of other elements layed out by the GanttView.
	/// </summary>
	public class ContainerUIElementBase : Infragistics.Win.UIElement
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ContainerUIElementBase"/> class.
		/// </summary>
		public ContainerUIElementBase(UIElement parent) : base(parent)
		{
		}

		#region Infrastructure

		/// <summary>
		/// Initializes the appearance object associated with this element.
		/// </summary>
		/// <param name="appearance">Appearance object to be initialized.</param>
		/// <param name="requestedProps">Value indicating which appearance properties need to be resolved.</param>
		/// <remarks>
		/// <p class="body">This method is called when the element needs to resolve its appearance.</p>
		/// </remarks>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// no op
		}

		/// <summary>
		/// Draws the BackColor of the element using the specified draw parameters.
		/// </summary>
		/// <param name="drawParams">Object containing parameters (Graphics, ClipRect etc)for the draw operation</param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
			// no op
		}

		/// <summary>
		/// Draws the element's BackgroundImage.
		/// </summary>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
		{
			// no op
		}

		/// <summary>
		/// Style of the border.
		/// </summary>
		public override Border3DSide BorderSides { get { return 0; } set { throw new NotSupportedException(); } }

		/// <summary>
		/// Line style of the border.
		/// </summary>
		public override UIElementBorderStyle BorderStyle { get { return UIElementBorderStyle.None; } set { throw new NotSupportedException(); } }

		/// <summary>
		/// Gets a reference to the role object of the element.
		/// </summary>
		/// <remarks>
		/// <p class="body">Returns a reference to the role object of the element.  A role defines key appearance characteristics of an element. Settings on the role will override ui element defaults including the native look-and-feel.  An element's role can go through a style sheet which will override settings on the role object.  This allows elements throughout the application to have a consistent look without actually setting any appearance properties.  Because the role is queried from the ui element, role overrides are possible.  For example a role can return a different role to be used for a portion of its defined area or specific child elements. 
		/// </p>
		/// </remarks>
		public override UIRole UIRole
		{
			// A null role means no role or style-sheet settings apply to the container.
			get { return null; }
		}

		/// <summary>
		/// Positions the child elements of this element.
		/// </summary>
		protected override void PositionChildElements()
		{
			// The current children are saved before the collection is reset, so that derived
			// classes can take back and reuse existing elements rather than create new ones.
			UIElementsCollection oldElements = this.ChildElements;
			this.childElementsCollection = null;

			// The layout runs only when the element belongs to an UltraGanttView; otherwise the
			// element is left with no children.
			UltraGanttView gv = this.Control as UltraGanttView;
			if (gv != null)
			{
				Rectangle rectInsideBorders = this.RectInsideBorders;
				GanttViewMetrics metrics = gv.Metrics;
				this.PositionChildElements(gv, metrics, oldElements, rectInsideBorders);
			}
		}

		/// <summary>
		/// Derived classes override this to add their children. The collection is already cleared
		/// and the old children are passed in for reuse.
		/// </summary>
		internal virtual void PositionChildElements(UltraGanttView control, GanttViewMetrics metrics, UIElementsCollection oldElements, Rectangle rectInsideBorders)
		{
			// no op
		}
		#endregion //Infrastructure
	}
}
