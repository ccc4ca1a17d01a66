#region Using directives

using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using Infragistics.Win.UltraWinSchedule;

using UIElementBorderStyle = Infragistics.Win.UIElementBorderStyle;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	/// <summary>
	/// A UIElement for representing the percent complete indicator of a Task within a TaskUIElement.
	/// </summary>
	public class TaskPercentCompleteBarUIElement : TaskConstituentUIElementBase
	{
        /// <summary>
        /// The minimum width of the element.
        /// </summary>
        public const int MinWidth = 5;

        #region Constructor

		/// <summary>
		/// Initializes a new instance of the TaskPercentCompleteBarUIElement class.
		/// </summary>
		/// <param name="parent">The parent TaskUIElement.</param>
		public TaskPercentCompleteBarUIElement(TaskUIElement parent)
			: base(parent)
		{
			// Initialize comes from the base class; this element has no per-task state of its own
			// to set.
			this.Initialize();
		} 
        #endregion //Constructor

        #region SelectableItem
        /// <summary>
        /// Gets an object that represents the item in this UIElement for selection purposes (IsSelectableItem must be true).
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get
            {
                // Selecting the progress bar hands off to the sibling task bar, so a click on the
                // progress selects the task with a start-date drag.
                TaskUIElement taskUIElem = this.GetAncestor(typeof(TaskUIElement)) as TaskUIElement;
                TaskBarUIElement taskBarUIElem = null != taskUIElem ? taskUIElem.GetDescendant(typeof(TaskBarUIElement)) as TaskBarUIElement : null;
                // If there is no enclosing task or no bar sibling, this falls back to the base
                // selection item.
                return null != taskBarUIElem ? taskBarUIElem.SelectableItem : base.SelectableItem;
            }
        }
        #endregion //SelectableItem

        #region Base Class Overrides

        #region Element
        internal override TaskElement Element
        {
            get { return Infragistics.Win.UltraWinGanttView.TaskElement.PercentCompleteBar; }
        } 
        #endregion //Element

        internal override void PositionChildElements(UltraGanttView control, Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, Infragistics.Win.UIElementsCollection oldElements, TaskUIElement taskElement, ResolvedBarSettings barSettings)
        {
            // Task window has no child elements. They need to be explicitly created/drawn
        }


        #endregion //Base Class Overrides
	}

    #region DraggableTaskElementUIElement

    /// <summary>
    /// A UIElement for representing a dragable task element.
    /// </summary>
    public class DraggableTaskElementUIElement : UIElement
    {
        /// <summary>
        /// The minimum width of the element.
        /// </summary>
        public const int MinWidth = 5;

        /// <summary>
        /// The default is StartDateTime, and Initialize replaces it when a pooled element is
        /// reused.
        /// </summary>
        private TaskDragType dragType = TaskDragType.StartDateTime;

        /// <summary>
        /// Initializes a new instance of the DraggableTaskElementUIElement class.
        /// </summary>
        /// <param name="parent">The parent element.</param>
        /// <param name="dragType">The type of element that can be dragged.</param>
        public DraggableTaskElementUIElement(UIElement parent, TaskDragType dragType)
            : base(parent)
        {
            this.Initialize(dragType);
        } 
    
        /// <summary>
        /// Initializes the element with the type of element that can be dragged.
        /// </summary>
        /// <param name="dragType">The type of element that can be dragged.</param>
        public void Initialize(TaskDragType dragType)
        {
            this.dragType = dragType;
        }

        /// <summary>
        /// The <see cref="Task"/> being represented in this element.
        /// </summary>
        public Infragistics.Win.UltraWinSchedule.Task Task
        {
            get
            {
                // The task is looked up through the ancestor contexts because this element stores
                // none itself.
                Infragistics.Win.UltraWinSchedule.Task task = this.GetContext(typeof(Infragistics.Win.UltraWinSchedule.Task)) as Infragistics.Win.UltraWinSchedule.Task;
                return task;
            }
        }

        /// <summary>
        /// The TaskDragType enum that specfies the type of the element that gets
        /// dragged. To drag task's end date time you specify Duration.
        /// </summary>
        public TaskDragType DragType
        {
            get
            {
                return this.dragType;
            }
        }

        /// <summary>
        /// Gets an object that represents the item in this UIElement for selection purposes (IsSelectableItem must be true).
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get
            {
                // The drag type chosen at creation decides what a drag from this element changes.
                UltraGanttView ganttView = this.Control as UltraGanttView;
                Infragistics.Win.UltraWinSchedule.Task task = this.Task;

                if (ganttView == null || task == null)
                    return null;

                return TaskSelectableItem.GetInstance(ganttView, task, this.DragType);
            }
        }

        #region DrawBackColor
        /// <summary>
        /// Draws the background color of the element.
        /// </summary>
        /// <param name="drawParams"></param>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // No background
        }
        #endregion //DrawBackColor

        #region DrawBorders
        /// <summary>
        /// Draws the borders of the element
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawBorders(ref UIElementDrawParams drawParams)
        {
            // No borders
        }
        #endregion //DrawBorders

        #region DrawImageBackground
        /// <summary>
        /// Draws the background image.
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
            // No image background
        }
        #endregion //DrawImageBackground

        #region Cursor
        /// <summary>
        /// Gets the mouse cursor when it enters this UIElement's borders. (readonly)
        /// </summary>
        public override System.Windows.Forms.Cursor Cursor
        {
            get
            {
                UltraGanttView ganttView = this.Control as UltraGanttView;
                Infragistics.Win.UltraWinSchedule.Task task = this.Task;
                TaskDragType dragType = this.DragType;

                Cursor cursor = GetCursor(ganttView, task, dragType);
                return cursor != null ? cursor : base.Cursor;
            }
        }

        /// <summary>
        /// The cursor resolves first from the element's appearance, then from the drag permissions;
        /// null means the caller falls back to the default cursor.
        /// </summary>
        internal static Cursor GetCursor(UltraGanttView control, Infragistics.Win.UltraWinSchedule.Task task, TaskDragType dragType)
        {
            if (control == null || task == null)
                return null;

            GanttViewAppearanceManager appMgr = control.AppearanceManager;

            // Resolve the appearance of the element that is being dragged.
            TaskElement taskElement = TaskElement.TaskBar;
            // Duration means dragging the end date, so it resolves the EndIndicator appearance;
            // unlisted types keep the TaskBar element.
            switch ( dragType )
            {
                case TaskDragType.Deadline:
                    taskElement = TaskElement.DeadlineIndicator;
                    break;
                case TaskDragType.StartDateTime:
                    taskElement = TaskElement.TaskBar;
                    break;
                case TaskDragType.Duration:
                    taskElement = TaskElement.EndIndicator;
                    break;
                case TaskDragType.PercentComplete:
                    taskElement = TaskElement.PercentCompleteBar;
                    break;
            }

            AppearanceData appData = new AppearanceData();
            // Only the cursor property is requested, which keeps the appearance resolution cheap
            // on every mouse move.
            AppearancePropFlags flags = AppearancePropFlags.Cursor;
            appMgr.ResolveTaskAppearance(task, taskElement, Infragistics.Win.AppStyling.RoleState.Normal, ref appData, ref flags, false);

            // An appearance cursor wins even when dragging is disallowed for that drag type.
            if ( appData.Cursor != null )
                return appData.Cursor;

            ResolvedTaskSettings settings = control.GetResolvedTaskSettings( task );

            // Each drag type returns its cursor only while that drag is allowed by the resolved
            // task settings.
            switch ( dragType )
            {
                case TaskDragType.Deadline:
                    if ( !settings.AllowDragDeadline )
                        return null;

                    return appMgr.MoveCursor;
                case TaskDragType.StartDateTime:
                    if ( !settings.AllowDragStartDateTime )
                        return null;

                    return appMgr.MoveCursor;
                case TaskDragType.Duration:
                    if (!settings.AllowDragEndDateTime)
                        return null;

                    return appMgr.DurationCursor;
                case TaskDragType.PercentComplete:
                    if (!settings.AllowDragPercentComplete)
                        return null;

                    return appMgr.PercentCompleteCursor;
                default:
                    return null;
            }
        }
        #endregion // Cursor

        #region Base Class Overrides

        #region GetContext
        /// <summary>
        /// Returns context contained by or sharing same <see cref="UIElementsCollection"/> as this element.
        /// </summary>
        /// <param name="type">The type of context to search for. This used by method to determine which object to return. (For exmaple, passing in a type <see cref="System.Type"/> = typeof(<see cref="RowColRegionIntersectionUIElement"/>) would return a <see cref="RowColRegionIntersectionUIElement"/> object if one was contained by or shares same UIElementsCollection as this element)</param>
        /// <param name="checkParentElementContexts">If true then the this method initially checks the parent element. The default implementation of this method checkes the parent element owns this element which means that calling <b>Element.GetAncestor(<em>someType</em>)</b> would return the same object as calling <b>Element.GetContext(<em>someType</em>, <b>true</b>)</b></param>
        public override object GetContext(System.Type type, bool checkParentElementContexts)
        {
            // Exposing the drag type through GetContext lets callers ask which drag an element
            // under the mouse would start.
            if (type != null && type == typeof(TaskDragType))
                return this.DragType;

            return base.GetContext(type, checkParentElementContexts);
        }
        #endregion //GetContext
        #endregion // Base Class Overrides
    }
    #endregion // DraggableTaskElementUIElement
}
