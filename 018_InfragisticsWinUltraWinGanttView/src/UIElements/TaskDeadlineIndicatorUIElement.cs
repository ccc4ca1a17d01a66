#region Using directives

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using UIElementBorderStyle = Infragistics.Win.UIElementBorderStyle;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    /// <summary>
	/// A UIElement for representing the deadline indicator of a Task within a TaskUIElement.
	/// </summary>
    public class TaskDeadlineIndicatorUIElement : TaskConstituentUIElementBase
    {
        #region Constructor

        /// <summary>
		/// Initializes a new instance of the TaskDeadlineIndicatorUIElement class.
		/// </summary>
		/// <param name="parent">The parent element</param>
		/// <param name="task">The task being represented in this element.</param>
		public TaskDeadlineIndicatorUIElement(TaskAreaUIElement parent, Infragistics.Win.UltraWinSchedule.Task task)
            : base(parent)
        {
            // The deadline indicator sits on the task area rather than inside a TaskUIElement, so
            // the task is passed in and stored as the primary context.
            this.Initialize(task);
        } 

        internal TaskDeadlineIndicatorUIElement(Infragistics.Win.UltraWinGanttView.Printing.GanttViewLegendKeyUIElement parent, Infragistics.Win.UltraWinSchedule.Task task)
            : base(parent)
        {
            this.Initialize(task);
        }

        /// <summary>
        /// Initializes the element with the task it represents.
        /// </summary>
        /// <param name="task">The task being represented in this element.</param>
        public void Initialize(Infragistics.Win.UltraWinSchedule.Task task)
        {
            base.Initialize();
            // Task reads from this, and both constructors depend on it being set after base
            // initialization.
            this.PrimaryContext = task;
        }
        
        #endregion // Constructor

        #region Base class overrides

        #region TaskElement

        /// <summary>
        /// The <see cref="TaskUIElement"/> that is ancestor of this element.
        /// </summary>
        [Browsable(false)]
        public override TaskUIElement TaskElement
        {
            get
            {
                // This element is never a child of a TaskUIElement, so there is no ancestor to
                // return.
                return null;
            }
        }

        #endregion //TaskElement

        #region Task

        /// <summary>
		/// Gets the task.
		/// </summary>
		public override Infragistics.Win.UltraWinSchedule.Task Task
        {
            get
            {
                return this.PrimaryContext as Infragistics.Win.UltraWinSchedule.Task;
            }
        }

        #endregion //Task

        #region Element
        internal override TaskElement Element
        {
            get { return Infragistics.Win.UltraWinGanttView.TaskElement.DeadlineIndicator; }
        } 
        #endregion //Element

        #region PositionChildElements
        /// <summary>
        /// Method for allowing an element to position its child elements.
        /// </summary>
        protected override void PositionChildElements()
        {
            UltraGanttView ganttView = this.GanttView;
            Infragistics.Win.UltraWinSchedule.Task task = this.Task;

            if (ganttView == null || task == null)
                return;

            Rectangle rectInsideBorders = this.RectInsideBorders;
            UIElementsCollection oldElements = this.ChildElements;
            // The old children are kept in oldElements so the drag element can be reused instead
            // of rebuilt on each layout.
            this.childElementsCollection = null;
            ResolvedTaskSettings taskSettings = ganttView.GetResolvedTaskSettings(task);

            Image image = null;
            // No colour remapping is applied to the deadline image; null is passed through on
            // purpose.
            List<ColorMap> colorMappings = null;
            if (this.HasImageElement(out image))
            {
                this.PositionImageElement(image, rectInsideBorders, oldElements, colorMappings);
            }

            // Allow for dragging of the element
            //
            if (taskSettings.AllowDragDeadline)
            {
                DraggableTaskElementUIElement draggableElement = UIElement.ExtractExistingElement(oldElements, typeof(DraggableTaskElementUIElement), true) as DraggableTaskElementUIElement;
                if (null == draggableElement)
                    draggableElement = new DraggableTaskElementUIElement(this, TaskDragType.Deadline);
                else
                    draggableElement.Initialize(TaskDragType.Deadline);

                // The drag child covers the whole indicator, including its borders, so any part of
                // the shape starts a deadline drag.
                draggableElement.Rect = this.Rect;
                this.ChildElements.Add(draggableElement);
            }
        }
        #endregion PositionChildElements

        internal override void PositionChildElements(UltraGanttView control, Infragistics.Win.UltraWinSchedule.Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, UIElementsCollection oldElements, TaskUIElement taskElement, ResolvedBarSettings barSettings)
        {
            // Task window has no child elements. They need to be explicitly created/drawn
        }
        #endregion // Base class overrides

        #region BorderStyle

        /// <summary>
		/// Gets or sets the <see cref="UIElementBorderStyle"/> enum of the UIElement (read/write).
        /// </summary>
		public override UIElementBorderStyle BorderStyle
        {
            get { return UIElementBorderStyle.None; }
            set {   throw new System.NotSupportedException();   }
        }
        #endregion //BorderStyle

        #region DrawBorders

        /// <summary>
		/// Draws the borders of the element
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawBorders(ref UIElementDrawParams drawParams)
        {
            // With touch metrics the shape comes from the shared path helper, and the hand-drawn
            // pixel outline below is skipped.
            if (this.AreTouchMetricsEnabled)
            {
                GraphicsPath path = TaskDrawingUtilities.GetPath(this.Rect, this.Element, true, this.AreTouchMetricsEnabled);
                if (null != path)
                    TaskDrawingUtilities.DrawBorders(drawParams.Graphics, path, drawParams.AppearanceData.BorderColor, SmoothingMode.None);
                return;
            }

            Color penColor = drawParams.AppearanceData.BorderColor;
            Rectangle rect = this.Rect;
            // Example: for rect (0,0,12,12) the middle is the dead-center point, and the top stem
            // is inset 3 pixels on each side, so it runs from x=3 to x=9.
            Point middle = TaskDrawingUtilities.GetDeadCenter(rect);

            // Get the graphics and unadjusted rect.
            Graphics g = drawParams.Graphics;

            // Create the pen for the border
            //
            using (Pen pen = new Pen(penColor))
            {
                // The border thickness of bar task elements is always 1.
                int borderThickness = 1;

                // Draw left border segments
                Rectangle topRect = rect;
                // topRect covers only the upper half and is inset horizontally, which forms the
                // narrow upright stem above the side arms.
                topRect.Height = middle.Y - rect.Y;
                topRect.Inflate(-3, 0);
                // Diagonal
                g.DrawLine(pen, new Point(rect.X, middle.Y), new Point(topRect.X, middle.Y));
                g.DrawLine(pen, new Point(topRect.X, middle.Y), new Point(topRect.X, rect.Y));

                // Top
                g.DrawLine(pen, new Point(topRect.X, rect.Y), new Point(topRect.Right - borderThickness, rect.Y));

                // Draw right border segments
                // Top
                g.DrawLine(pen, new Point(topRect.Right - borderThickness, rect.Y), new Point(topRect.Right - borderThickness, middle.Y));
                // Diagonal
                g.DrawLine(pen, new Point(topRect.Right - borderThickness, middle.Y), new Point(rect.Right - borderThickness, middle.Y));

                // Draw the bottom diagonal lines
                using (GraphicsPath gp = new GraphicsPath())
                {
                    borderThickness = 1; // We must always use a 1 pixel look for gantt view task deadline

                    // The lower half is a V from the right arm tip to the bottom center and back
                    // to the left arm tip, drawn as one path so the joints meet cleanly.
                    gp.AddLine(rect.Right - borderThickness, middle.Y, middle.X, rect.Bottom - borderThickness);
                    // Bottom connector
                    gp.AddLine(middle.X, rect.Bottom - borderThickness, rect.X, middle.Y);

                    g.DrawPath(pen, gp);
                }
            }
        }
        #endregion //DrawBorders
    }
}
