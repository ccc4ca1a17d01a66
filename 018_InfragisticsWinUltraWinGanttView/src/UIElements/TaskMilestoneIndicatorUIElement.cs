#region Using directives

using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;

using UIElementBorderStyle = Infragistics.Win.UIElementBorderStyle;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    /// <summary>
    /// A UIElement for representing the milestone indicator of a Task within a TaskUIElement.
    /// </summary>
    public class TaskMilestoneIndicatorUIElement : TaskConstituentUIElementBase
    {
        /// <summary>
		/// Initializes a new instance of the TaskMilestoneIndicatorUIElement class.
		/// </summary>
		/// <param name="parent">The parent TaskUIElement.</param>
		public TaskMilestoneIndicatorUIElement(TaskUIElement parent)
            : base(parent)
        {
            this.Initialize();
        }

        #region Base Class Overrides

        #region Element
        internal override TaskElement Element
        {
            // A milestone reuses the start-date drag type, so selecting or dragging the diamond
            // moves the whole task just like the bar does.
            get { return Infragistics.Win.UltraWinGanttView.TaskElement.MilestoneIndicator; }
		} 
        #endregion //Element

        #region SelectableItem
        /// <summary>
        /// Gets an object that represents the item in this UIElement for selection purposes (IsSelectableItem must be true).
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get
            {
                UltraGanttView ganttView = this.Control as UltraGanttView;
				Infragistics.Win.UltraWinSchedule.Task task = this.Task;

				// There is no item to select when the element is hosted outside a gantt view or no
				// task is in context.
				if (ganttView == null || task == null)
					return null;

				return TaskSelectableItem.GetInstance(ganttView, task, TaskDragType.StartDateTime);
            }
        }
        #endregion //SelectableItem
        
        internal override void PositionChildElements(UltraGanttView control, Infragistics.Win.UltraWinSchedule.Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, Infragistics.Win.UIElementsCollection oldElements, TaskUIElement taskElement, ResolvedBarSettings barSettings)
        {
            System.Drawing.Image image = null;
            // The only child is the optional image, placed inside the borders; a milestone gets no
            // drag handle children here.
            if (this.HasImageElement(out image))
                this.PositionImageElement(image, rectInsideBorders, oldElements);
        }
        #endregion //Base Class Overrides
    }
}
