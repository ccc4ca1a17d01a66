using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinGanttView.UIElements;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguements associated with the TaskToolTipDisplaying event.
	/// </summary>
	public class TaskToolTipDisplayingEventArgs : Infragistics.Win.UltraWinSchedule.ToolTipEventArgs
	{
		/// <summary>
		/// Both fields are set only by the constructor and have no setters.
		/// </summary>
		Task task;
		TaskConstituentUIElementBase element;

		/// <summary>
		/// Initializes an instance of the <see cref="TaskToolTipDisplayingEventArgs"/> class.
		/// </summary>
		public TaskToolTipDisplayingEventArgs(Task task, TaskConstituentUIElementBase element, Infragistics.Win.ToolTipInfo toolTipInfo)
			: base(toolTipInfo)
		{
			this.task = task;
			this.element = element;
		}

		/// <summary>
		/// Returns the task.
		/// </summary>
		public Task Task
		{
			get { return this.task; }
		}

		/// <summary>
		/// Returns the element for which the tooltip is being displayed.
		/// </summary>
		public TaskConstituentUIElementBase Element
		{
			get { return this.element; }
		}
		
		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// Dereferences element, so ToString throws when the args were built with a null
			// element.
			return string.Format("Task '{0}': Element = {1};", this.Task, this.element.Element);
		}
	}
}
