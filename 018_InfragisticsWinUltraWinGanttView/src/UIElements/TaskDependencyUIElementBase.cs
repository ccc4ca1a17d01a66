/*
 * Base element for a link between two tasks. It holds the predecessor, the dependent and the
 * dependency type, which Initialize sets. It draws no background or image of its own, so only what
 * derived elements add in the foreground shows. It acts as its own tooltip item and builds the
 * tooltip text from the ToolTipSettingsTaskDependency of the control's TimelineSettings.
 * GetContext resolves a TaskDependency by finding the predecessor in the dependent's Dependencies
 * collection, and UIRole maps Element to a styling role.
 */
#region Using directives

using System;
using System.Drawing;
using System.Text;
using Infragistics.Win.UltraWinSchedule;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    /// <summary>
    /// The base class for UIElements representing a dependency between two Tasks within the <see cref="UltraGanttView"/> control.
    /// </summary>
    public class TaskDependencyUIElementBase : UIElement, IToolTipItem
    {
        #region Private Variables
        /// <summary>
        /// These three fields are assigned only in Initialize and are not null-checked; GetContext
        /// and the tooltip dereference dependent and predecessor, so callers must supply both
        /// tasks.
        /// </summary>
        private Task dependent;
        private Task predecessor;
        private TaskDependencyType dependencyType;
        #endregion // Private Variables

        #region Constructor
        /// <summary>
        /// The three-argument Initialize runs from here; the line element's five-argument
        /// Initialize then calls it again with the same tasks and type before it stores the
        /// orientation.
        /// </summary>
        internal TaskDependencyUIElementBase(TaskAreaUIElement parent, Task predecessor, Task dependent, TaskDependencyType dependencyType)
            : base(parent)
        {
            this.Initialize(predecessor, dependent, dependencyType);
        }

        /// <summary>
        /// Virtual so derived elements can re-run it to reuse an existing element for another pair
        /// of tasks.
        /// </summary>
        internal virtual void Initialize(Task predecessor, Task dependent, TaskDependencyType dependencyType)
        {
            this.predecessor = predecessor;
            this.dependent = dependent;
            this.dependencyType = dependencyType;
        }
        #endregion // Constructor

        #region Properties

        #region Element
        /// <summary>
        /// Derived elements override this; UIRole passes the value to RoleIdFromElement to pick a
        /// styling role.
        /// </summary>
        internal virtual TaskElement Element
        {
            get { return TaskElement.LinkLine; }
        }
        #endregion // Element

        #region Dependent
        /// <summary>
        /// The dependent Task.
        /// </summary>
        public Task Dependent
        {
            get { return this.dependent; }
        }
        #endregion // Dependent

        #region DependencyType
        /// <summary>
        /// The type of TaskDependency.
        /// </summary>
        public TaskDependencyType DependencyType
        {
            get { return this.dependencyType; }
        }
        #endregion // DependencyType

        #region Predecessor
        /// <summary>
        /// The predecessor Task.
        /// </summary>
        public Task Predecessor
        {
            get { return this.predecessor; }
        }
        #endregion // Predecessor

        #region GanttView
        /// <summary>
        /// The <see cref="UltraGanttView"/> control that contains this element.
        /// </summary>
        public UltraGanttView GanttView
        {
            // Null when the element is not hosted in an UltraGanttView; InitAppearance, UIRole and
            // the tooltip all check for that.
            get { return this.Control as UltraGanttView; }
        }
        #endregion // GanttView

        #endregion // Properties

        #region Base Class Overrides

        #region GetContext
        /// <summary>
        /// Returns context contained by or sharing same <see cref="UIElementsCollection"/> as this element.
        /// </summary>
        /// <param name="type">The type of context to search for.</param>
        /// <param name="checkParentElementContexts">If true then the this method initially checks the parent element.</param>
        public override object GetContext(Type type, bool checkParentElementContexts)
        {
            // Only a request for TaskDependency is handled here; every other type goes through the
            // base lookup.
            if (type != null && type == typeof(TaskDependency))
            {
                Task dependentTask = this.Dependent;
                Task predecessorTask = this.Predecessor;
                // The dependency is found by predecessor task, so the element must still match an
                // entry in the dependent's Dependencies; if IndexOf returns -1, null is returned
                // instead of indexing.
                TaskDependenciesCollection dependencies = dependentTask.Dependencies;
                int index = dependencies.IndexOf(predecessorTask);

                if (index < 0)
                    return null;

                return dependencies[index];
            }

            return base.GetContext(type, checkParentElementContexts);
        }
        #endregion // GetContext

        #region DrawBackColor
        /// <summary>
        /// Draws the background color of the element.
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // No background
        }
        #endregion // DrawBackColor

        #region DrawImageBackground
        /// <summary>
        /// Draws the background image.
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
            // No image background
        }
        #endregion // DrawImageBackground

        #region ToolTipItem
        /// <summary>
        /// Gets the IToolTipItem associated with this UI element.
        /// </summary>
        public override IToolTipItem ToolTipItem
        {
            // The element serves as its own IToolTipItem, so GetToolTipInfo below builds its
            // tooltip; the setter throws, so it cannot be replaced.
            get { return this; }
            set { throw new NotSupportedException(); }
        }
        #endregion // ToolTipItem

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

                // Without an UltraGanttViewRole, the base role is used; with one, an element that
                // has no role id yields null.
                if (null == role)
                    return base.UIRole;

                TaskElement taskElement = this.Element;

                GanttViewApplicationStylingRole? roleId = GanttViewAppearanceManager.RoleIdFromElement(taskElement);

                if (!roleId.HasValue)
                    return null;

                return role.GetRole(roleId.Value);
            }
        }
        #endregion // UIRole

        #endregion // Base Class Overrides

        #region IToolTipItem Members

        ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement uiElement, UIElement previousToolTipElement, ToolTipInfo toolTipInfoDefault)
        {
            // The dependent comes from the uiElement argument, while the predecessor and type come
            // from this instance; if either the dependent or the control is missing, the default
            // info is returned unchanged.
            TaskDependencyUIElementBase dependencyElement = uiElement as TaskDependencyUIElementBase;
            Task dependentTask = null != dependencyElement ? dependencyElement.Dependent : null;
            UltraGanttView ganttView = this.Control as UltraGanttView;

            if (ganttView == null || dependentTask == null)
                return toolTipInfoDefault;

            TaskElement taskElement = this.Element;
            Timeline timeline = ganttView.TimelineSettings;
            ToolTipSettingsTaskDependency settings = timeline.ToolTipSettingsTaskDependency;

            // If the settings are absent or DisplayToolTip is off, the default info is returned
            // untouched, so no colors or text are changed.
            if (settings == null || !settings.DisplayToolTip)
                return toolTipInfoDefault;

            StringBuilder sb = new StringBuilder();
            string typePrefix = Infragistics.Shared.SR.GetString("ToolTipSettingsTaskDependency_Prefix_TaskDependencyType");
            string predecessorPrefix = Infragistics.Shared.SR.GetString("ToolTipSettingsTaskDependency_Prefix_Predecessor");
            string dependentPrefix = Infragistics.Shared.SR.GetString("ToolTipSettingsTaskDependency_Prefix_Dependent");
            // The row number label uses the resolved column header text, so the tooltip matches
            // the grid column caption.
            string rowNumberHeader = ganttView.GetResolvedColumnHeaderText(TaskField.RowNumber);

            if (settings.DisplayTaskDependencyTypeResolved)
            {
                string typeText = TaskDependency.GetDisplayString(this.dependencyType, true);
                sb.AppendLine(string.Format("{0}: {1}", typePrefix, typeText));
            }

            if (settings.DisplayPredecessorResolved)
            {
                Task pred = this.Predecessor;
                // For a predecessor in row 3 this gives "<prefix>: (<header> 3) <task>", where the
                // task part is the Task's string form; each enabled section ends with a newline,
                // so the text ends with one.
                sb.AppendFormat("{0}: ({1} {2}) {3}", predecessorPrefix, rowNumberHeader, pred.RowNumber, pred);
                sb.Append(Environment.NewLine);
            }

            if (settings.DisplayDependentResolved)
            {
                Task dep = this.Dependent;
                sb.AppendFormat("{0}: ({1} {2}) {3}", dependentPrefix, rowNumberHeader, dep.RowNumber, dep);
                sb.Append(Environment.NewLine);
            }

            // Appearance colors are copied only when set, so empty colors keep the defaults; an
            // Image switches the tooltip to a custom image.
            if (settings.HasAppearance)
            {
                AppearanceBase appearance = settings.Appearance;

                if (!appearance.BackColor.IsEmpty)
                    toolTipInfoDefault.BackColor = appearance.BackColor;

                if (!appearance.ForeColor.IsEmpty)
                    toolTipInfoDefault.ForeColor = appearance.ForeColor;

                Image image = appearance.Image as Image;
                if (image != null)
                {
                    toolTipInfoDefault.CustomToolTipImage = image;
                    toolTipInfoDefault.ToolTipImage = ToolTipImage.Custom;
                }
            }

            // The text is assigned even when all three sections are off, leaving an empty tooltip
            // string.
            toolTipInfoDefault.ToolTipText = sb.ToString();
            toolTipInfoDefault.DisplayStyle = ToolTipDisplayStyle.Default;

            return toolTipInfoDefault;
        }

        #endregion // IToolTipItem Members
    }
}
