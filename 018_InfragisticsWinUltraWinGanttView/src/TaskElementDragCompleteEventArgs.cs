using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event args associated with dragging a task element.
	/// </summary>
	public class TaskElementDragCompleteEventArgs : TaskEventArgs
	{
		#region Private Members

		/// <summary>
		/// Set only by the constructor, so it reports the kind of drag that just finished.
		/// </summary>
		private TaskDragType dragType = TaskDragType.StartDateTime;

		#endregion Private Members

		#region Contructor
	
		/// <summary>
		/// Initializes an instance of the <see cref="TaskElementDragCompleteEventArgs"/> class.
		/// </summary>
		public TaskElementDragCompleteEventArgs(Task task, TaskDragType dragType)
			: base(task)
		{
			// Unlike the dragging args, this class carries no original values and cannot be
			// cancelled.
			this.dragType = dragType;
		}
		
		#endregion Constructor

		#region Public Properties

		/// <summary>
		/// Returns the type of drag operation being performed.
		/// </summary>
		public TaskDragType DragType
		{
			get { return this.dragType; }
		}
		
		#endregion Public Properties

	}
}
