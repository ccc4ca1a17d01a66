using System;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for a cell change event.
	/// </summary>
	public class TaskFieldInfoEventArgs : EventArgs
	{
		/// <summary>
		/// Base for the cell activation and change args; the field info is fixed at construction.
		/// </summary>
		TaskFieldInfo taskFieldInfo = null;

		/// <summary>
		/// Constructor for the task field event args.
		/// </summary>
		public TaskFieldInfoEventArgs(TaskFieldInfo taskFieldInfo)
		{
			this.taskFieldInfo = taskFieldInfo;
		}

		/// <summary>
		/// Gets the property information for this cell change.
		/// </summary>
		public TaskFieldInfo TaskFieldInfo
		{
			get { return this.taskFieldInfo; }
		}

		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// Relies on TaskFieldInfo's own ToString; a null value gives empty quotes.
			return string.Format("TaskFieldInfo '{0}'", this.TaskFieldInfo );
		}
	}

	/// <summary>
	/// Event arguments for a cell activating event.
	/// </summary>
	public class CellActivatingEventArgs : TaskFieldInfoEventArgs
	{
		/// <summary>
		/// Kept here rather than by deriving from CancelEventArgs, because the class already
		/// derives from TaskFieldInfoEventArgs.
		/// </summary>
		private bool cancel;

		/// <summary>
		/// Constructs a new <see cref="CellActivatingEventArgs"/> object.
		/// </summary>
		/// <param name="taskFieldInfo">Task field info.</param>
		public CellActivatingEventArgs(TaskFieldInfo taskFieldInfo)
			: base(taskFieldInfo)
		{
		}

		/// <summary>
		/// Indicates whether to cancel the cell active.
		/// </summary>
		public bool Cancel
		{
			get { return this.cancel; }
			set { this.cancel = value; }
		}

	}

	/// <summary>
	/// Event arguments for cell activated event.
	/// </summary>
	public class CellActivatedEventArgs : TaskFieldInfoEventArgs
	{
		/// <summary>
		/// Constructs a new <see cref="CellActivatedEventArgs"/> object.
		/// </summary>
		/// <param name="taskFieldInfo">Task field info.</param>
		public CellActivatedEventArgs(TaskFieldInfo taskFieldInfo)
			: base(taskFieldInfo)
		{
		}
	}

	/// <summary>
	/// Event arguments for cell deactivating event.
	/// </summary>
	public class CellDeactivatingEventArgs : TaskFieldInfoEventArgs
	{
		/// <summary>
		/// Starts false, so deactivation goes ahead unless a handler sets Cancel.
		/// </summary>
		private bool cancel;

		/// <summary>
		/// Constructs a new <see cref="CellDeactivatingEventArgs"/> object.
		/// </summary>
		/// <param name="taskFieldInfo">Task field info.</param>
		public CellDeactivatingEventArgs(TaskFieldInfo taskFieldInfo)
			: base(taskFieldInfo)
		{
		}

		/// <summary>
		/// Indicates whether to cancel the cell deactivate.
		/// </summary>
		public bool Cancel
		{
			get { return this.cancel; }
			set { this.cancel = value; }
		}

	}
}
