/*
 * Lays out the Gantt view's timeline pane as a vertical stack: an optional column header area on
 * top, the task area, and an optional horizontal scroll bar at the bottom. The heights come from
 * the control's metrics, and child elements of the same type are taken from the old collection
 * where one exists. Vertical and horizontal mouse panning are passed to the control's scroll
 * manager.
 */
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Win.UltraWinSchedule.TimelineView;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	/// <summary>
	/// UIElement for the UltraGanttView's timeline pane
	/// </summary>
	public class TimelineAreaUIElement : ContainerUIElementBase
	{
		/// <summary>
		/// Creates a new TimelineAreaUIElement object
		/// </summary>
		/// <param name="controlElement">The control's root UIElement</param>
		public TimelineAreaUIElement(UltraGanttViewUIElement controlElement) : base(controlElement)
		{
		}

		internal override void PositionChildElements(UltraGanttView control, GanttViewMetrics metrics, UIElementsCollection oldElements, Rectangle rectInsideBorders)
		{
			UltraCalendarInfo calInfo = control.CalendarInfo;
			GanttViewScrollManager sm = control.ScrollManager;

			Rectangle rect = rectInsideBorders;
			int hScrollBarHeight = metrics.HorizontalScrollBarHeight;
			// Starting from a null collection means only the elements added below become children;
			// earlier children are reached only through oldElements.
			this.childElementsCollection = null;

			// Column Header Area            
			int headerHeight = metrics.ColumnHeaderAreaHeight;
			// A header height of zero or less leaves out the header element, and the task area
			// starts at the top of the pane.
			if (headerHeight > 0)
			{
				ColumnHeaderAreaUIElement headerElem = UIElement.ExtractExistingElement(oldElements, typeof(ColumnHeaderAreaUIElement), true) as ColumnHeaderAreaUIElement;

				if (headerElem == null)
					headerElem = new ColumnHeaderAreaUIElement(this);

				Rectangle headerRect = rect;
				headerRect.Height = headerHeight;
				headerElem.Rect = headerRect;

				this.ChildElements.Add(headerElem);

				rect.Y += headerHeight;
				rect.Height -= headerHeight;
			}

			Rectangle tasksRect = rect;
			// The task area gets what remains after the header, less the scroll bar strip; for
			// example, a 300-pixel pane with a 20-pixel header and a 17-pixel scroll bar gives a
			// 263-pixel task area.
			tasksRect.Height -= hScrollBarHeight;

			TaskAreaUIElement taskElem = UIElement.ExtractExistingElement(oldElements, typeof(TaskAreaUIElement), true) as TaskAreaUIElement;
			if (taskElem == null)
				taskElem = new TaskAreaUIElement(this);
			taskElem.Rect = tasksRect;
			this.ChildElements.Add(taskElem);

			// After this step, rect covers only the bottom strip kept for the scroll bar.
			rect.Y += tasksRect.Height;
			rect.Height -= tasksRect.Height;

			if (hScrollBarHeight > 0)
			{
				ScrollBarInfo hsbInfo = sm.HScrollBarInfo;

				ScrollBarUIElement hScrollBarElem = UIElement.ExtractExistingElement(oldElements, typeof(ScrollBarUIElement), true) as ScrollBarUIElement;

				// The lookup matches on type only, so a vertical scroll bar element could come
				// back; in that case a new horizontal one is made.
				if (hScrollBarElem == null || hScrollBarElem.Orientation != Orientation.Horizontal)
					hScrollBarElem = new ScrollBarUIElement(this, hsbInfo);

				ScrollBarLook lookRes = control != null && control.HasCalendarLook ? control.CalendarLook.GetScrollBarLookIfAllocated() : null;
				// The drawn height is resolved from the scroll bar look and the component role, so
				// it can differ from the metrics height.
				int hScrollBarHeightRes = ScrollBarLook.GetHorizontalScrollBarHeightResolved(control, lookRes, control.ComponentRole);

				Rectangle scrollBarRect = rect;
				scrollBarRect.Height = hScrollBarHeightRes;
				// The bar is anchored to the bottom of the strip, so any height difference shows
				// at the top of the strip.
				scrollBarRect.Y = rect.Bottom - hScrollBarHeightRes;
				hScrollBarElem.Rect = scrollBarRect;

				this.ChildElements.Add(hScrollBarElem);
			}

		}

		/// <summary>
		/// Returns true if vertical mouse panning is supported
		/// </summary>
		protected override bool SupportsVerticalMousePanning
		{
			get
			{
				UltraGanttView control = this.Control as UltraGanttView;
				return control.ScrollManager.VScrollEnabled;
			}
		}

		/// <summary>
		/// Handles mouse panning in the vertical direction
		/// </summary>
		protected override void OnMousePanVertical(int delta)
		{
			UltraGanttView control = this.Control as UltraGanttView;
			control.ScrollManager.ProcessMousePan(System.Windows.Forms.Orientation.Vertical, delta);
		}

		/// <summary>
		/// Returns true if horizontal mouse panning is supported
		/// </summary>
		protected override bool SupportsHorizontalMousePanning
		{
			get
			{
				UltraGanttView control = this.Control as UltraGanttView;
				return control.Metrics.HasHorizontalScrollBar;
			}
		}

		/// <summary>
		/// Handles mouse panning in the horizontal direction
		/// </summary>
		protected override void OnMousePanHorizontal(int delta)
		{
			UltraGanttView control = this.Control as UltraGanttView;
			control.ScrollManager.ProcessMousePan(Orientation.Horizontal, delta);
		}       
	}
}
