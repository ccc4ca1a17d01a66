using System.Windows.Forms;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for when a task is about to be deleted from the ultra gantt view.
	/// </summary>
	/// <seealso cref="UltraGanttView.TaskDeleting"/>
	/// <seealso cref="UltraGanttView.TaskDeleting"/>
	public class TaskDeletingEventArgs : CancelableTaskEventArgs
	{
		/// <summary>
		/// Initializes an instance of the <see cref="TaskDeletingEventArgs"/> class.
		/// </summary>
		/// <param name="task">Associated <see cref="Task"/></param>
		public TaskDeletingEventArgs(Task task)
			: base(task, false)
		{
		}
		
		/// <summary>
		/// Overridden only to return the base value unchanged.
		/// </summary>
		public override Task Task
		{
			get { return base.Task; }
		}

		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// Shows the current Cancel value, so the output changes once a handler sets it.
			return string.Format("Task '{0}': Cancel = {1};", this.Task, this.Cancel);
		}
	}
}
