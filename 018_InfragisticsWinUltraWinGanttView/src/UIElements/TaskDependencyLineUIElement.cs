#region Using directives

using System;
using System.Drawing;
using Infragistics.Win.UltraWinSchedule;
using System.Windows.Forms;
using Infragistics.Win.DrawCache;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    /// <summary>
	/// A UIElement for representing the line that connects two Task's within the <see cref="UltraGanttView"/> control.
	/// </summary>
	public class TaskDependencyLineUIElement : TaskDependencyUIElementBase
    {
        /// <summary>
        /// The width of the element.
        /// </summary>
        public const int ElementWidth = 5;

        #region Private Variables
        /// <summary>
        /// The orientation decides whether the segment is drawn along the left edge or the top edge
        /// of the rect.
        /// </summary>
        private System.Windows.Forms.Orientation orientation;
        #endregion // Private Variables

        #region Constructor
        /// <summary>
		/// Initializes a new instance of the TaskDependencyLineUIElement.
		/// </summary>
        /// <param name="parent">The parent element</param>
        /// <param name="predecessor">The predecessor Task.</param>
        /// <param name="dependent">The dependent Task.</param>
        /// <param name="dependencyType">The type of TaskDependency.</param>
        /// <param name="orientation">The linear orientation.</param>
        public TaskDependencyLineUIElement(TaskAreaUIElement parent, Task predecessor, Task dependent, TaskDependencyType dependencyType, System.Windows.Forms.Orientation orientation)
            : base(parent, predecessor, dependent, dependencyType)
        {
            Initialize(predecessor, dependent, dependencyType, orientation);
        }

        internal virtual void Initialize(Task predecessor, Task dependent, TaskDependencyType dependencyType, System.Windows.Forms.Orientation orientation)
        {
            base.Initialize(predecessor, dependent, dependencyType);

            this.orientation = orientation;
        } 
        #endregion // Constructor

        #region Base Class Overrides

        #region Element

        /// <summary>
        /// Gets the metric element that this element is representing.
        /// </summary>
        internal override TaskElement Element
        {
            get { return TaskElement.LinkLine; }
        } 
        #endregion // Element

        #region InitAppearance
        /// <summary>
        /// Method overriden in derived classes to initialize appearance.
        /// </summary>
        /// <param name="appearance"></param>
        /// <param name="requestedProps"></param>
        protected override void InitAppearance(ref Infragistics.Win.AppearanceData appearance, ref Infragistics.Win.AppearancePropFlags requestedProps)
        {
            UltraGanttView ganttView = this.GanttView;

            if (null == ganttView)
                return;

            Task pred = Predecessor;

            // Link lines are styled from the predecessor task and its state, so all links leaving
            // one task look the same.
            ganttView.AppearanceManager.ResolveLinkElementAppearance(pred, TaskElement.LinkLine, ganttView.GetTaskState(pred), ref appearance, ref requestedProps);
        }
        #endregion //InitAppearance

        #region DrawForeground

        /// <summary>
		/// Draws the foreground of this element.
		/// </summary>
		/// <param name="drawParams">Contains info necessary to draw the UIElement.</param>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            Rectangle rect = this.Rect;
            drawParams.AdjustForDrawing(ref rect);

            Color penColor = drawParams.AppearanceData.ForeColor;
            // An alpha of 40 gives the faint end pixels that soften the joins where segments meet.
            Color lightPenColor = Color.FromArgb(40, penColor);

            Graphics g = drawParams.Graphics;

            // Create the pen for the border
            Pen pen = drawParams.GetPen(PenType.Item1, penColor);
            Pen pen1 = drawParams.GetPen(PenType.Item4, lightPenColor);

            int x = rect.X;
            int y = rect.Y;

            if (this.orientation == System.Windows.Forms.Orientation.Vertical)
            {
                // A vertical segment has a light first and last pixel and a solid run between
                // them.
                g.DrawLine(pen1, x, rect.Y, x, rect.Y + 1);
                g.DrawLine(pen, x, rect.Y + 1, x, rect.Bottom - 1);
                g.DrawLine(pen1, x, rect.Bottom - 1, x, rect.Bottom);
            }
            else
            {
                // A horizontal segment follows the same pattern along the top edge of the rect.
                g.DrawLine(pen1, rect.X, y, rect.X + 1, y);
                g.DrawLine(pen, rect.X + 1, y, rect.Right - 1, y);
                g.DrawLine(pen1, rect.Right - 1, y, rect.Right, y);
            }
        }

        #endregion //DrawForeground

        #region UIRole

        /// <summary>
        /// Gets the UIRole of this element. If null is returned, the control's role is used.
        /// </summary>
		/// <remarks>
		/// <b>UIRole</b> provides access to coloring and other visual properties provided by the <see cref="UltraGanttViewRole"/> 
		/// of an <b>UltraGanttView</b> control. Its use is explained in more detail in the 'Applying Settings And The Role
		/// Object' topic - but basically you can create <see cref="UIRole"/> or <see cref="UltraGanttViewRole"/> instances 
		/// at design time and use <see cref="UltraGanttViewRole"/> instances to apply colors and settings to the <b>UltraGanttView</b>."
		/// </remarks>
		/// <value>UIRole.</value>
		/// <seealso cref="UIRole"/>
		/// <seealso cref="UltraGanttViewRole"/>
        public override Infragistics.Win.AppStyling.UIRole UIRole
        {
            get
            {
                UltraGanttView ganttView = this.GanttView;
                UltraGanttViewRole role = null != ganttView ? ganttView.ComponentRole as UltraGanttViewRole : null;

                if (null == role)
                    return base.UIRole;

                TaskElement taskElement = this.Element;

                // The role depends only on the link element, not on the task, unlike the bar text
                // roles.
                GanttViewApplicationStylingRole? roleId = GanttViewAppearanceManager.RoleIdFromElement(taskElement);

                if (!roleId.HasValue)
                    return null;

                return role.GetRole(roleId.Value);
            }
        }

        #endregion // UIRole

        #endregion //Base Class Overrides
    }
}
