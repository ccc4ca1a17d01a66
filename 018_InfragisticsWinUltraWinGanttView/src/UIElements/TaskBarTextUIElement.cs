namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    #region Using directives
    using System.Drawing;
    using System.Windows.Forms;
    using EnumBarTextFieldAlignment = Infragistics.Win.UltraWinGanttView.UIElements.TaskBarTextUIElement.BarTextFieldAlignment;
    using EnumBarTextField = Infragistics.Win.UltraWinSchedule.TaskUI.BarTextField;
	using Infragistics.Win.UltraWinGanttView.Internal;
	using Infragistics.Win.UltraWinGanttView.Printing; 
    #endregion // Using directives

    /// <summary>
    /// A TextUIElement for representing the TaskBarTextFields.
    /// </summary>
    public class TaskBarTextUIElement : Infragistics.Win.TextUIElement
    {
        #region Private Variables
        private EnumBarTextField field = EnumBarTextField.Name;
        private EnumBarTextFieldAlignment alignment = EnumBarTextFieldAlignment.Right;
        #endregion // Private Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the TaskBarTextUIElement class..
        /// </summary>
        /// <param name="parent">The parent element.</param>
        /// <param name="task">The task represented by this element.</param>
        /// <param name="alignment">The BarTextFieldAlignment enum that is used by this element.</param>
        /// <param name="barTextField">The TaskBarTextField enum used to retrieve the value of the text for this element.</param>
        public TaskBarTextUIElement(UIElement parent, Infragistics.Win.UltraWinSchedule.Task task, EnumBarTextFieldAlignment alignment, EnumBarTextField barTextField)
            : base(parent, string.Empty)
        {
            // The text is filled during Initialize, so the base receives an empty string.
            this.Initialize(task, alignment, barTextField);
        }

        /// <summary>
        /// Initializes the UIElement.
        /// </summary>
        /// <param name="task">The task represented by this element.</param>
        /// <param name="alignment">The BarTextFieldAlignment enum that is used by this element.</param>
        /// <param name="barTextField">The TaskBarTextField enum used to retrieve the value of the text for this element.</param>
        public virtual void Initialize(Infragistics.Win.UltraWinSchedule.Task task, EnumBarTextFieldAlignment alignment, EnumBarTextField barTextField)
        {
            this.PrimaryContext = task;
            this.alignment = alignment;
            this.field = barTextField;

            UltraGanttView ganttView = this.GanttView;

            // Outside a gantt view no settings can be resolved, so the text stays empty.
            if (null != ganttView)
            {
                ResolvedTaskSettings ts = ganttView.GetResolvedTaskSettings(task);
                this.Text = task.GetBarTextFieldText(this.field, ts.BarTextDateTimeFormat);
            }
        }
        #endregion // Constructor

        #region Properties

        #region GanttView

        /// <summary>
        /// The <see cref="UltraGanttView"/> control that contains this element.
        /// </summary>
        public UltraGanttView GanttView
        {
            get
            {
                return GanttViewUtilities.GetGanttView(this);
            }
        }
        #endregion //GanttView

        #region BarTextField

        /// <summary>
        /// The EnumBarTextField enum represented by this element.
        /// </summary>
        public EnumBarTextField BarTextField
        {
            get
            {
                return this.field;
            }
        }
        #endregion //BarTextField
             
        #region Alignment
        /// <summary>
        /// Gets the alignment of the text field.
        /// </summary>
        public EnumBarTextFieldAlignment Alignment
        {
            get
            {
                return this.alignment;
            }
        }
        #endregion //Alignment
        
        #region Task

        /// <summary>
		/// The task represented by this element.
		/// </summary>
		public Infragistics.Win.UltraWinSchedule.Task Task
        {
            get
            {
                return this.PrimaryContext as Infragistics.Win.UltraWinSchedule.Task;
            }
        }
        #endregion //Task
        #endregion //Properties

        #region Base Class Overrides

        #region Element

        internal TaskElement Element
        {
            get
            {
                // The alignment chooses which bar-text element is styled; an unknown value falls
                // back to the right text.
                switch (alignment)
                {
                    case EnumBarTextFieldAlignment.Left:
                        return TaskElement.BarTextLeft;
                    case EnumBarTextFieldAlignment.Right:
                        return TaskElement.BarTextRight;
                    case EnumBarTextFieldAlignment.Inside:
                        return TaskElement.BarTextInside;
                    default:
                        return TaskElement.BarTextRight;
                }
            }
        }
        #endregion // Element

        #region ToolTipItem

        /// <summary>
        /// Gets or sets the IToolTipItem associated with this UI element. (Read/Write) (Don't display scroll tips)
        /// </summary>
        public override IToolTipItem ToolTipItem
        {
            get 
            {
                UltraGanttView ganttView = this.Control as UltraGanttView;
                // Bar text has no tooltip of its own; it shows the one of whichever task part lies
                // under the mouse, and none elsewhere.
                TaskConstituentUIElementBase constituentElement = null != ganttView ? this.GetConstituentElementAtPoint(ganttView.PointToClient(Control.MousePosition)) : null;
                return null != constituentElement ? constituentElement.ToolTipItem : null;
            }
            set
            {
                throw new System.NotSupportedException();
            }
        }
        #endregion //ToolTipItem

        #region Cursor
        /// <summary>
        /// Gets the mouse cursor when it enters this UIElement's borders. (readonly)
        /// </summary>
        public override Cursor Cursor
        {
            get
            {
                UltraGanttView ganttView = this.Control as UltraGanttView;
                // With no task part under the mouse, the text element's own cursor is used.
                TaskConstituentUIElementBase constituentElement = null != ganttView ? this.GetConstituentElementAtPoint(ganttView.PointToClient(Control.MousePosition)) : null;
                return null != constituentElement ? constituentElement.Cursor : base.Cursor;
            }
        }
        #endregion //Cursor
        
        #region SelectableItem
        /// <summary>
        /// Gets an object that represents the item in this UIElement for selection purposes (IsSelectableItem must be true).
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get
            {
                UltraGanttView ganttView = this.Control as UltraGanttView;
                TaskConstituentUIElementBase constituentElement = null != ganttView ? this.GetConstituentElementAtPoint(ganttView.PointToClient(Control.MousePosition)) : null;
                // Unlike the cursor, selection has no fallback, so text away from a task part
                // cannot be selected.
                return null != constituentElement ? constituentElement.SelectableItem : null;
            }
        }
        #endregion //SelectableItem

        #region InitAppearance
        /// <summary>
        /// Method overriden in derived classes to initialize appearance.
        /// </summary>
        /// <param name="appearance">The AppearanceData structure to be initialized.</param>
        /// <param name="requestedProps">Flags indicating which properties are needed.</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraGanttView ganttView = this.GanttView;

            if (null == ganttView)
                return;

            Infragistics.Win.UltraWinSchedule.Task task = this.Task;
			
            // The state passed here lets selected or active tasks style their labels differently.
            ganttView.AppearanceManager.ResolveTaskAppearance(task, this.Element, ganttView.GetTaskState(task), ref appearance, ref requestedProps, false);
        }

        #endregion // InitAppearance

        #region GetBounds
        /// <summary>
        /// Left and right labels are placed in a fixed 100-pixel box 5 pixels off the bar; inside
        /// labels take the bar rect itself.
        /// </summary>
        internal static Rectangle GetBounds(Rectangle taskRect, EnumBarTextFieldAlignment field)
        {
            Rectangle r = taskRect;
            int w = 100;
            int margin = 5;

            switch (field)
            {
                case EnumBarTextFieldAlignment.Left:
                    // Example: for a bar at X=200, a left label spans 95 to 195, and for a bar
                    // ending at 300 a right label spans 305 to 405.
                    r.X = taskRect.X - w - margin;
                    r.Width = w;
                    break;
                case EnumBarTextFieldAlignment.Right:
                    r.X = taskRect.Right + margin;
                    r.Width = w;
                    break;
                case EnumBarTextFieldAlignment.Inside:
                    break;
            }

            return r;
        }
        #endregion //GetBounds

        #region UIRole
        /// <summary>
        /// Gets the UIRole of this element. If null is returned, the control's role is used.
        /// </summary>
        /// <value>UIRole.</value>
        public override Infragistics.Win.AppStyling.UIRole UIRole
        {
            get
            {
                UltraGanttView ganttView = this.GanttView;
                UltraGanttViewRole role = null != ganttView ? ganttView.ComponentRole as UltraGanttViewRole : null;

                if (null == role)
                    return base.UIRole;

                TaskElement taskElement = this.Element;
                Infragistics.Win.UltraWinSchedule.Task task = this.Task;
                // Summary and milestone tasks map to different styling roles, so both flags are
                // passed through.
                bool isSummary = null != task && task.IsSummary;
                bool isMilestone = null != task && task.MilestoneResolved;

                GanttViewApplicationStylingRole? roleId = GanttViewAppearanceManager.RoleIdFromElement(taskElement, isSummary, isMilestone);

                // Returning null here, rather than the base role, means the element has no role at
                // all.
                if (!roleId.HasValue)
                    return null;

                return role.GetRole(roleId.Value);
            }
        }
        #endregion //UIRole
        #endregion //Base Class Overrides

        #region Methods

        #region GetConstituentElementAtPoint
        internal TaskConstituentUIElementBase GetConstituentElementAtPoint(Point point)
        {
            TaskUIElement taskElement = this.GetAncestor(typeof(TaskUIElement)) as TaskUIElement;

            if (null != taskElement)
            {
                UIElementsCollection childElements = taskElement.ChildElements;
                int count = childElements.Count;

                // The first matching part in child order wins when rects overlap. Screen points
                // must be converted to client coordinates first, as the callers do.
                for (int i = 0; i < count; ++i)
                {
                    TaskConstituentUIElementBase element = childElements[i] as TaskConstituentUIElementBase;

                    if (null != element)
                    {
                        if (element.Rect.Contains(point))
                        {
                            return element;
                        }
                    }
                }
            }

            return null;

        }
        #endregion //GetConstituentElementAtPoint
        #endregion //Methods

        #region BarTextFieldAlignment
        /// <summary>
        /// Specifies where the bar text is positioned relative to the task bar.
        /// </summary>
        public enum BarTextFieldAlignment
        {
            /// <summary>
            /// The text is displayed to the left of the task bar.
            /// </summary>
            Left = 0,

            /// <summary>
            /// The text is displayed to the right of the task bar.
            /// </summary>
            Right = 1,

            /// <summary>
            /// The text is displayed inside the task bar.
            /// </summary>
            Inside = 2,
        }
        #endregion //BarTextFieldAlignment
    }
}
