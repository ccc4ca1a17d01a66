using System;
using System.Collections.Generic;
using System.Windows.Forms;

using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UltraWinGanttView.Grid;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Win;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.TimelineReport;
using Infragistics.Win.UIActionNotification;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGanttView.Internal;

namespace Infragistics.Win.UltraWinGanttView
{
	#region GanttViewScrollManager class

	internal class GanttViewScrollManager : TimelineScrollManagerBase
	{
		private UltraGanttView control;
		private ScrollBarInfo vScrollBar;
		private List<int> rowHeights;

		private bool vScrollDirty = true;
		private bool isInVerifyFirstRow;
		private int largestValidVerticalScrollPos = -1;
		private bool vScrollEnabled = true;

		internal GanttViewScrollManager( UltraGanttView control )
			: base( control )
		{
			this.control = control;

			SynchronizeHScroll( DateTime.Today, true, false );
		}

		internal override void RaiseVisibleDateTimeRangeChanged( VisibleDateTimeRangeChangedReason reason, UIAction uiAction )
		{
			VisibleDateTimeRangeChangedEventArgs args = new VisibleDateTimeRangeChangedEventArgs( this.control.TimelineSettings.VisibleDateTimeRange, reason, uiAction );
			this.control.EventManager.FireEvent( GanttViewEventIds.TimelineVisibleDateTimeRangeChanged, args );
		}

		public override void Dispose()
		{
			base.Dispose();

			if ( this.vScrollBar != null )
			{
				this.vScrollBar.ValueChanged -= this.vScrollBar_ValueChanged;
				this.vScrollBar = null;
			}
		}

		internal override ScrollBarInfo GetScrollBarInfo( System.Windows.Forms.Orientation orientation )
		{
			if ( orientation == Orientation.Vertical )
				return this.VScrollBar;

			return base.GetScrollBarInfo( orientation );
		}

		public bool VScrollEnabled
		{
			get
			{
				this.VerifyVerticalMetrics();
				return this.vScrollEnabled;
			}
		}


		internal ScrollBarInfo VScrollBar
		{
			get
			{
				if ( this.vScrollBar == null )
				{
					this.vScrollBar = new ScrollBarInfo( control, Orientation.Vertical, control.Appearances );
					this.vScrollBar.ValueChanged += new EventHandler( vScrollBar_ValueChanged );
					this.vScrollBar.ScrollBarLook = this.control.CalendarLook.ScrollBarLook;
					this.VerifyVerticalMetrics();
				}
				return this.vScrollBar;
			}
		}

		private void vScrollBar_ValueChanged( object sender, EventArgs e )
		{
			ScrollBarInfo info = sender as ScrollBarInfo;
			TaskManager manager = this.control.TaskManager;

			int value = this.vScrollBar.Value;
			List<Task> visibleTasks = manager.VisibleTasks;
			// The scroll value is an index into VisibleTasks. A value outside that range is
			// ignored rather than passed on.
			Task topTask = value >= 0 && value < visibleTasks.Count ? visibleTasks[ value ] : null;
			
			if ( topTask != null )
			{
				manager.OnVerticalScroll( info, topTask.RowNumber - 1 );
			}
		}

		public override void DirtyVerticalMetrics()
		{
			this.vScrollDirty = true;
		}

		internal override void VerifyVerticalMetrics()
		{
			if ( !this.vScrollDirty )
				return;

			// Reading VScrollBar on first creation calls this method again. The inner call still
			// finds the flag set and runs in full.
			try
			{
				GanttViewGrid grid = this.control != null ? this.control.Grid : null;

				if ( grid != null )
				{
					UltraGridLayout layout = grid.DisplayLayout;
					UltraGridOverride ovr = layout.Override;

					UltraGridBand band = layout.Bands[ 0 ];

					// Accessing the RowHeight on the first row affects all the other rows in the grid.
					//
					// Set RowHeight to a minimum of ( background font height + row height + borders )
					int bgFontHeight = grid.Font.Height;
					UIElementBorderWidths rowBorders = DrawUtility.CalculateBorderWidths( band.BorderStyleRowResolved );
					int rowHeight = control.TimelineSettings.BarSettings.BarHeight;
					int reqRowHeight = rowHeight + 4 + rowBorders.Top + rowBorders.Bottom;

					bgFontHeight = Math.Max( bgFontHeight, reqRowHeight );
					ovr.MinRowHeight = Math.Max( band.GetMinRowHeight(), bgFontHeight );
				}

				int containerHeight = this.control.Metrics.TaskAreaHeight;
				int largeChange = 0;
				int max = 0;

				CalcVerticalScrollMetrics( containerHeight, out max, out largeChange,
					ref this.largestValidVerticalScrollPos,
					ref this.rowHeights, ref this.vScrollEnabled );

				ScrollBarInfo vScrollBar = this.VScrollBar;

				vScrollBar.Minimum = 0;
				vScrollBar.Maximum = max;
				vScrollBar.SmallChange = 1;
				vScrollBar.LargeChange = largeChange;

				// Run the first-row check only after the scrollbar range is set, so the clamp in
				// VerifyFirstRow uses the new maximum.
				grid.VerifyFirstRow();
				this.VerifyVerticalScrollPos();
			}
			finally
			{
				// Clear the dirty flag in finally even when an exception is thrown. Otherwise
				// every property read would retry the failed calculation.
				this.vScrollDirty = false;
			}
		}

