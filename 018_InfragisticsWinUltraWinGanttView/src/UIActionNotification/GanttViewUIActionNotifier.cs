using System;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.Timeline.UIActionNotification;
using Infragistics.Win.UltraWinSchedule.Timeline;

namespace Infragistics.Win.UltraWinGanttView.UIActionNotification
{
	#region GridRowResizedHandler

	/// <summary>
	/// Represents the method that will handle the GanttView's GridRowResized event.
	/// </summary>
	public delegate void GridRowResizedHandler(object sender, GridRowResizedEventArgs e);

	#endregion //GridRowResizedHandler

	#region TaskHandler

	/// <summary>
	/// Represents the method that will be called when the user initiates
	/// or completes various action against a task (such as expand/collapse).
	/// </summary>
	public delegate void TaskHandler(object sender, TaskEventArgs e);

	#endregion //TaskHandler

	#region GanttViewUINotifier class

	/// <summary>
	/// Handlers are kept in the base class's event list, keyed by the static objects below, so only
	/// subscribed events take storage.
	/// </summary>
	internal class GanttViewUIActionNotifier : TimelineUIActionNotifierBase
	{
		/// <summary>
		/// Each key object is compared by reference, so every event needs its own instance.
		/// </summary>
		private static readonly object EVENTKEY_GridRowResized = new object();
		private static readonly object EVENTKEY_TaskExpanded = new object();
		private static readonly object EVENTKEY_TaskCollapsed = new object();
		private static readonly object EVENTKEY_TaskIndented = new object();
		private static readonly object EVENTKEY_TaskOutdented = new object();

		private UltraGanttView control;

		internal GanttViewUIActionNotifier(UltraGanttView control) : base(control)
		{
			// The control is kept so that every handler receives it as the sender.
			this.control = control;
		}

		/// <summary>
		/// Fires when a row is resized in the <see cref="UltraGanttView"/>.
		/// </summary>
		public event GridRowResizedHandler GridRowResized
		{
			add { this.events.AddHandler(EVENTKEY_GridRowResized, value); }
			remove { this.events.RemoveHandler(EVENTKEY_GridRowResized, value); }
		}

		/// <summary>
		/// Fires when a task in the <see cref="UltraGanttView"/> is expanded.
		/// </summary>
		public event TaskHandler TaskExpanded
		{
			add { this.events.AddHandler(EVENTKEY_TaskExpanded, value); }
			remove { this.events.RemoveHandler(EVENTKEY_TaskExpanded, value); }
		}

		/// <summary>
		/// Fires when a task in the <see cref="UltraGanttView"/> is collapsed.
		/// </summary>
		public event TaskHandler TaskCollapsed
		{
			add { this.events.AddHandler(EVENTKEY_TaskCollapsed, value); }
			remove { this.events.RemoveHandler(EVENTKEY_TaskCollapsed, value); }
		}

		/// <summary>
		/// Fires when a task in the <see cref="UltraGanttView"/> is indented.
		/// </summary>
		public event TaskHandler TaskIndented
		{
			add { this.events.AddHandler(EVENTKEY_TaskIndented, value); }
			remove { this.events.RemoveHandler(EVENTKEY_TaskIndented, value); }
		}

		/// <summary>
		/// Fires when a task in the <see cref="UltraGanttView"/> is outdented.
		/// </summary>
		public event TaskHandler TaskOutdented
		{
			add { this.events.AddHandler(EVENTKEY_TaskOutdented, value); }
			remove { this.events.RemoveHandler(EVENTKEY_TaskOutdented, value); }
		}


		public void FireEvent(GanttViewUINotification notificationId, EventArgs args)
		{
			// Null args raise nothing, not even the timeline events handled by the base.
			if (args == null)
				return;

			// Any notification id not listed below is ignored.
			switch (notificationId)
			{
				// Timeline events
				case GanttViewUINotification.ColumnResizing:
				// The column notifications belong to the timeline and are passed to the base
				// notifier unchanged.
				case GanttViewUINotification.ColumnResized:
				case GanttViewUINotification.ColumnAutoSizing:
				case GanttViewUINotification.ColumnAutoSized:
					base.FireEvent(notificationId, args);
					break;

				// GanttView events
				case GanttViewUINotification.GridRowResized:
				{
					// If args is of another type, the as-cast passes null to the handler rather
					// than throwing.
					GridRowResizedHandler del = (GridRowResizedHandler)this.events[EVENTKEY_GridRowResized];
					if (del != null)
						del(control, args as GridRowResizedEventArgs);
					break;
				}
				case GanttViewUINotification.TaskExpanded:
				{
					TaskHandler del = (TaskHandler)this.events[EVENTKEY_TaskExpanded];
					if (del != null)
						del(control, args as TaskEventArgs);
					break;
				}
				case GanttViewUINotification.TaskCollapsed:
				{
					TaskHandler del = (TaskHandler)this.events[EVENTKEY_TaskCollapsed];
					if (del != null)
						del(control, args as TaskEventArgs);
					break;
				}
				case GanttViewUINotification.TaskIndented:
				{
					TaskHandler del = (TaskHandler)this.events[EVENTKEY_TaskIndented];
					if (del != null)
						del(control, args as TaskEventArgs);
					break;
				}
				case GanttViewUINotification.TaskOutdented:
				{
					TaskHandler del = (TaskHandler)this.events[EVENTKEY_TaskOutdented];
					if (del != null)
						del(control, args as TaskEventArgs);
					break;
				}
			}
		}
	}

	#endregion //GanttViewUINotifier class

	#region GridRowResizedEventArgs class

	/// <summary>
	/// Provides data for the <see cref="UltraGanttView.GridRowResized"/> event.
	/// </summary>
	public class GridRowResizedEventArgs : Infragistics.Win.UIActionNotification.UIActionEventArgs
	{
		private Infragistics.Win.UltraWinGrid.UltraGridRow row;
		private int rowHeight;

		internal GridRowResizedEventArgs(Infragistics.Win.UIActionNotification.UIAction action, Infragistics.Win.UltraWinGrid.UltraGridRow row, int rowHeight)
			: base(action)
		{
			this.row = row;
			this.rowHeight = rowHeight;
		}

		/// <summary>
		/// Gets the grid row that was affected by the action.
		/// </summary>
		public Infragistics.Win.UltraWinGrid.UltraGridRow Row { get { return this.row; } }

		/// <summary>
		/// Gets the new height of the row.
		/// </summary>
		public int RowHeight { get { return this.rowHeight; } }
	}
	#endregion GridRowResizedEventArgs class

	#region TaskEventArgs

	/// <summary>
	/// Provides data for the <see cref="UltraGanttView.TaskExpanded"/>, <see cref="UltraGanttView.TaskCollapsed"/>, <see cref="UltraGanttView.TaskIndented"/>, <see cref="UltraGanttView.TaskOutdented"/> events.
	/// </summary>
	public class TaskEventArgs : Infragistics.Win.UIActionNotification.UIActionEventArgs
	{
		private Task task;

		internal TaskEventArgs(Infragistics.Win.UIActionNotification.UIAction action, Task task)
			: base(action)
		{
			this.task = task;
		}

		/// <summary>
		/// Gets the task that was affected by the action.
		/// </summary>
		public Task Task { get { return this.task; } }
	}

	#endregion //TaskEventArgs
}
