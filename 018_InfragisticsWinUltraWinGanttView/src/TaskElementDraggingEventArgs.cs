using System;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event args associated with dragging a task element.
	/// </summary>
	public class TaskElementDraggingEventArgs : CancelableTaskEventArgs
	{
		#region Private Members

		/// <summary>
		/// Set once by the constructor; none of these fields change after it.
		/// </summary>
		private TaskDragPhase phase;		

		/// <summary>
		/// The sentinel defaults are always overwritten by the constructor, which assigns every
		/// original value.
		/// </summary>
		private DateTime originalStart = DateTime.MinValue;
		private TimeSpan originalDuration = TimeSpan.MinValue;
		private DateTime originalDeadline = DateTime.MinValue;
		private float originalPercentComplete;

		private TaskDragType dragType = TaskDragType.StartDateTime;
        /// <summary>
        /// Null means no increment was set; the getter then reports TimeSpan.Zero.
        /// </summary>
        private TimeSpan? dragIncrement;
		private DateTime dateTime = DateTime.MinValue;

		#endregion Private Members

		#region Contructor
	
		/// <summary>
		/// Initializes an instance of the <see cref="TaskElementDraggingEventArgs"/> class.
		/// </summary>
		public TaskElementDraggingEventArgs(Task task, TaskDragPhase phase, TaskDragType dragType,
											DateTime originalStart, TimeSpan originalDuration, DateTime originalDeadline, float originalPercentComplete,
											DateTime dateTime)
			: base(task, false)
		{
			this.phase = phase;
			this.dragType = dragType;
			this.originalDeadline = originalDeadline;
			this.originalDuration = originalDuration;
			this.originalPercentComplete = originalPercentComplete;
			this.originalStart = originalStart;
			this.dateTime = dateTime;
		}

		#endregion Constructor

		#region Public Properties

		/// <summary>
		/// Returns the task.
		/// </summary>
		public override Task Task
		{
			get { return base.Task; }
		}

		/// <summary>
		/// Returns the type of drag operation being performed.
		/// </summary>
		public TaskDragType DragType
		{
			get { return this.dragType; }
		}

		/// <summary>
		/// Returns the phase of drag operation being performed.
		/// </summary>
		public TaskDragPhase Phase
		{
			get { return this.phase; }
		}

		public DateTime OriginalStart
		{
			get { return this.originalStart; }
		}

		public DateTime OriginalDeadline
		{
			get { return this.originalDeadline; }
		}

		public TimeSpan OriginalDuration
		{
			get { return this.originalDuration; }
		}

		public float OriginalPercentComplete
		{
			get { return this.originalPercentComplete; }
		}

		/// <summary>
		/// Gets/seta the amount to be dragged
		/// </summary>
		public TimeSpan DragIncrement
		{
			// Returns TimeSpan.Zero when no positive increment was set, so zero cannot be told
			// apart from unset here; HasDragIncrement can.
			get
			{
                if (!this.dragIncrement.HasValue)
                {
                    return TimeSpan.Zero;
                }

                return this.dragIncrement.Value;
			}
			set
			{
                // Zero or negative values clear the increment, so setting -1 hour leaves
                // HasDragIncrement false and DragIncrement zero.
                this.dragIncrement = value > TimeSpan.Zero ? value : (TimeSpan?)null;
			}
		}

        /// <summary>
        /// Distinguishes an explicit positive increment from the zero the getter returns when none
        /// is set.
        /// </summary>
        internal bool HasDragIncrement
        {
            get
            {
                return this.dragIncrement.HasValue;
            }
        }

        /// <summary>
		/// Returns the current DateTime value
		/// </summary>
		public DateTime DateTime
		{
			get { return this.dateTime; }
		}

		/// <summary>
		/// Overrides ToString() base implementation. Returns a string representation of object using object name and type.
		/// </summary>
		/// <returns>Returns the object string representation.</returns>
		public override string ToString()
		{            
			// Formats Task through its own ToString; a null task gives an empty name.
			return string.Format("Task '{0}': DragType = {1}; Phase = {2}", this.Task, this.DragType, this.Phase);
		}
		
		#endregion Public Properties

	}
}