		private void VerifyVerticalScrollPos()
		{
			if ( this.largestValidVerticalScrollPos >= 0 )
			{
				ScrollBarInfo vScrollBar = this.VScrollBar;
				vScrollBar.Value = Math.Min( vScrollBar.Value, this.largestValidVerticalScrollPos );
			}
		}

		private void CalcVerticalScrollMetrics( int containerHeight, out int max,
			out int largeChange, ref int largestValidVerticalScrollPos,
			ref List<int> rowHeights, ref bool enable )
		{
			TaskManager manager = this.control.TaskManager;
			GanttViewGrid grid = this.control.Grid;
			UltraGridLayout layout = grid.DisplayLayout;
			RowsCollection gridRows = grid.Rows;
			List<Task> visibleTasks = manager.VisibleTasks;

			max = largeChange = largestValidVerticalScrollPos = 0;
			enable = true;

			//important: We won't have rows yet if still initializing.
			if ( gridRows.Count < visibleTasks.Count )
			{
				enable = false;
				return;
			}

			int taskCount = visibleTasks.Count;

			if ( taskCount == 0 )
			{
				enable = false;
				return;
			}

			if ( rowHeights == null )
			{
				rowHeights = new List<int>( taskCount - 1 );
			}
			else
			{
				rowHeights.Clear();
			}

			int totalRowHeights = 0;

			for ( int i = 0; i < taskCount; i++ )
			{
				Task task = visibleTasks[ i ];
				// RowNumber is 1-based, while grid rows and the scroll value are 0-based.
				int rowIndex = task.RowNumber - 1;

				if ( rowIndex >= gridRows.Count )
				{
					//important: We won't have rows yet if still initializing.
					enable = false;
					return;
				}

				UltraGridBand band = layout.Bands[ 0 ];

				bool isSingleLine = true;

				foreach ( UltraGridColumn col in band.Columns )
				{
					if ( col.CellMultiLine == DefaultableBoolean.True )
					{
						isSingleLine = false;
						break;
					}
				}

				int rowHeight = this.control.Metrics.GetRowHeight( layout, gridRows[ rowIndex ], task, isSingleLine );

				rowHeights.Add( rowHeight );

				totalRowHeights += rowHeight;
			}

			// compare the height of the rows with the height of the parent
			enable = totalRowHeights > containerHeight;

			if ( !enable )
			{
				largestValidVerticalScrollPos = 0;
				return;
			}

			// go in from the bottom of the list until we find the
			// first row that exceeds the height of the parent
			// we then record the index of this row - 1
			// this is the maximum value the scrollbar's value
			// should ever hold, because anything further down
			// will result in a display of whitespace at the bottom
			largestValidVerticalScrollPos = rowHeights.Count - 1;

			int cumulativeHeight = 0;

			// Walk up from the last row, summing heights, until a row no longer fits; the row just
			// below it is the highest top index that still fills the view. Example: container 100,
			// heights 30,40,30,30 gives 30+30=60, then 60+40>100 at i=1, so the largest top index
			// is 2.
			for ( int i = rowHeights.Count - 1; i >= 0; i-- )
			{
				int rowHeight = rowHeights[ i ];

				if ( cumulativeHeight + rowHeight > containerHeight )
				{
					largestValidVerticalScrollPos = Math.Min( i + 1, rowHeights.Count - 1 );
					break;
				}

				cumulativeHeight += rowHeight;
			}

			max = taskCount - 1;

			// LargeChange is sized so that Maximum - LargeChange + 1 lands on the largest valid
			// top index, which keeps a thumb drag from scrolling past the last full page. Example:
			// max 9 and a largest position of 6 give a LargeChange of 4.
			largeChange = max - ( largestValidVerticalScrollPos > 0 ? largestValidVerticalScrollPos - 1 : 0 );

			// A print document has no scrollbar, so -1 turns off the clamp in
			// VerifyVerticalScrollPos and any top row is allowed.
			if ( null != this.control.PrintDocument )
				largestValidVerticalScrollPos = -1;
		}

