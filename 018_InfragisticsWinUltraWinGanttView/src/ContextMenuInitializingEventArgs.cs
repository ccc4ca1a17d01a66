using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UIActionNotification;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for when we need to show a ContextMenu for the GanttView
	/// </summary>
	/// <seealso cref="UltraGanttView.ContextMenuInitializing">ContextMenuInitializing Event</seealso>
	/// <seealso cref="UltraGanttView.ContextMenuInitializing">ContextMenuInitializing Event</seealso>
	public class ContextMenuInitializingEventArgs : CancelEventArgs, IUIActionEventArgs
	{
		#region Private Members
        /// <summary>
        /// Returned only through the explicit IUIActionEventArgs.Action property; the two-argument
        /// constructor supplies UIAction.None.
        /// </summary>
        private UIAction uiAction;   

		/// <summary>
		/// Kept apart from contextMenu so a handler can always get back the original menu after
		/// replacing ContextMenu.
		/// </summary>
		private GanttViewContextMenu defaultMenu = null;
        /// <summary>
        /// Starts as the default menu; a handler may replace it or set it to null, and nothing here
        /// checks the new value.
        /// </summary>
        private ContextMenu contextMenu = null;
        private Task task = null;
        private ContextMenuArea area;
		/// <summary>
		/// Point.Empty when the short constructor is used, so handlers cannot tell an unknown
		/// location from a click at the origin.
		/// </summary>
		private Point location = Point.Empty;
        #endregion //Private Members

		#region Constructor
        /// <summary>
		/// Constructor for this class
		/// </summary>
        public ContextMenuInitializingEventArgs( GanttViewContextMenu defaultMenu, Task task )
            : this( defaultMenu, task, ContextMenuArea.Grid, Point.Empty, UIAction.None )
        {
        }

        /// <summary>
        /// Constructor for this class
        /// </summary>
        /// <param name="defaultMenu">The GanttViewMenu with all the properties</param>
        /// <param name="task">The current task</param>
        /// <param name="area">The area on which the right click occured</param>
		/// <param name="location">The location of the right click</param>
		/// <param name="uiAction">A value representing the reason that the event was raised</param>
        public ContextMenuInitializingEventArgs( GanttViewContextMenu defaultMenu,
                                                 Task task, 
                                                 ContextMenuArea area,
												 Point location,
												 UIAction uiAction)
		{
			// The default menu fills both fields; they refer to the same object until a handler
			// assigns ContextMenu.
			this.defaultMenu = defaultMenu;
            this.contextMenu = defaultMenu;
            this.task = task;
            this.area = area;
			this.location = location;
			this.uiAction = uiAction;
		}
		#endregion

		#region Public Members

		#region ContextMenu
		/// <summary>
		/// Gets or Sets associated <see cref="System.Windows.Forms.ContextMenu"/> to be displayed. 
		/// </summary>
		public ContextMenu ContextMenu
        { 
			// Unlike DefaultContextMenu, this is writable.
			get { return this.contextMenu; }
			set { this.contextMenu = value; }
		}
		#endregion

		#region DefaultMenu
		/// <summary>
		/// Property which gets the default associated ContextMenu to be displayed. 
		/// </summary>
		public GanttViewContextMenu DefaultContextMenu 
		{
			get { return this.defaultMenu; }
		}
        #endregion

        #region Task
        /// <summary>
        /// Gets the task.
        /// </summary>        
        public Task Task
        {
            // May be null when the caller passes no task, for example a click away from any task.
            get { return this.task; }
        }
        #endregion

        #region Area 
        /// <summary>
        /// Gets the area where the context menu occured.
        /// </summary>
        public ContextMenuArea Area
        {
            get { return this.area; }
        }

        #endregion Area 

		#region Location
		/// <summary>
        /// Gets the location where the context menu occured.
        /// </summary>
        public Point Location 
        {
            get { return this.location; }
        }
		#endregion

		#endregion Public Members

        #region IUIActionEventArgs Members

        UIAction IUIActionEventArgs.Action
        {
            get
            {
                return this.uiAction;
            }
        }

        #endregion
    }
}
