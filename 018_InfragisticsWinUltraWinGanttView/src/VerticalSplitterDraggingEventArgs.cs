using System;
using System.ComponentModel;
using Infragistics.Win.UIActionNotification;
namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// The event arguments that are returned when a <see cref="UltraGanttView.VerticalSplitterDragging"/> event is raised.
	/// </summary>
	public class VerticalSplitterDraggingEventArgs : CancelEventArgs, IUIActionEventArgs
	{
        /// <summary>
        /// Recorded at construction and exposed only through the explicit IUIActionEventArgs.Action
        /// property; the public constructor passes UIAction.None.
        /// </summary>
        private UIAction uiAction;

		/// <summary>
		/// Stored as given, with no check on sign or range, so handlers should not assume a
		/// positive value.
		/// </summary>
		private int delta;
    	private GanttViewSplitterDragPhase phase;
    
        /// <summary>
        /// Initializes a new <see cref="VerticalSplitterDraggingEventArgs"/>
        /// </summary>
        public VerticalSplitterDraggingEventArgs(int delta, GanttViewSplitterDragPhase phase)
            : this(delta, phase, UIAction.None)
        {
        }

        /// <summary>
        /// The public constructor forwards here with UIAction.None, so both paths set every field.
        /// </summary>
        internal VerticalSplitterDraggingEventArgs(int delta, GanttViewSplitterDragPhase phase, UIAction uiAction)
        {
            this.delta = delta;
    	    this.phase = phase; 
            this.uiAction = uiAction;
        }

		/// <summary>
		/// Gets the amount the splitter is dragging.
		/// </summary>
		/// <value>The difference, in pixels, between the current location of the splitter and the new location of the splitter.</value>
		public int Delta
		{
			get
			{
				return this.delta;
			}
		}

        /// <summary>
        /// Gets the phase of the splitter dragging event.
        /// </summary>
        /// <value><see cref="GanttViewSplitterDragPhase">GanttViewSplitterDragPhase</see>.<see cref="GanttViewSplitterDragPhase.Moving"/> if the splitter is moving, or
        /// <see cref="GanttViewSplitterDragPhase">GanttViewSplitterDragPhase</see>.<see cref="GanttViewSplitterDragPhase.Complete"/> if the splitter ended the drag operation.</value>
        public GanttViewSplitterDragPhase Phase
        {
            get
            {
                return this.phase;
            }
        }

        #region IUIActionEventArgs Members

        /// <summary>
        /// Explicit interface implementation, so the action is reachable only by casting to
        /// IUIActionEventArgs.
        /// </summary>
        UIAction IUIActionEventArgs.Action
        {
            get
            {
                return this.uiAction;
            }
        }

        #endregion
    }
}