		internal int GetScrollPos( Task task, bool firstRow )
		{
			bool isFullyVisible = false;
			return this.GetScrollPos( task, firstRow, out isFullyVisible );
		}

		/// <summary>
		/// Returns the scroll value that brings the task into view, or -1 when the task belongs to
		/// another project or is not visible. isFullyVisible is true when no scrolling is needed.
		/// </summary>
		internal int GetScrollPos( Task task, bool firstRow, out bool isFullyVisible )
		{
			isFullyVisible = false;

			Project proj = this.control.Project;

			//important: task may not be in the  same project
			if ( task.Project != proj )
				return -1;

			int topIndex = this.VScrollBar.Value;
			// If the vertical scroll is not enabled then return the top index before
			// finding the column index which may be expensive since it needs the visible
			// columns and its index which may need the header info to be verified.
			//
			if ( !this.VScrollEnabled )
			{
				isFullyVisible = true;
				return topIndex;
			}

			TaskManager manager = this.control.TaskManager;
			List<Task> visibleTasks = manager.VisibleTasks;
			int index = visibleTasks.IndexOf( task );

			if ( index < 0 )
			{
				return -1;
			}
			else if ( index == topIndex )
			{
				isFullyVisible = true;
				return index;
			}
			else if ( ( index < topIndex ) | firstRow )
			{
				// We can't return this.topIndex since after a row has been scrolled in within the 
				// view port, if you again pass in a row that's above the top row, we will end up 
				// returning the same topIndex which is the row that you passed in thus nothing 
				// would happen.
				// 
				return Math.Min( this.largestValidVerticalScrollPos, index );
			}

			int bandHeight = control.Metrics.TaskAreaHeight;

			int newTopIndex = rowHeights.Count - 1;
			int cumul = 0;

			// Measure downward from the current top row to find the last row that fits completely.
			// A row that overflows the area does not count, so newTopIndex steps back by one
			// unless the sum lands exactly on the area height.
			for ( int i = topIndex, count = rowHeights.Count; i < count; i++ )
			{
				int height = rowHeights[ i ];
				int cumulative = cumul + height;

				if ( cumulative >= bandHeight )
				{
					if ( cumulative == bandHeight )
						newTopIndex = i;
					else
						newTopIndex = i - 1;
					break;
				}
				else
				{
					cumul += height;
				}
			}

			if ( ( index >= topIndex ) && ( index <= newTopIndex ) )
			{
				isFullyVisible = true;
				return topIndex;
			}

			cumul = 0;
			int bottomMostLargestTopIndex = this.largestValidVerticalScrollPos;

			// Measure upward from the target row to find the smallest top index that still shows
			// the whole target row at the bottom of the view.
			for ( int i = index; i >= 0; i-- )
			{
				int height = rowHeights[ i ];
				int cumulative = cumul + height;

				if ( cumulative >= bandHeight )
				{
					if ( cumulative == bandHeight )
						bottomMostLargestTopIndex = i;
					else
						bottomMostLargestTopIndex = i + 1;

					break;
				}
				else
				{
					cumul = cumulative;
				}
			}

			int ret = bottomMostLargestTopIndex;

			// force our return to zero or greater
			ret = Math.Max( ret, 0 );

			// force our return to <= ValueMax
			ret = Math.Min( ret, this.VScrollBar.MaximumDragValue );

			return ret;
		}

		internal override void OnTimelineAreaResize()
		{
			base.OnTimelineAreaResize();
		}

