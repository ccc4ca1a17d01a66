/*
 * Carries the widths, in whatever units the caller passes, that the grid area and chart area have
 * after a vertical splitter drag, plus the reason the event was raised. The public constructor
 * always records UIAction.None.
 */
using System;
using Infragistics.Win.UIActionNotification;
namespace Infragistics.Win.UltraWinGanttView
{
	public class VerticalSplitterDraggedEventArgs : EventArgs, IUIActionEventArgs
	{
        private UIAction uiAction; 
    	
        private int gridAreaWidth;
		private int chartAreaWidth;

        /// <summary>
		/// Creates a new <see cref="VerticalSplitterDraggedEventArgs"/>
		/// </summary>
		public VerticalSplitterDraggedEventArgs(int gridAreaWidth, int chartAreaWidth)
            : this(gridAreaWidth, chartAreaWidth, UIAction.None)
		{
		}

        /// <summary>
        /// Only this internal overload can record a UIAction other than None, so public code cannot
        /// set the reason.
        /// </summary>
        internal VerticalSplitterDraggedEventArgs(int gridAreaWidth, int chartAreaWidth, UIAction uiAction)
		{
			this.gridAreaWidth = gridAreaWidth;
			this.chartAreaWidth = chartAreaWidth;
            this.uiAction = uiAction;
		}
		
		public int GridAreaWidth 
		{
            get
            {
                return this.gridAreaWidth;
            }
        }

		public int ChartAreaWidth 
		{
            get
            {
                return this.chartAreaWidth;
            }
        }

        #region IUIActionEventArgs Members

        /// <summary>
        /// The reason is reachable only by casting to IUIActionEventArgs, because this is an
        /// explicit implementation.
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
