using System;
using System.Collections.Generic;
using System.Text;
using System.ComponentModel;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGanttView.Internal
{
	/// <summary>
	/// Manages the data and logic of task data display.  
	/// </summary>
	[Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
	internal class TaskManager :
		System.ComponentModel.BindingList<TaskProxy>,
		IDisposable,
		ITypedList
	{
		#region Private Members

		private UltraGanttView control;

		private List<Task> visibleTasks;

		private TasksCollectionChangedHandler tasksCollectionChangedHandler;

		private SubObjectPropChangeEventHandler tasksCollectionSubObjectPropChangeHandler;

		private bool isRemovingItemInternally;

		private TaskColumnsCollectionChangedHandler taskColumnsCollectionChangedHandler;

		private List<TaskColumn> customTaskColumns;

		private bool isCreating = false;

		#endregion Private Members

		#region Constructor

		internal TaskManager(UltraGanttView control)
		{
			if (control == null)
			{
				throw new ArgumentNullException("control");
			}

			try
			{
				// isCreating stays true during the initial attach so custom column setup does not
				// dirty metrics. It is reset even if the attach throws.
				this.isCreating = true;

				this.control = control;
				this.HookEvents(true);

				// At this point a calendar info may already be attached and its collections may
				// exist. Explicitly call the OnCalendarInfoAttached method, for the collections to get populated.
				//
				this.OnCalendarInfoAttached(null, new UltraScheduleControlBase.CalendarInfoAttachedEventArgs(this.control.CalendarInfo, null));
			}
			finally
			{
				this.isCreating = false;
			}
		}

		#endregion Constructor

		#region Accessors
		internal TasksCollectionChangedHandler TasksCollectionChangedHandler
		{
			get
			{
				if (this.tasksCollectionChangedHandler == null)
					this.tasksCollectionChangedHandler = new TasksCollectionChangedHandler(this.OnTasksCollectionChanged);

				return this.tasksCollectionChangedHandler;
			}
		}

		internal SubObjectPropChangeEventHandler TasksCollectionSubObjectPropChangeHandler
		{
			get
			{
				if (this.tasksCollectionSubObjectPropChangeHandler == null)
					this.tasksCollectionSubObjectPropChangeHandler =
						new SubObjectPropChangeEventHandler(this.OnRootTasksCollectionSubObjectPropChange);

				return this.tasksCollectionSubObjectPropChangeHandler;
			}
		}

		internal UltraGanttView Control { get { return this.control; } }

		public List<Task> VisibleTasks
		{
			get
			{
				// The visible tasks are built lazily.
				// 
				if (null == this.visibleTasks)
				{
					ReadOnlyTasksCollection tasks = this.control.Project.Tasks;
					int count = tasks.Count;
					this.visibleTasks = new List<Task>(count);

					this.PopulateFlatList(tasks, ref this.visibleTasks, false);
				}

				return this.visibleTasks;
			}
		}

		public OwnersCollection Owners
		{
			get
			{
				return this.control.CalendarInfo.Owners;
			}
		}

		public RootTasksCollection RootTasksCollection
		{
			get
			{
				return this.control.CalendarInfo.Tasks;
			}
		}

		public UltraCalendarInfo CalendarInfo
		{
			get
			{
				return this.control.CalendarInfo;
			}
		}

		internal TaskProxy this[Task task]
		{
			get
			{
				TaskProxy proxy = null;
				// Returns null when the task has no row.
				return this.IndexOf(task, out proxy) < 0 ? null : proxy;
			}
		}

		internal Project Project
		{
			get
			{
				// The project is read from the first row, so it is null while the list is empty.
				return this.Count == 0 ? null : this[0].Task.Project;
			}
		}

		internal System.DateTime DefaultStartDateTime
		{
			get
			{
				Project proj = this.Project;
				// With no rows, the default start is today.
				return null == proj ? System.DateTime.Today : proj.StartDate;
			}
		}

		internal TaskColumnsCollectionChangedHandler TaskColumnsCollectionChangedHandler
		{
			get
			{
				if (this.taskColumnsCollectionChangedHandler == null)
					this.taskColumnsCollectionChangedHandler = new TaskColumnsCollectionChangedHandler(this.OnTaskColumnsCollectionChanged);

				return this.taskColumnsCollectionChangedHandler;
			}
		}

		private List<TaskColumn> CustomTaskColumns
		{
			get
			{
				if (this.customTaskColumns == null)
					this.customTaskColumns = new List<TaskColumn>();

				return this.customTaskColumns;
			}
		}

		#endregion Accessors

		#region Methods

		#region Private Methods

		private void HookEvents(bool hook)
		{
			// While the control is disposing, hooking is skipped, but unhooking still runs.
			bool disposing = this.control.IsDisposedOrDisposing;
			UltraCalendarInfo calInfo = this.control.CalendarInfo;
			RootTasksCollection rootTasks = null != calInfo ? calInfo.Tasks : null;

			if (disposing && hook)
				return;

			if (hook)
				this.control.CalendarInfoAttached += new EventHandler<UltraScheduleControlBase.CalendarInfoAttachedEventArgs>(this.OnCalendarInfoAttached);
			else
			{
				this.control.CalendarInfoAttached -= new EventHandler<UltraScheduleControlBase.CalendarInfoAttachedEventArgs>(this.OnCalendarInfoAttached);

				if (null != calInfo)
				{
					this.HookRootTasksCollectionChanged(calInfo, false);

					if (null != rootTasks)
						rootTasks.SubObjectPropChanged -= this.TasksCollectionSubObjectPropChangeHandler;

					calInfo.CustomTaskColumns.CollectionChanged -= this.TaskColumnsCollectionChangedHandler;
				}
			}
		}

		/// <summary>
		/// Raises an ItemChanged list notification for the row of the task proxy whose property has changed.
		/// </summary>
		internal void OnTaskProxyPropertyChanged(TaskProxy sender, TaskProxyPropertyChangedEventArgs e)
		{
			if (sender == null)
				return;

			// IsDirty and ParentTask changes raise no row notification. The row index is the
			// task's 1-based RowNumber minus one.
			if (e.PropId != TaskPropertyIds.IsDirty && e.PropId != TaskPropertyIds.ParentTask)
			{
				ListChangedEventArgs args = new ListChangedEventArgs(ListChangedType.ItemChanged, sender.Task.RowNumber - 1, -1);
				this.OnListChanged(args);
			}
		}

		// The visible tasks are maintained lazily, so this is also
		// called from places other than TaskManager.
		//
		internal void OnVisibleTasksChanged()
		{
			// Set the visibleTasks to null to signal that the visibleTasks have changed.
			// 
			this.visibleTasks = null;

			this.DirtyVerticalScrollMetrics();
		}

		internal void OnTasksCollectionChanged(RootTasksCollection sender, TasksCollectionChangedEventArgs e)
		{
			UltraCalendarInfo ci = this.control.CalendarInfo;
			bool disposed = ci != null && ci.IsDisposedOrDisposing;

			// Dirty the lazily maintained visible tasks.
			//
			// --------------------------------------------------------------------------
			this.OnVisibleTasksChanged();
			// --------------------------------------------------------------------------

			if (e.ChangeType == TasksCollectionChangeType.CollectionChanged)
			{
				// Metrics are always dirtied, but verified only while the calendar info is not
				// disposing.
				this.control.ScrollManager.DirtyVerticalMetrics();
				if (!disposed)
					this.control.ScrollManager.VerifyVerticalMetrics();
			}

			this.ProcessContentsChanged(e);

			if (e.ChangeType == TasksCollectionChangeType.CollectionChanged)
			{
				this.control.UIElement.DirtyChildElements();

				if (!disposed)
					this.control.UIElement.VerifyChildElements();
			}
		}

		// The visible tasks are maintained lazily, so handle
		// the case when the expanded state changes.
		// 
		private void OnRootTasksCollectionSubObjectPropChange(PropChangeInfo propChangeInfo)
		{
			// Only changes raised directly by the root tasks collection are handled here. Nested
			// property changes are ignored.
			PropChangeInfo rootPropChangeInfo = propChangeInfo.FindTrigger(null);

			// OnCollectionChanged will take care of the case then an item in the collection
			// is added/removed/inserted/cleared so we need to worry only about property changes on
			// the collection itself.
			// 
			if (rootPropChangeInfo == propChangeInfo && rootPropChangeInfo.Source == this.control.CalendarInfo.Tasks
				&& rootPropChangeInfo.PropId is TaskPropertyIds)
			{
				TaskPropertyIds propId = (TaskPropertyIds)rootPropChangeInfo.PropId;

				if (TaskPropertyIds.IsExpanded == propId)
				{
					// Expansion state has changed so dirty the visible task list.
					// 
					this.OnVisibleTasksChanged();
				}
			}
		}

		private void ProcessContentsChanged(TasksCollectionChangedEventArgs args)
		{
			Task task = args.Task;
			Project project = this.control.Project;
			TasksCollectionChangeType changeType = args.ChangeType;
			bool durationChanged = changeType == TasksCollectionChangeType.DurationChanged;
			bool taskWasMoved = changeType == TasksCollectionChangeType.Moved;

			List<Task> flatList = null;
			// flatList stays null when the project has no entry in the table.
			this.RootTasksCollection.ProjectTasksTable.TryGetValue(project, out flatList);

			// Clear the flatList if collection changed event was called with null task and a specific
			// change type other than ExpandedChanged or CollapsedChanged.
			// 
			if (null == task || null == flatList || flatList.Count == 0)
			{
				if (changeType != TasksCollectionChangeType.ExpandedChanged
					&& changeType != TasksCollectionChangeType.CollapsedChanged)
					changeType = TasksCollectionChangeType.CollectionChanged;
			}

			bool taskFromAnotherProject = false;
			// Changes for a different project are ignored, so this list only ever holds rows of
			// the current project.
			if (null != project && null != args.Project && !project.Equals(args.Project))
				taskFromAnotherProject = true;

			// A moved task that involves the unassigned tasks is not ignored.
			//
			if (taskWasMoved && taskFromAnotherProject)
			{
				if (project.IsUnassigned || args.Project.IsUnassigned)
					taskFromAnotherProject = false;
			}

			if (taskFromAnotherProject)
				return;

			int count = this.Count;

			switch (changeType)
			{
				case TasksCollectionChangeType.CollectionChanged:
				case TasksCollectionChangeType.Inserted:
				// A duration change can change task order, so it rebuilds and also raises
				// TaskSortCriteriaChanged.
				case TasksCollectionChangeType.DurationChanged:
					this.Rebuild(flatList, true);

					// If duration of a task changes then we need to notify the owner to reorder
					// tasks. Fire this task sort criteria changed.
					//
					if (durationChanged)
						this.OnTaskSortCriteriaChanged();
					break;

				case TasksCollectionChangeType.Added:
					// RowNumber is 1-based, so subtracting one gives the list index.
					int firstIndex = task.RowNumber - 1;

					// Create a flat list of the specified task and all its chidlren.
					//
					List<Task> subFlatList = new List<Task>();
					subFlatList.Add(task);
					if (task.HasTasks)
						this.PopulateFlatList(task.Tasks, ref subFlatList, true);

					int index = flatList.IndexOf(task);

					// The task is not in this project's flat list, so it is handled again as
					// Inserted, which rebuilds the whole list. The printing legend task is left
					// out so it never gets a row.
					if (index < 0)
					{
						// Do not process the task used by the printing legend.
						// 
						if (task.Name != Infragistics.Win.UltraWinGanttView.Printing.GanttViewLegendKeyUIElement.PRINTING_LEGEND_KEY_TASKNAME)
						{
							this.ProcessContentsChanged(new TasksCollectionChangedEventArgs(task, args.Project,
								TasksCollectionChangeType.Inserted, -1, -1));
						}

						return;
					}

					Task prevTask = index > 0 ? flatList[index - 1] : null;
					// The sub-list goes right after the row of the task that precedes it in the
					// flat list. If there is no preceding task it goes at row 0. If the preceding
					// task has no row, IndexOf returns -1 and insertAt also becomes 0.
					int insertAt = null == prevTask ? 0 : 1 + this.IndexOf(prevTask);
					// When the insert point is at or past the current end, rows are appended with
					// Add instead of Insert.
					bool insertAtAppend = insertAt >= count;

					int nsfIndex = insertAtAppend ? 0 : subFlatList.Count - 1;
					int nlfIndex = insertAtAppend ? subFlatList.Count - 1 : 0;
					int invfStep = insertAtAppend ? 1 : -1;

					// Appended rows are added front to back. Inserted rows all go in at the same
					// insertAt, so they are inserted back to front to keep their order. Example:
					// subFlatList [A, B, C] and insertAt 5 gives C at 5, then B at 5, then A at 5,
					// leaving A, B, C in rows 5 to 7.
					for (int i = nsfIndex; insertAtAppend ? i <= nlfIndex : i >= nlfIndex; i += invfStep)
					{
						TaskProxy tmpTask = new TaskProxy(subFlatList[i], this);

						if (insertAtAppend)
							this.Add(tmpTask);
						else
							this.Insert(insertAt, tmpTask);
					}
					break;

				case TasksCollectionChangeType.Removed:
					// args.RowNumber is 1-based. The removed task's own row comes first, then
					// every later row whose task descends from it.
					int rowNumber = args.RowNumber - 1;
					int level = args.Level;

					// we remove the removed task and all its childern
					//
					List<TaskProxy> toRemove = new List<TaskProxy>(1);
					toRemove.Add(base[rowNumber]);

					// All rows after the removed one are checked, not only the adjacent ones, so
					// descendants are found wherever they sit.
					for (int i = rowNumber + 1; i < count; i++)
					{
						TaskProxy proxy = base[i];
						Task tmpTask = proxy.Task;

						if (tmpTask.IsDescendantOf(task))
							toRemove.Add(proxy);
					}
					// count is reused here as the number of rows to remove.
					count = toRemove.Count;

					// Removal goes through InternalRemove, so RemoveItem drops the row itself
					// rather than removing the task from its parent collection again.
					for (int i = 0; i < count; i++)
					{
						TaskProxy proxy = toRemove[i];
						proxy.Dispose();

						this.InternalRemove(proxy);
					}
					break;

				// Project StartDate and EndDate properties have changed.
				// 
				case TasksCollectionChangeType.ProjectStartDateChanged:
				case TasksCollectionChangeType.ProjectEndDateChanged:
					bool isStartDate =
						TasksCollectionChangeType.ProjectStartDateChanged == changeType;

					// Just rebuild.
					// 
					this.Rebuild(flatList, true);

					break;

				// Also fire PropertyChanged on the task manager.
				//
				// -------------------------------------------------------------------------------
				case TasksCollectionChangeType.ExpandedChanged:
				case TasksCollectionChangeType.CollapsedChanged:
					this.OnVisibleTasksChanged();

					TaskManagerPropertyChangedType propType = TaskManagerPropertyChangedType.ExpandedStateChanged;

					// The context is the task's proxy, or null if the task has no row.
					this.FirePropertyChanged(propType, this[task]);

					break;
				// -------------------------------------------------------------------------------
			}

			// Every change type that is not ignored ends by dirtying the vertical scroll metrics.
			this.DirtyVerticalScrollMetrics();
		}

		internal void HookRootTasksCollectionChanged(UltraCalendarInfo calendarInfo, bool hook)
		{
			// If calInfo is null then return.
			// 
			if (null == calendarInfo)
				return;

			RootTasksCollection rootTasks = calendarInfo.Tasks;

			if (rootTasks == null)
				return;

			// Removing the handler before adding it keeps it from being subscribed twice when
			// hooking is repeated.
			rootTasks.CollectionChanged -= this.TasksCollectionChangedHandler;

			if (hook)
			{
				rootTasks.CollectionChanged += this.TasksCollectionChangedHandler;
			}
		}

		/// <summary>
		/// Rebuilds the flat representation list of the specified tasks.
		/// </summary>
		/// <param name="flatList">List of tasks to construct the recursive flat list of tasks out of.</param>
		/// <param name="notify">Determine if to fire reset list changed event or not.</param>
		private void Rebuild(List<Task> flatList, bool notify)
		{
			int newCount = 0;
			Dictionary<Task, TaskProxy> recycled = null;

			// if the flatList or this.Count is not null then see if we can recycle the existing
			//  TaskProxy objects
			if (flatList != null)
			{
				newCount = flatList.Count;

				// don't bother recycling if there is nothing to recycle
				//
				if (newCount > 0)
				{
					recycled = new Dictionary<Task, TaskProxy>(newCount);

					// Existing proxies are indexed by task so Populate can reuse them. If a task
					// appears twice, the first proxy is kept.
					for (int i = 0, count = this.Count; i < count; i++)
					{
						TaskProxy proxy = this[i];

						if (!recycled.ContainsKey(proxy.Task))
							recycled.Add(proxy.Task, proxy);
					}
				}
			}

			// Clear raises events only when the list stays empty. Otherwise Populate raises a
			// single Reset after refilling.
			this.Clear(notify && 0 == newCount);

			if (0 == newCount)
				return;

			if (flatList != null)
			{
				this.Populate(notify, recycled);
			}
		}

		/// <summary>
		/// Populates the specified list with all the tasks in the specified tasks array.
		/// </summary>
		/// <param name="tasks">Array of tasks populate list with.</param>
		/// <param name="list">The list that gets populated with the tasks.</param>
		/// <param name="includeCollapsedDescendants">Determines whether to include all tasks in the specified list.</param>
		private void PopulateFlatList(IEnumerable<Task> tasks, ref List<Task> list, bool includeCollapsedDescendants)
		{
			// Each task is added before its children, giving depth-first display order. Children
			// of collapsed tasks are skipped unless includeCollapsedDescendants is set.
			foreach (Task tmpTask in tasks)
			{
				list.Add(tmpTask);

				if (includeCollapsedDescendants || this.control.GetTaskExpanded(tmpTask))
				{
					if (tmpTask.HasTasks)
					{
						// Recursively call this for all children of this task.
						//
						this.PopulateFlatList(tmpTask.Tasks, ref list, includeCollapsedDescendants);
					}
				}
			}
		}

		/// <summary>
		/// Populates the task list with the tasks.  
		/// </summary>
		/// <param name="notify">Value passed to ListChanged event.</param>
		private void Populate(bool notify)
		{
			Dictionary<Task, TaskProxy> recycled = null;
			this.Populate(notify, recycled);
		}

		private void Populate(bool notify, Dictionary<Task, TaskProxy> recycled)
		{
			this.Clear(false);

			RootTasksCollection allProjs = this.RootTasksCollection;
			Project curProj = this.control.Project;

			List<Task> taskList;
			// If the current project has no entry in the table, the list stays empty and no Reset
			// is raised.
			if (!allProjs.ProjectTasksTable.TryGetValue(curProj, out taskList))
				return;

			int count = taskList.Count;
			int currListCount = this.Count;

			// ----------------------------------------------------------------
			if (currListCount > 0)
			{
				if (currListCount == taskList.Count)
					return;

				// Call Clear without notifying as we will notify again after repopulating
				// from scratch.
				// 
				this.Clear(false);
			}
			// ----------------------------------------------------------------

			if (count != 0)
			{
				// Per-item events are turned off while filling, and the caller's setting is
				// restored even on failure. Listeners then see only the final Reset.
				bool raiseListChangedEvents = this.RaiseListChangedEvents;

				try
				{
					this.RaiseListChangedEvents = false;

					for (int i = 0; i < count; i++)
					{
						Task tmpTask = taskList[i];

						TaskProxy tmpProxy = null;
						if (null != recycled && recycled.TryGetValue(tmpTask, out tmpProxy))
						{
							// A recycled proxy is reinitialized for its task before it is added
							// again.
							tmpProxy.Initialize(tmpTask);

							this.Add(tmpTask, tmpProxy, false);
						}
						else
						{
							tmpProxy = new TaskProxy(tmpTask, this);
							this.Add(tmpProxy);
						}
					}
				}
				finally
				{
					this.RaiseListChangedEvents = raiseListChangedEvents;
				}
			}

			this.DirtyVerticalScrollMetrics();

			if (notify)
			{
				ListChangedEventArgs args = new ListChangedEventArgs(
					ListChangedType.Reset, -1, null);

				this.OnListChanged(args);
			}
		}

		internal static string ToDisplayName(string propertyName)
		{
			try
			{
				TaskField tmpTaskField;

				// Any failure while looking up the name falls back to the property name.
				if (GridSettings.TaskFieldsDictionary.TryGetValue(propertyName, out tmpTaskField))
					return ToDisplayName(tmpTaskField);

				return propertyName;
			}
			catch
			{
				return propertyName;
			}
		}

		internal static string ToDisplayName(TaskField field)
		{
			// If the resource string is missing or empty, the enum name is used.
			string resourceName = string.Format("TaskProxy_PropertyDisplayName_Task.{0}", field);
			string res = SR.GetString(resourceName);
			if (!string.IsNullOrEmpty(res))
				return res;

			return field.ToString();
		}

		#endregion Private Methods

		#region Protected/Public Methods

		/// <summary>
		/// Clears the list, raising list changed events only if requested.
		/// </summary>
		/// <param name="notify">Whether list changed events are raised while clearing.</param>
		public void Clear(bool notify)
		{
			bool raiseListChangedEvents = this.RaiseListChangedEvents;

			try
			{
				this.RaiseListChangedEvents = notify;
				this.Clear();
			}
			finally
			{
				this.RaiseListChangedEvents = raiseListChangedEvents;
			}
		}

		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void AddNew()
		{
			base.AddNew();
		}
		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void EndNew(int itemIndex)
		{
			base.EndNew(itemIndex);
		}
		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void CancelNew(int itemIndex)
		{
			base.CancelNew(itemIndex);
		}

		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void Add(TaskProxy item)
		{
			base.Add(item);
		}

		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void Insert(int index, TaskProxy item)
		{
			base.Insert(index, item);
		}

		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void Remove(TaskProxy item)
		{
			// --------------------------------------------------------------------
			if (null != item && null != item.Task)
				item.Task.SubObjectPropChanged -= item.TaskSubObjectPropChangeHandler;
			// --------------------------------------------------------------------

			base.Remove(item);
		}

		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void RemoveAt(int index)
		{
			// --------------------------------------------------------------------
			TaskProxy proxy = this[index];
			if (null != proxy && null != proxy.Task)
				proxy.Task.SubObjectPropChanged -= proxy.TaskSubObjectPropChangeHandler;
			// --------------------------------------------------------------------

			base.RemoveAt(index);
		}

		/// <summary>
		/// Overriden. Not intended to be called since it is EditorBrowsable(Never).
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new void Clear()
		{
			// --------------------------------------------
			foreach (TaskProxy tp in this)
			{
				// Proxies are unsubscribed from their task before the list is cleared, so removed
				// rows no longer receive task property changes.
				if (null != tp.Task)
					tp.Task.SubObjectPropChanged -= tp.TaskSubObjectPropChangeHandler;
			}
			// --------------------------------------------

			base.Clear();
		}

		#region Recycled Code

		/// <summary>
		/// Adds the specified task to the list.
		/// </summary>
		/// <param name="task">Task to add.</param>
		/// <param name="taskProxy">Proxy to reuse for the task, or null to create a new one.</param>
		/// <param name="notify">Whether list changed events are raised while adding.</param>
		private void Add(Task task, TaskProxy taskProxy, bool notify)
		{
			// A null proxy is created new. A proxy bound to a different task is reinitialized.
			if (taskProxy == null)
				taskProxy = new TaskProxy(task, this);
			else if (!task.Equals(taskProxy.Task))
				taskProxy.Initialize(task);

			bool raiseListChangedEvents = this.RaiseListChangedEvents;

			try
			{
				this.RaiseListChangedEvents = notify;

				this.Add(taskProxy);
			}
			finally
			{
				this.RaiseListChangedEvents = raiseListChangedEvents;
			}
		}
		/// <summary>
		/// Adds task in the specified tasks collection.
		/// </summary>
		/// <param name="task">Task to add.</param>
		/// <param name="collection">Tasks collection into which the specified task should be added into.</param>
		internal void AddTask(Task task, TasksCollection collection)
		{
			collection.Add(task);
		}

		internal void RemoveTask(Task task, TasksCollection collection)
		{
			collection.Remove(task);
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		protected override void RemoveItem(int index)
		{
			this.DirtyVerticalScrollMetrics();

			// A removal that does not come from InternalRemove removes the task from its parent
			// collection. The row itself is not removed here.
			if (!this.isRemovingItemInternally)
			{
				// An index outside the list, or a proxy without a task, leaves the collection
				// unchanged.
				TaskProxy proxy = index >= 0 && index < this.Count ? this[index] : null;
				Task task = null != proxy ? proxy.Task : null;

				if (null != task && null != task.ParentCollection)
					task.ParentCollection.Remove(task);
			}
			else
			{
				base.RemoveItem(index);
			}
		}

		private void InternalRemove(TaskProxy item)
		{
			try
			{
				this.isRemovingItemInternally = true;

				this.Remove(item);
			}
			finally
			{
				this.isRemovingItemInternally = false;
			}
		}

		/// <summary>
		/// Inserts task at the specified index into the specified collection.
		/// </summary>
		/// <param name="index">Index at which to insert the task.</param>
		/// <param name="task">Task to insert.</param>
		/// <param name="collection">Collection into which to insert the task.</param>
		internal void InsertTask(int index, Task task,
			TasksCollection collection)
		{
			collection.Insert(index, task);
		}
		/// <summary>
		/// Clears all the tasks from the specified tasks collection owner.
		/// </summary>
		/// <param name="collection">Collection from which to clear the tasks.</param>
		internal void ClearTasks(TasksCollection collection)
		{
			collection.Clear();
		}

		#endregion // Recycled Code

		#endregion Protected/Public Methods

		#region Public Methods

		private void OnCalendarInfoAttached(object sender, UltraScheduleControlBase.CalendarInfoAttachedEventArgs e)
		{
			this.OnCalendarInfoAttachedHelper(e.Old, e.New);
		}

		#endregion Public Methods

		#region Internal Methods

		internal void OnCalendarInfoAttachedHelper(UltraCalendarInfo oldOne, UltraCalendarInfo newOne)
		{
			// Existing rows are dropped without notification. The repopulate below raises the
			// Reset.
			this.Clear(false);

			if (null != oldOne)
			{
				this.HookRootTasksCollectionChanged(oldOne, false);

				// -------------------------------------------------------------------------
				oldOne.Tasks.SubObjectPropChanged -= this.TasksCollectionSubObjectPropChangeHandler;

				oldOne.CustomTaskColumns.CollectionChanged -= this.TaskColumnsCollectionChangedHandler;
				// The custom column list is copied first, because RemoveCustomTaskColumn changes
				// it during the loop.
				TaskColumn[] oldCustomCols = this.CustomTaskColumns.ToArray();
				foreach (TaskColumn col in oldCustomCols)
					this.RemoveCustomTaskColumn(col);
				// -------------------------------------------------------------------------
			}

			if (null != newOne)
			{
				// -------------------------------------------------------------------------
				foreach (TaskColumn col in newOne.CustomTaskColumns)
					this.AddCustomTaskColumn(col);
				// -------------------------------------------------------------------------

				this.Populate(true);
				this.HookRootTasksCollectionChanged(newOne, true);

				// The same remove-then-add pattern keeps a single subscription.
				newOne.Tasks.SubObjectPropChanged -= this.TasksCollectionSubObjectPropChangeHandler;
				newOne.Tasks.SubObjectPropChanged += this.TasksCollectionSubObjectPropChangeHandler;
				// -------------------------------------------------------------------------
				newOne.CustomTaskColumns.CollectionChanged -= this.TaskColumnsCollectionChangedHandler;
				newOne.CustomTaskColumns.CollectionChanged += this.TaskColumnsCollectionChangedHandler;
				// -------------------------------------------------------------------------

				this.FirePropertyChanged(TaskManagerPropertyChangedType.CalendarInfoAttached, null);
			}
			else
			{
				// Clear the proxies.
				this.Clear(false);
			}

			// The custom column provider has most likely changed.
			// 
			this.control.GridSettings.ColumnSettings.InitializeCustomColumnProvider(newOne);

			// Dirty the visible tasks cache.
			// 
			this.OnVisibleTasksChanged();
		}

		internal int IndexOf(Task task)
		{
			TaskProxy proxy = null;
			return this.IndexOf(task, out proxy);
		}

		/// <summary>
		/// Returns the index of the specified task in our data list.
		/// </summary>
		/// <param name="task">Task to find index of.</param>
		/// <returns>Index of task in data list.  -1 if the task is not found.</returns>
		private int IndexOf(Task task, out TaskProxy proxy)
		{
			proxy = null;
			for (int i = 0, count = this.Count; i < count; i++)
			{
				proxy = this[i];

				Task t = proxy.Task;

				// Matching uses Task.Equals. If no row matches, proxy is returned as null.
				if (t.Equals(task))
					return i;
			}

			proxy = null;
			return -1;
		}

		internal void OnProjectChanged(Project project)
		{
			this.DirtyVerticalScrollMetrics();
			// Dirty the lazily maintained visible tasks.
			//
			this.OnVisibleTasksChanged();

			// A project change rebuilds the rows and raises Reset.
			this.Populate(true);
		}

		private void OnTaskColumnsCollectionChanged(TaskColumnsCollection sender,
			TaskColumnsCollectionChangedEventArgs e)
		{
			switch (e.ChangeType)
			{
				case TaskColumnsCollectionChangeType.Added:
					this.AddCustomTaskColumn(e.Column);
					this.DirtyVerticalScrollMetrics();
					break;
				case TaskColumnsCollectionChangeType.Removed:
					this.RemoveCustomTaskColumn(e.Column);
					this.DirtyVerticalScrollMetrics();
					break;
				case TaskColumnsCollectionChangeType.Changed:
					this.ChangeCustomTaskColumn(e.Column);
					this.DirtyVerticalScrollMetrics();
					break;
				default:
					break;
			}
		}

		#endregion Internal Methods

		internal static class TaskFieldNames
		{
			public const string Name = "Name";
			public const string Duration = "Duration";
			public const string StartDateTime = "StartDateTime";
			public const string EndDateTime = "EndDateTime";
			public const string Constraint = "Constraint";
			public const string ConstraintDateTime = "ConstraintDateTime";
			public const string Deadline = "Deadline";
			public const string Milestone = "Milestone";
			public const string Notes = "Notes";
			public const string PercentComplete = "PercentComplete";
			public const string Dependencies = "Dependencies";
			public const string Resources = "Resources";
			public const string RowNumber = "RowNumber";
		}

		#region IDisposable implementation

		/// <summary>
		/// Performs application-defined tasks associated with freeing, releasing, or resetting unmanaged resources.
		/// </summary>
		internal void Dispose()
		{
			this.HookEvents(false);
		}

		#endregion IDisposable implementation

		void IDisposable.Dispose()
		{
			this.Dispose();
		}

		#region TaskManagerPropertyChanged

		internal event TaskManagerPropertyChangedHandler PropertyChanged;

		internal void FirePropertyChanged(TaskManagerPropertyChangedType changeType, object context)
		{
			this.FirePropertyChanged(changeType, context, TaskManagerPropertyChangedTrigger.Code);
		}

		internal void FirePropertyChanged(TaskManagerPropertyChangedType changeType, object context, TaskManagerPropertyChangedTrigger trigger)
		{
			if (null != this.PropertyChanged)
			{
				TaskManagerPropertyChangedEventArgs e = new TaskManagerPropertyChangedEventArgs(changeType, context, trigger);

				this.PropertyChanged(this, e);
			}
		}

		#endregion // TaskManagerPropertyChanged

		#region VerticalScroll

		internal event ScrollBarValueChangedHandler VerticalScroll;

		internal void OnVerticalScroll(Infragistics.Win.UltraWinScrollBar.ScrollBarInfo vScrollBar, int firstRowIndex)
		{
			if (null != this.VerticalScroll)
				this.VerticalScroll(vScrollBar, firstRowIndex);
		}

		#endregion // VerticalScroll

		#region TaskSortCriteriaChanged

		internal event EventHandler TaskSortCriteriaChanged;

		internal void OnTaskSortCriteriaChanged()
		{
			if (null != this.TaskSortCriteriaChanged)
				this.TaskSortCriteriaChanged(this, EventArgs.Empty);
		}

		#endregion // TaskSortCriteriaChanged

		#region TaskRemoved

		internal event TaskRemovedHandler TaskRemoved;

		internal void OnTaskRemoved(Task task)
		{
			if (null != this.TaskRemoved)
				this.TaskRemoved(this, task);
		}

		#endregion // TaskRemoved

		#endregion Methods

		#region ITypedList Implementation

		private void DirtyVerticalScrollMetrics()
		{
			if (!this.control.IsDisposedOrDisposing)
				this.control.ScrollManager.DirtyVerticalMetrics();
		}

		PropertyDescriptorCollection ITypedList.GetItemProperties(PropertyDescriptor[] listAccessors)
		{
            PropertyDescriptorCollection rc = TypeDescriptor.GetProperties(typeof(TaskProxy), new Attribute[] { new BrowsableAttribute(true) });
            List<PropertyDescriptor> list = new List<PropertyDescriptor>();
            foreach (PropertyDescriptor p in rc)
            {
                list.Add(p);
            }

			// The backing field is read directly so building descriptors never creates the column
			// list.
			if (customTaskColumns != null)
				foreach (TaskColumn col in customTaskColumns)
				{
					TaskCustomColumnPropertyDescriptor desc = new TaskCustomColumnPropertyDescriptor(col, null);
					list.Add(desc);
				}

            return new PropertyDescriptorCollection(list.ToArray());
		}

		string ITypedList.GetListName(PropertyDescriptor[] listAccessors)
        {
            return "TaskFields";
        }

		#endregion ITypedList Implementation

		#region Custom Columns Handlers

		private void AddCustomTaskColumn(TaskColumn taskColumn)
		{
			// Call DirtyAll when custom columns are added or changed or removed.
			//
			if (!this.isCreating && null != this.control && !this.control.IsDesignMode)
				this.control.Metrics.DirtyAll();

			this.CustomTaskColumns.Add(taskColumn);

			// The property index puts custom columns after the built-in task fields. Example: with
			// TaskFieldCount 13 and one custom column the index is 12.
			int newPropIndex = GridSettings.TaskFieldCount - 1 + (this.CustomTaskColumns.Count - 1);

			ListChangedEventArgs args = new ListChangedEventArgs(ListChangedType.PropertyDescriptorAdded, newPropIndex);
			this.OnListChanged(args);
		}

		private void RemoveCustomTaskColumn(TaskColumn taskColumn)
		{
			// Call DirtyAll when custom columns are added or changed or removed.
			//
			if (!this.isCreating && null != this.control && !this.control.IsDesignMode)
				this.control.Metrics.DirtyAll();

			int propIndex = this.CustomTaskColumns.IndexOf(taskColumn);
			propIndex += GridSettings.TaskFieldCount - 1;

			this.CustomTaskColumns.Remove(taskColumn);

			// No descriptor removal is raised once the control is disposing.
			if (this.control != null && !this.control.IsDisposedOrDisposing)
			{
				ListChangedEventArgs args = new ListChangedEventArgs(ListChangedType.PropertyDescriptorDeleted, propIndex);

				this.OnListChanged(args);
			}
		}

		private void ChangeCustomTaskColumn(TaskColumn taskColumn)
		{
			// Call DirtyAll when custom columns are added or changed or removed.
			//
			if (!this.isCreating && null != this.control && !this.control.IsDesignMode)
				this.control.Metrics.DirtyAll();

			int propIndex = this.CustomTaskColumns.IndexOf(taskColumn);
			propIndex += GridSettings.TaskFieldCount - 1;

			// The changed descriptor is looked up in a freshly built collection, so it reflects
			// the column's current state.
			PropertyDescriptorCollection props =
				((ITypedList)this).GetItemProperties(null);

			PropertyDescriptor propDesc = props[propIndex];

			ListChangedEventArgs args = new ListChangedEventArgs(
				ListChangedType.PropertyDescriptorChanged, propDesc);

			this.OnListChanged(args);

			UltraGridColumn column = this.Control.Grid.DisplayLayout.Bands[0].Columns[taskColumn.Key];

			// A column that uses the calendar combo editor but is no longer a date field has its
			// editor reset and re-synchronized.
			if (column.Editor == this.Control.Grid.CalendarComboEditor && !GanttViewUtilities.IsDateTimeField(column))
			{
				column.ResetEditor();

				this.control.SynchTaskColumnSettingsEditor(taskColumn.Key);

				// Task columns don't have a datatype specified, so the editor's
				// format needs to be reset too.
				//
				column.ResetFormat();
			}
		}

        #endregion // Custom Columns Handlers
    }
}
