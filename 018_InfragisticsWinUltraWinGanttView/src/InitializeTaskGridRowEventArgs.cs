using System;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event Arguments for the event InitializetaskGridRow
	/// </summary>
	public class InitializeTaskGridRowEventArgs : EventArgs
	{
		private Task task;
		private bool reInitialize;

		/// <summary>
		/// Constructs a new instance of the <see cref="InitializeTaskGridRowEventArgs"/> class.
		/// </summary>
		/// <param name="task">Task</param>
		/// <param name="reInitialize">Flag indicating whether the tasks formatting is being re-initialized.</param>
		public InitializeTaskGridRowEventArgs(Task task, bool reInitialize)
		{
			// A null task throws at once, so Task is never null for handlers of this event.
			if (task == null)
				throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_TaskInInitializeTaskGridRowEventArgs"));

			this.task = task;
			this.reInitialize = reInitialize;
		}

		/// <summary>
		/// Returns the associated task.
		/// </summary>
		public Task Task
		{
			get { return this.task; }
		}

		/// <summary>
		/// Returns whether the task is being reinitialzed.
		/// </summary>
		public bool ReInitialize
		{
			get { return this.reInitialize; }
		}
	}
}
