using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event Arguments for the TaskAdding event
	/// </summary>
	public class TaskAddingEventArgs : System.ComponentModel.CancelEventArgs
	{
		/// <summary>
		/// Stored as given and never checked for null.
		/// </summary>
		private TasksCollection parentTasksCollection;

		/// <summary>
		/// Initializes an instance of the <see cref="TaskAddingEventArgs"/> class.
		/// </summary>
		/// <param name="parentTasksCollection">Parent tasks collection</param>
		public TaskAddingEventArgs(TasksCollection parentTasksCollection) : base()
		{
			this.parentTasksCollection = parentTasksCollection;
		}
		
		public TasksCollection ParentTasksCollection
		{
			get { return this.parentTasksCollection; }
		}

		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// Prints the collection itself rather than a count, despite the label.
			return string.Format("ParentTasksCollection Count: '{0}'", this.ParentTasksCollection);
		}
	}
}
