using System;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for the associated <see cref="UltraGanttView.ActiveTaskChanged"/> event.
	/// </summary>
	/// <seealso cref="UltraGanttView.ActiveTaskChanged"/>
	/// <seealso cref="UltraGanttView.ActiveTaskChanged"/>
	public class ActiveTaskChangedEventArgs : EventArgs	
	{
		/// <summary>
		/// Stored as given and may be null when no task is active afterwards.
		/// </summary>
		Task activeTask;

		/// <summary>
		/// Constructs the event arguments
		/// </summary>
		/// <param name="activeTask">Currently selected task</param>
		public ActiveTaskChangedEventArgs(Task activeTask)
		{
			this.activeTask = activeTask;
		}

		/// <summary>
		/// Returns the currently active task.
		/// </summary>
		public Task ActiveTask
		{
			get { return this.activeTask; }
		}
		
		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// A null active task formats as empty quotes.
			return string.Format("ActiveTask: '{0}'", this.ActiveTask);
		}
	}
}
