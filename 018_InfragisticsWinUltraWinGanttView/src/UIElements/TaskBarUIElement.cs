namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    #region Using directives
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Drawing.Imaging;
    using System.Windows.Forms;

    using UIElementBorderStyle = Infragistics.Win.UIElementBorderStyle;
    #endregion // Using directives

    /// <summary>
    /// A UIElement for representing the bar of a Task within a TaskUIElement.
    /// </summary>
    public class TaskBarUIElement : TaskConstituentUIElementBase
    {
        #region Constructor
        /// <summary>
        /// Initializes a new instance of the TaskBarUIElement class.
        /// </summary>
        /// <param name="parent">The parent element.</param>
        public TaskBarUIElement(TaskUIElement parent)
            : base(parent)
        {
            this.Initialize();
        }
        #endregion // Constructor

        #region Base Class Overrides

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

				if (ganttView == null || task == null)
					return null;

				// Selecting or dragging the bar moves the task's start date, and the duration
				// stays unchanged.
				return TaskSelectableItem.GetInstance(ganttView, task, TaskDragType.StartDateTime);
            }
        }
        #endregion //SelectableItem

        #region Element
        internal override TaskElement Element
        {
            get { return Infragistics.Win.UltraWinGanttView.TaskElement.TaskBar; }
		} 
        #endregion //Element
        
        internal override void PositionChildElements(UltraGanttView control, Infragistics.Win.UltraWinSchedule.Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, Infragistics.Win.UIElementsCollection oldElements, TaskUIElement taskElement, ResolvedBarSettings barSettings)
        {
            // Task window has no child elements. They need to be explicitly created/drawn
        }

        #region BorderStyle
        /// <summary>
        /// Gets or sets the <see cref="UIElementBorderStyle"/> enum of the UIElement (read/write).
        /// </summary>
        public override UIElementBorderStyle BorderStyle
        {
            get
            {
				Infragistics.Win.UltraWinSchedule.Task task = this.Task;

				// Non-summary tasks get the rounded Vista border and summary tasks a solid one; a
				// missing task also falls back to solid.
				if (task != null && task.IsSummary == false)
					return UIElementBorderStyle.WindowsVista;

                return UIElementBorderStyle.Solid;
            }
            set
            {
                // The border style comes only from the task, so it cannot be assigned.
                throw new System.NotSupportedException();
            }
        }
        #endregion //BorderStyle
        
        #region DrawBackColor

        // Override DrawBackColor to make sure the back color's corners don't intrude on the borders.
        //
        /// <summary>
        /// Draws the background color of the element.
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // don't draw into the border area
            Rectangle drawRect = this.Rect;

            // The rect is adjusted so the clip region matches where the base class will actually
            // paint.
            drawParams.AdjustForDrawing(ref drawRect);

            using (Region interior = new Region(drawRect))
            {
                Rectangle excludeRect = Rectangle.Empty;

                // exclude top left corner
                excludeRect = new Rectangle(drawRect.X, drawRect.Y, 2, 1);
                // Each corner removes a 2x1 and a 1x2 strip, which takes out an L of three pixels
                // so the fill does not poke past the rounded Vista border corners.
                interior.Exclude(excludeRect);

                excludeRect = new Rectangle(drawRect.X, drawRect.Y, 1, 2);
                interior.Exclude(excludeRect);

                // exclude top right corner
                excludeRect = new Rectangle(drawRect.Right - 2, drawRect.Y, 2, 1);
                interior.Exclude(excludeRect);

                excludeRect = new Rectangle(drawRect.Right - 1, drawRect.Y, 1, 2);
                interior.Exclude(excludeRect);

                // exclude bottom left corner
                excludeRect = new Rectangle(drawRect.X, drawRect.Bottom - 1, 2, 1);
                interior.Exclude(excludeRect);

                excludeRect = new Rectangle(drawRect.X, drawRect.Bottom - 2, 1, 2);
                interior.Exclude(excludeRect);

                // exclude bottom right corner
                excludeRect = new Rectangle(drawRect.Right - 2, drawRect.Bottom - 1, 2, 1);
                interior.Exclude(excludeRect);

                excludeRect = new Rectangle(drawRect.Right - 1, drawRect.Bottom - 2, 1, 2);
                interior.Exclude(excludeRect);

                Graphics g = drawParams.Graphics;
                // The previous clip is restored in the finally block so a failed base draw does
                // not leave later elements clipped to this bar.
                Region oldClipRegion = g.Clip;

                try
                {
                    g.Clip = interior;

                    base.DrawBackColor(ref drawParams);
                }
                finally
                {
                    g.Clip = oldClipRegion;
                }
            }
        }
        #endregion //DrawBackColor
        #endregion // Base Class Overrides

    }
}
