/*
 * Builds and runs the task context menu of a Gantt view. Initialize stores a task, then
 * VerifyItems sets each default item's Enabled, Visible and Text from the task's resolved
 * settings, the grid's indentation setting and the control's AllowAddNewResolved flag. After that
 * the menu is refilled with those same items. Every item's Click goes through one shared handler,
 * OnMenuItemClick, which acts on the control's ActiveTask rather than the task given to
 * Initialize. A menu reference stored by CacheControlContextMenuReference is handed back to
 * ContextMenuManager.ApplyToControl when the menu collapses.
 */
#region Using directives

using System;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinGrid;

#endregion Using directives

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents the context menu of the GanttView control
    /// </summary>
    public class GanttViewContextMenu : Infragistics.Win.IGControls.IGContextMenu
    {
        #region Private Members

        /// <summary>
        /// Owning view, read for task settings, the grid, the calendar info and the project, and
        /// passed to ContextMenuManager on collapse.
        /// </summary>
        private UltraGanttView control;
        /// <summary>
        /// Task set by Initialize and read only by VerifyItems; when null, the items tied to a task
        /// are hidden or disabled.
        /// </summary>
        private Task activeTask;

        /// <summary>
        /// Created on first read of DefaultItems and kept, so each Initialize call re-adds the same
        /// item objects.
        /// </summary>
        private GanttViewReadOnlyMenuItemsCollection defaultItems;
        /// <summary>
        /// One delegate instance, used both to subscribe in DefaultItems and to unsubscribe in
        /// Dispose.
        /// </summary>
        private EventHandler menuItemClickHandler;

		/// <summary>
		/// Menu reference reapplied to the control in OnCollapse and cleared in Dispose.
		/// </summary>
		private System.Windows.Forms.ContextMenu controlValueBeforeEvent;

		#endregion // Private Members

		#region Constructors

		/// <summary>
		/// Only stores the control; no items exist until DefaultItems is first read.
		/// </summary>
		internal GanttViewContextMenu(UltraGanttView control)
        {
            this.control = control;
        }

        #endregion Constructors

        #region Private Properties

        private EventHandler MenuItemClickHandler
        {
            get
            {
                if ( this.menuItemClickHandler == null )
                    this.menuItemClickHandler = new EventHandler(this.OnMenuItemClick);

                return this.menuItemClickHandler;
            }
        }  

        #endregion // Private Properties

        #region Public Properties

        /// <summary>
        /// Returns a collection of task-based menu items.
        /// </summary>
        public GanttViewReadOnlyMenuItemsCollection DefaultItems
        {
            get
            {
                // The Click handler is attached only on this creating branch, so each item gets it
                // once no matter how often DefaultItems is read.
                if ( this.defaultItems == null )
                {
                    this.defaultItems = new GanttViewReadOnlyMenuItemsCollection();

                    foreach (GanttViewContextMenuItem item in this.defaultItems)
                    {
                        item.Click += this.MenuItemClickHandler;
                    }
                }

                return this.defaultItems;
            }
        }

        #endregion // Public Properties

        #region Internal Methods

        /// <summary>
        /// VerifyItems runs before the items are added so their state is already current; every
        /// default item is added, including hidden ones, and Visible decides what actually shows.
        /// </summary>
        internal void Initialize(Task task)
        {
            this.activeTask = task;

            this.VerifyItems();

            this.MenuItems.Clear();

            GanttViewReadOnlyMenuItemsCollection defaultItems = this.DefaultItems;

            foreach (GanttViewContextMenuItem defaultItem in defaultItems)
            {
                this.MenuItems.Add(defaultItem);
            }
        }
        
        #endregion Internal Methods

        #region Private Methods

        /// <summary>
        /// Each item is first reset to disabled and hidden, then its action's case may turn it back
        /// on; an action with no case here stays hidden.
        /// </summary>
        private void VerifyItems()
        {
            GanttViewReadOnlyMenuItemsCollection defaultItems = this.DefaultItems;

            ResolvedTaskSettings activeResolvedTaskSettings = this.activeTask != null 
                ? this.control.GetResolvedTaskSettings(this.activeTask) 
                : null;

            // False when there is no task, which disables every action that needs one.
            bool setEnabled = activeResolvedTaskSettings != null && activeResolvedTaskSettings.Enabled;
            // When ShouldSerializeGridSettings returns false, GridSettings is not read and
            // indentation counts as allowed.
            bool indentationChangeEnabled = !this.control.ShouldSerializeGridSettings() || this.control.GridSettings.AllowChangeIndentation;
			bool allowDelete = activeResolvedTaskSettings != null  && activeResolvedTaskSettings.AllowDelete;
            bool allowAddNewResolved = this.control.AllowAddNewResolved;

            if (defaultItems != null)
            {
                foreach (GanttViewContextMenuItem item in defaultItems)
                {
                    if (item == null)
                        continue;
                    
                    GanttViewContextMenuAction action = item.Action;

                    item.Enabled = false;
                    item.Visible = false;

                    switch (action)
                    {
                        // Depends only on AllowAddNewResolved, so it can show even with no task.
                        case GanttViewContextMenuAction.InsertTask:
                        {
                            item.Enabled = allowAddNewResolved;
                            item.Visible = allowAddNewResolved;
                            item.Text = SR.GetString("GanttViewContextMenuItem_InsertTask_Text");
                            break;
                        }
                        case GanttViewContextMenuAction.IndentTask:
                        case GanttViewContextMenuAction.OutdentTask:
                            {
                                bool indent = action == GanttViewContextMenuAction.IndentTask;
                                bool success = false;
                                // CanIndentOutdentHelper fills these through ref; indent is judged
                                // by success and outdent by controlDidValidate.
                                bool controlDidValidate = false;

                                if (indentationChangeEnabled)
                                {
                                    int newLevel = 0;
                                    UltraCalendarInfo calInfo = null;

                                    if (this.activeTask != null)
                                        this.activeTask.CanIndentOutdentHelper(ref success, ref controlDidValidate, ref newLevel, ref calInfo);
                                }

                                // With indentation disabled or no task, both flags stay false, so
                                // the item is disabled but still visible whenever a task exists.
                                item.Enabled = setEnabled && (indent ? success : controlDidValidate);
                                item.Visible = this.activeTask != null;

                                item.Text = indent 
                                    ? SR.GetString("GanttViewContextMenuItem_IndentTask_Text") 
                                    : SR.GetString("GanttViewContextMenuItem_OutdentTask_Text");

                                break;
                            }
                        case GanttViewContextMenuAction.AddSubTask:
						{
							// The bool operator & evaluates both sides and gives the same result
							// as &&.
							item.Enabled = setEnabled & allowAddNewResolved;
							item.Visible = this.activeTask != null & allowAddNewResolved;

							string taskName = this.activeTask != null
								? this.activeTask.Name
								: string.Empty;

                            // The text is formatted with the task name, or with an empty string
                            // when there is no task.
                            item.Text = SR.GetString("GanttViewContextMenuItem_AddSubTask_Text", taskName);
							break;
						}
                        case GanttViewContextMenuAction.RemoveTask:
                            item.Enabled = allowDelete && setEnabled;                            
                            item.Visible = this.activeTask != null;
                            item.Text = SR.GetString("GanttViewContextMenuItem_RemoveTask_Text");
                            break;
                        case GanttViewContextMenuAction.InvertTaskExpandedState:
                            {
                                // A task with no children leaves the item hidden and disabled from
                                // the reset above.
                                bool taskHasChildren = this.activeTask != null && this.activeTask.HasTasks;

                                if (!taskHasChildren)
                                    break;

                                bool activeTaskIsExpanded = this.control.GetTaskExpanded(this.activeTask);

                                // The task is known to be non-null here, so both values are true.
                                item.Enabled = this.activeTask != null;
                                item.Visible = this.activeTask != null;

                                // An expanded task offers Collapse and a collapsed one offers
                                // Expand.
                                item.Text = activeTaskIsExpanded
                                    ? SR.GetString("GanttViewContextMenuItem_CollapseTask_Text")
                                    : SR.GetString("GanttViewContextMenuItem_ExpandTask_Text");
                                
                                break;
                            }
                        case GanttViewContextMenuAction.ShowDialog:
                            // Always visible; with no task and adding not allowed it shows but is
                            // disabled.
                            item.Enabled = setEnabled || allowAddNewResolved;
                            item.Visible = true;
                            item.Text = SR.GetString("GanttViewContextMenuItem_ShowDialog_Text");
                            break;
                    }
                }
            }
        }

        private void OnMenuItemClick(object sender, EventArgs e)
        {
            Task activeTask = this.control.ActiveTask;
            GanttViewContextMenuItem menuItem = sender as GanttViewContextMenuItem;
            // A sender that is not a menu item maps to None, which matches no case and does
            // nothing.
            GanttViewContextMenuAction action = menuItem != null ? menuItem.Action : GanttViewContextMenuAction.None;
            UltraCalendarInfo calendarInfo = this.control.CalendarInfo;
            Project project = this.control.Project;
            string projectKey = project != null ? project.Key : string.Empty;

            switch (action)
            {
                // The new task goes into the active task's parent collection, or into the root
                // Tasks when there is no active task; a true result from RaiseTaskAdding ends the
                // insert.
                case GanttViewContextMenuAction.InsertTask:
				{
                    TasksCollection tasks = activeTask != null
                        ? activeTask.ParentCollection
                        : calendarInfo.Tasks;

                    if (tasks == null || this.control.RaiseTaskAdding(tasks))
                        break;
                        
                    // Example: an active task third in its collection gives index 2; with no
                    // active task the index is the root task count, the end of the list.
                    int insertionIndex = activeTask == null
                        ? calendarInfo.Tasks.Count
                        : tasks.IndexOf(activeTask);

                    UltraWinGanttView.Grid.GanttViewGrid grid = this.control.Grid;

                    string taskName = tasks.IsRoot ? SR.GetString( "NewTask_Text" ) : SR.GetString( "NewSubTask_Text" );
                    DateTime startDate = tasks.IsRoot ? project.StartDate : tasks.OwningTask.StartDateTime;

                    Task newTask = this.control.CreateNewTask(tasks, insertionIndex, this.control.DefaultTaskDuration, true);

                    // find the row index in the grid so we can activate and start editing
                    int rowIndex = newTask.RowNumber - 1;

                    if (rowIndex >= 0 && rowIndex < grid.Rows.Count)
                    {
                        if (!grid.Rows[rowIndex].Activate())
                        {
                            // The Name cell of band zero is made active and put into edit mode
                            // only when Activate returns false.
                            UltraGridBand band = grid.DisplayLayout.BandZero;
                            UltraGridColumn nameColumn = band != null ? band.Columns["Name"] : null;

                            if (nameColumn != null)
                            {
                                grid.ActiveCell = grid.ActiveRow.Cells[nameColumn];
                                grid.ActiveCell.EnterEditMode(false);
                            }
                        }
                    }

                    // Raised after the grid row handling, whether or not a row was activated.
                    this.control.RaiseTaskAdded(newTask);


                    break;
				}
                case GanttViewContextMenuAction.IndentTask:
                case GanttViewContextMenuAction.OutdentTask:
					if (activeTask == null)
						break;

				{
				    bool indent = action == GanttViewContextMenuAction.IndentTask;

                    bool success = false;
                    bool controlDidValidate = false;
                    int newLevel = 0;
                    UltraCalendarInfo calInfo = null;

                    // The check runs again at click time instead of relying on the state the menu
                    // set when it opened.
                    activeTask.CanIndentOutdentHelper(
                        ref success, 
                        ref controlDidValidate, 
                        ref newLevel,
                        ref calInfo);

                    if (indent && success)
                        activeTask.Indent();
                    else if (!indent && controlDidValidate)
                    {
                        // no need to check validate action because if it was for
                        // the opposite action, the indent button would be disabled
                        activeTask.Outdent();
                    }
					break;
				}
				case GanttViewContextMenuAction.AddSubTask:
                    
					// A null task or a true result from RaiseTaskAdding on the child collection
					// cancels the add.
					if (activeTask == null || this.control.RaiseTaskAdding(activeTask.Tasks))
						break;

				{
					// The subtask starts at the parent's StartDateTime and gets the control's
					// default duration.
					Task newTask = activeTask.Tasks.Add( activeTask.StartDateTime, this.control.DefaultTaskDuration, SR.GetString("NewSubTask_Text") );
                    this.control.RaiseTaskAdded(newTask);
					break;
				}
                case GanttViewContextMenuAction.RemoveTask:  
				{
					// A true result from RaiseTaskDeleting cancels; a task with no parent
					// collection is left alone.
					if (activeTask == null || this.control.RaiseTaskDeleting(activeTask))
						break;

					TasksCollection owner = activeTask.ParentCollection;

					if (owner == null)
						break;

					// Remove the task from the collection that owns it.
					owner.Remove( activeTask );
                    this.control.OnTaskDeleted(new TaskDeletedEventArgs());

					break;
				}
                case GanttViewContextMenuAction.InvertTaskExpandedState:
                    if (activeTask == null)
                        break;

                    // The new state is the inverse of what GetTaskExpanded reports, not of the
                    // task's own Expanded value.
                    activeTask.Expanded = !this.control.GetTaskExpanded(activeTask);

                    break;
                case GanttViewContextMenuAction.ShowDialog:
                    // Can be reached with a null task, since VerifyItems enables this item when
                    // adding is allowed even with no task.
                    this.control.DisplayTaskDialog(activeTask);
                    break;
            }
        }

        #region IGContextMenu Overrides

        /// <summary>
        /// Releases the resources used by the menu control.
        /// </summary>
        /// <param name="disposing">True if also releasing managed resources.</param>
        protected override void Dispose(bool disposing)
        {
            // This runs regardless of the disposing flag; nulling the field means a later
            // DefaultItems read would build and hook new items.
            if (this.defaultItems != null)
            {
                foreach (GanttViewContextMenuItem item in this.defaultItems)
                {
                    item.Click -= this.MenuItemClickHandler;
                    item.Dispose();
                }

                this.defaultItems = null;
            }

		this.controlValueBeforeEvent = null;

		base.Dispose(disposing);
        }

		/// <summary>
		/// Called after the menu has closed.
		/// </summary>
		/// <param name="e">Event parameters.</param>
		protected override void OnCollapse(EventArgs e)
		{
			// The cached menu is reapplied before base processing; if nothing was cached, null is
			// passed.
			Infragistics.Win.IGControls.ContextMenuManager.ApplyToControl(this.control, this.controlValueBeforeEvent);

			base.OnCollapse(e);
		}

		#endregion IGContextMenu Overrides

		#endregion Private Methods

		#region Internal Methods

		/// <summary>
		/// Stores the menu that OnCollapse hands back to the control when this menu closes.
		/// </summary>
		internal void CacheControlContextMenuReference( System.Windows.Forms.ContextMenu controlValueBeforeEvent )
		{
			this.controlValueBeforeEvent = controlValueBeforeEvent;
		}

		#endregion // Internal Methods
	}
}
