using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event Arguments for TaskAdded event
	/// </summary>
	public class TaskAddedEventArgs : TaskEventArgs
	{
		/// <summary>
		/// Initials a new instance of the <see cref="TaskAddedEventArgs"/> class.
		/// </summary>
		/// <param name="task">Task associated to this event arguments.</param>
		public TaskAddedEventArgs(Task task)
			: base(task)
		{
		}
	}
}
