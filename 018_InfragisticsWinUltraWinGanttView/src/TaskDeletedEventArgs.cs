using System;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for TaskDeleted event
	/// </summary>
	public class TaskDeletedEventArgs : EventArgs
	{
		/// <summary>
		/// Carries no data; handlers cannot learn from it which task was removed.
		/// </summary>
		public TaskDeletedEventArgs()
		{
		}
	}
}
