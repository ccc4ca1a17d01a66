using System;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for when the ActiveTask is changing
	/// </summary>
	/// <seealso cref="UltraGanttView.ActiveTaskChanging"/>
	/// <seealso cref="UltraGanttView.ActiveTaskChanging"/>
	public class ActiveTaskChangingEventArgs : EventArgs
	{
		/// <summary>
		/// Both tasks are stored as given; either may be null, such as when no task was active
		/// before.
		/// </summary>
		Task currentActiveTask;
		/// <summary>
		/// This class does not derive from CancelEventArgs, so handlers cannot stop the change
		/// through it.
		/// </summary>
		Task newActiveTask;

		/// <summary>
		/// Constructs the event arguments
		/// </summary>
		/// <param name="currentActiveTask">Currently selected task</param>
		/// <param name="newActiveTask">New active task</param>
		public ActiveTaskChangingEventArgs(Task currentActiveTask, Task newActiveTask)
		{
			this.currentActiveTask = currentActiveTask;
			this.newActiveTask = newActiveTask;
		}

		/// <summary>
		/// Returns the currently active task.
		/// </summary>
		public Task CurrentActiveTask
		{
			get { return this.currentActiveTask; }
		}

		/// <summary>
		/// Returns the new active task.
		/// </summary>
		public Task NewActiveTask
		{
			get { return this.newActiveTask; }
		}
		
		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// Null tasks format as empty text inside the quotes.
			return string.Format("CurrentActiveTask: '{0}'; NewActiveTask: '{1}'", this.CurrentActiveTask, this.NewActiveTask );
		}
	}
}
