using System.Windows.Forms;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.TaskUI;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UIActionNotification;

namespace Infragistics.Win.UltraWinGanttView
{	
	/// <summary>
	/// Event arguments for when the the underlying <see cref="TaskDialog"/> is about to display.
	/// </summary>
	/// <seealso cref="UltraGanttView.TaskDialogDisplaying"/>
	/// <seealso cref="UltraGanttView.TaskDialogDisplaying"/>
	public class TaskDialogDisplayingEventArgs : CancelableTaskEventArgs
	{
		/// <summary>
		/// Set once by the constructor and read-only afterwards, so a handler cannot change whether
		/// the task counts as new.
		/// </summary>
		private bool isExistingTask;
		/// <summary>
		/// The same dialog instance that will be shown, so changes a handler makes to it take
		/// effect; it may be null if the caller passes null.
		/// </summary>
		private TaskDialog dialog;

		/// <summary>
		/// Constructs a new instance of the <see cref="TaskDialogDisplayingEventArgs"/> class with the given <paramref name="task"/>,
		/// <paramref name="dialog"/>, and <paramref name="isExistingTask"/> flag.
		/// </summary>
		/// <param name="task">Task associated with event</param>
		/// <param name="dialog">The <see cref="TaskDialog"/> that is about to be displayed.</param>
		/// <param name="isExistingTask">A flag indicating whether the task associated with the dialog is an existing or a new task</param>
		public TaskDialogDisplayingEventArgs(Task task, TaskDialog dialog, bool isExistingTask)
			: base(task, false)
		{
			// The base is built with cancel set to false, so the dialog is shown unless a handler
			// sets Cancel.
			this.dialog = dialog;
			this.isExistingTask = isExistingTask;
		}

		/// <summary>
		/// Flag indicating whether the task associated with the task dialog is an existing or a new task.
		/// </summary>
		public bool IsExistingTask
		{
			get { return this.isExistingTask; }
		}


		/// <summary>
		/// For displaying task user interface.
		/// </summary>
		public TaskDialog Dialog
		{
			get { return this.dialog; }
		}
	}
}