		internal override void ProcessOnMouseWheel( System.Windows.Forms.MouseEventArgs e )
		{
			HandledMouseEventArgs handledEventArgs = e as HandledMouseEventArgs;

			if ( handledEventArgs != null && handledEventArgs.Handled )
				return;

			int scrollWheelDelta = SystemInformation.MouseWheelScrollDelta;
			// The delta is divided by this value, so it is kept at 1 or more. Example: a delta of
			// -240 with a wheel delta of 120 and 3 lines per notch scrolls 6 lines down.
			scrollWheelDelta = Math.Max( scrollWheelDelta, 1 ); // just to prevent divide by zero

			int lines = ( Math.Abs( e.Delta ) / scrollWheelDelta ) * SystemInformation.MouseWheelScrollLines;
			int factor = e.Delta >= 0 ? 1 : -1;

			Orientation orientation = Orientation.Vertical;
			ScrollBarInfo scrollBarInfo = this.VScrollBar;

			bool hasHScrollBar = this.control.Metrics.HasHorizontalScrollBar;

			if ( hasHScrollBar )
			{
				// Check for the horizontal scrollbar element itself in addition
				// to the column headers and if we find one use the
				// HScrollBarInfo to scroll horizontally instead
				//
				UIElement elFromPoint = this.control.UIElement.ElementFromPoint( e.Location );
				TimelineAreaUIElement timelineAreaElement = elFromPoint != null
					? elFromPoint.GetAncestor( typeof( TimelineAreaUIElement ) ) as TimelineAreaUIElement
						: null;

				ScrollBarUIElement hscrollbarElement = timelineAreaElement != null
					? timelineAreaElement.GetDescendant( typeof( ScrollBarUIElement ) ) as ScrollBarUIElement
						: null;

				UltraWinSchedule.TimelineView.ColumnHeaderAreaUIElement colHeadersElement =
					null != hscrollbarElement || null == elFromPoint
						? null
						: elFromPoint.GetAncestor( typeof( UltraWinSchedule.TimelineView.ColumnHeaderAreaUIElement ) ) as UltraWinSchedule.TimelineView.ColumnHeaderAreaUIElement;

				// Wheel input over the timeline's horizontal scrollbar or over the column headers
				// scrolls in time instead of by rows.
				if ( null != hscrollbarElement && Orientation.Horizontal == hscrollbarElement.Orientation && hscrollbarElement.Rect.Contains( e.Location )
					|| colHeadersElement != null )
				{
					scrollBarInfo = this.HScrollBarInfo;
					orientation = Orientation.Horizontal;
				}
			}

			// With no vertical range, the wheel always falls back to horizontal scrolling.
			if ( !this.vScrollEnabled )
			{
				scrollBarInfo = this.HScrollBarInfo;
				orientation = Orientation.Horizontal;
			}

			if ( this.vScrollEnabled || hasHScrollBar )
			{
				// A negative delta means the wheel turned toward the user, which scrolls down or
				// forward.
				ScrollEventType type = factor < 0 ? ScrollEventType.SmallIncrement : ScrollEventType.SmallDecrement;

				this.Scroll( orientation, type, UIAction.ScrollBarMouseWheel, lines );

				if ( handledEventArgs != null )
					handledEventArgs.Handled = true;
			}
		}

		public List<int> RowHeights
		{
			get
			{
				this.VerifyVerticalMetrics();
				return this.rowHeights;
			}
		}

		public bool VerifyFirstRow( UltraGridRow firstRow )
		{
			//recursive calls can hit something that is disabled and we don't want to process again
			if (this.isInVerifyFirstRow)
				return false;

			try
			{
				this.isInVerifyFirstRow = true;

				TaskProxy proxy = firstRow != null ? firstRow.ListObject as TaskProxy : null;
				Task firstTask = proxy != null ? proxy.Task : null;

				if ( firstTask == null )
					return false;

				TaskManager manager = this.control.TaskManager;
				List<Task> visibleTasks = manager.VisibleTasks;
				int index = visibleTasks.IndexOf( firstTask );

				if ( index < 0 )
					return false;
				
				ScrollBarInfo vScrollBar = this.VScrollBar;
				int maxValue = vScrollBar.MaximumDragValue;
				
				// When printing set the scrollbar value to the first task row always because there is no
				// scrollbar in printing and painting.
				//
				if ( null == this.control.PrintDocument )
					vScrollBar.Value = index <= maxValue ? index : maxValue;
				else
					vScrollBar.Value = index;

				this.VerifyVerticalScrollPos();

				this.DirtyView();
				return true;
			}
			finally
			{
				this.isInVerifyFirstRow = false;
			}
		}
	}
}
	#endregion // GanttViewScrollManager class
