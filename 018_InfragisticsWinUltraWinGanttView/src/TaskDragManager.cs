using System;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.TimelineView;
using Infragistics.Win.UltraWinSchedule.Timeline;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Helper class for managing dragging of tasks.
	/// </summary>
	internal class TaskDragManager : ITaskPropertyOverride
	{
		// Adobe Reader 6 uses a 16px high area for drag scrolling, so
		// we use 16 px as the width of the drag scroll area
		private const int DragScrollAreaWidth = 16;

		/// <summary>
		/// Owning control, supplying timeline settings, calendar info, scrolling, events and the
		/// root UI element.
		/// </summary>
		private UltraGanttView control;

		/// <summary>
		/// Slot under the cursor at the last accepted move; moves that stay inside it raise no new
		/// events, and the Ending phase commits against it.
		/// </summary>
		private TimeSlot lastSlot   = TimeSlot.Empty;
		private TimeSlot initialSlot= TimeSlot.Empty;



		private TaskSelectableItem item;
		private TaskDragInfo taskDragInfo;
		/// <summary>
		/// Set once the cursor first leaves the initial slot; until then an Ending phase commits
		/// nothing and fires no end event.
		/// </summary>
		private bool        dragMoved;
		private bool		isDragging;
		/// <summary>
		/// Cached effective increment; null means recompute. Reset clears it, and a
		/// TaskElementDragging handler may replace it mid-drag.
		/// </summary>
		private TimeSpan?   dragIncrement;
		/// <summary>
		/// Horizontal pixels from the task's start to where the bar was pressed. Only StartDateTime
		/// drags use it, so the bar keeps its grip point.
		/// </summary>
		private int			dragPointPixelOffset;



		internal TaskDragManager( UltraGanttView control )
		{
			this.control = control;
		}

		#region Internal Interface

		internal TaskSelectableItem Item
		{
			get { return item; }
		}

		internal bool IsDragging
		{
			get { return this.isDragging; }
		}

		// Added public accessor to discover the effective time increment that 
		// should be used when dragging tasks.
		/// <summary>
		/// Returns the amount of time that is used when dragging tasks, in
		/// <see cref="TimelinePositioning.Proportional"/> mode the task will
		/// be constrained to the nearest increment of this value.
		/// Gets the effective time increment.
		/// </summary>
		public TimeSpan DragIncrement
		{
			get
			{
				Timeline timeline = this.control.TimelineSettings;

				if (timeline == null ||
					timeline.TaskPositioning != TimelineTaskPositioning.Proportional)
					return TimeSpan.Zero;

				// Computed once per drag and cached, so changing TaskDragIncrement mid-drag has no
				// effect until Reset.
				if (null == this.dragIncrement)
				{
					TimeSpan dragIncrement = timeline.TaskDragIncrement;

					if (dragIncrement > TimeSpan.Zero)
						this.dragIncrement = dragIncrement;
					else
						this.dragIncrement = this.CalculateDragIncrement(timeline);
				}

				// Make sure dragIncement doesn't exceed the normal interval span
				if (this.dragIncrement.Value > timeline.PrimaryInterval.NormalSpan)
					this.dragIncrement = timeline.PrimaryInterval.NormalSpan;

				// The cap is checked on every read, so an increment from an event handler is
				// capped too. Example: a 2-day increment on a 1-day interval yields 1 day.
				return this.dragIncrement.Value;
			}
		}

		/// <summary>
		/// Snap step used when TaskDragIncrement is zero or negative. It is coarser for coarse
		/// resolutions, so a month view moves by weeks, not minutes.
		/// </summary>
		private TimeSpan CalculateDragIncrement(Timeline timeline)
		{
			DateTimeInterval interval = timeline.PrimaryInterval;

			switch (interval.TimeScaleResolution)
			{
				case TimeScaleResolution.Month:
					return TimeSpan.FromDays(7);
				case TimeScaleResolution.Week:
				case TimeScaleResolution.Day:
					return TimeSpan.FromDays(1);
				case TimeScaleResolution.Hour:
					return TimeSpan.FromHours(1);
				case TimeScaleResolution.FifteenMinutes:
					return TimeSpan.FromMinutes(15);
			}

			// Other resolutions use a quarter of the interval. Example: 40 minutes gives 10; 60
			// gives 15. Under 10 minutes the step falls back to 1 minute.
			int minutes = (int)interval.NormalSpan.TotalMinutes;

			if (minutes >= 10)
				return TimeSpan.FromMinutes(minutes / 4);

			// By default set the drag increment to 1 minute
			return TimeSpan.FromMinutes(1);
		}

		// Added a property to return the pixels per minute
		/// <summary>
		/// Returns the number of pixels per calendar minute of time at the current time zoom level.
		/// </summary>
		public double PixelsPerMinute
		{
			// Example: a 120 px column over a 1-day interval (1440 minutes) gives 120 / 1440 ≈
			// 0.083 px per minute. Returns 0 for a zero or negative span so callers never divide
			// by zero.
			get
			{
				Timeline timeline = this.control.TimelineSettings;

				int colWidth = timeline.ColumnWidthResolved;

				DateTimeInterval interval = timeline.PrimaryInterval;

				int minutesInTimeSpan = (int)interval.NormalSpan.TotalMinutes;

				if (minutesInTimeSpan <= 0)
					return 0;

				return ((double)colWidth) / ((double)minutesInTimeSpan);
			}
		}

		/// <summary>
		/// Slot under the cursor. Past the edges of the task area it falls back to the first or
		/// last visible slot, so dragging into the scroll zone still snaps to a date.
		/// </summary>
		private TimeSlotUIElement TimeSlotElementFromPoint(Point cursorPos)
		{
			TimeSlotUIElement timeSlotElement = null;
			// Since we're allowing drag scroll (i.e. when the user drags past all elements),
			// at the left and right edges, we need to check for those cases.
			this.control.DateTimeFromPoint(cursorPos, out timeSlotElement);
			if (timeSlotElement == null)
			{ 
				// Check for being in the drag scroll area
				bool inLeft, inRight;
				int delta, timerInterval;
				TaskAreaUIElement taskAreaElement;

				NeedsDragScrollHorizontal( cursorPos, out inLeft, out inRight, out delta, out timerInterval, out taskAreaElement );

				if ( ( inLeft || inRight ) && ( taskAreaElement != null ) )
					timeSlotElement = inLeft ? taskAreaElement.FirstTimeSlot : taskAreaElement.LastTimeSlot;
			}
			return timeSlotElement;
		}

		/// <summary>
		/// Overload for callers that need only the timer interval; the side flags and delta are
		/// discarded.
		/// </summary>
		internal bool NeedsDragScrollHorizontal(Point cursorPos, out int timerInterval)
		{
			bool[] dummyA = new bool[2];
			int dummyInt = 0;

			return NeedsDragScrollHorizontal(cursorPos, out dummyA[0], out dummyA[1], out dummyInt, out timerInterval);
		}

		internal bool NeedsDragScrollHorizontal(Point cursorPos, out bool inLeft, out bool inRight, out int delta, out int timerInterval)
		{
			TaskAreaUIElement taskAreaElement = null;
			return NeedsDragScrollHorizontal(cursorPos, out inLeft, out inRight, out delta, out timerInterval, out taskAreaElement);
		}

		/// <summary>
		/// Decides whether the cursor sits in the 16 px edge band that scrolls the view. delta is
		/// negative on the left and positive on the right, and its size sets the timer speed.
		/// </summary>
		internal bool NeedsDragScrollHorizontal( Point cursorPos, out bool inLeft, out bool inRight, out int delta, out int timerInterval, out TaskAreaUIElement taskAreaElement )
		{
			float zoomFactor = this.control.ZoomFactor;
			
			inLeft = inRight = false;
			delta  = timerInterval = 0;
			UIElement mainElement = this.control.UIElement;

			// Check for being in the drag scroll area
			taskAreaElement = mainElement != null ? mainElement.GetDescendant(typeof(TaskAreaUIElement)) as TaskAreaUIElement : null;

			if  ( taskAreaElement == null )
				return false;

			TimeSlotUIElement firstSlot = taskAreaElement.FirstTimeSlot;
			TimeSlotUIElement lastSlot  = taskAreaElement.LastTimeSlot;

			if ( firstSlot != null && lastSlot != null )
			{
				System.Drawing.Rectangle firstSlotRectUnscaled = firstSlot.Rect;
				System.Drawing.Rectangle lastSlotRectUnscaled  = lastSlot.Rect;
    
				Rectangle firstSlotRect = Utilities.GetRectangleForZoomFactor(firstSlotRectUnscaled, zoomFactor, false);
				Rectangle lastSlotRect  = Utilities.GetRectangleForZoomFactor(lastSlotRectUnscaled, zoomFactor, false);
				// Make sure the slot rects match the cursor point on the x axis for 
				// the first and last slots

				if ( cursorPos.X < firstSlotRect.Right &&
					 this.IsOutsideMinMaxRange( firstSlot.StartTime, firstSlot ) ||
					 cursorPos.X > lastSlotRect.Left &&
					 this.IsOutsideMinMaxRange( lastSlot.StartTime, lastSlot ) )
					return false;
			}
			
			// Example: a task area from 0 to 500 px shrinks to 16..484. A cursor at x=6 gives
			// inLeft and delta -10; one at x=490 gives inRight and delta 6.
			Rectangle taskAreaRect = taskAreaElement.Rect;
			// Inflate the rect in by our drag scroll area width
			taskAreaRect.Inflate(-DragScrollAreaWidth, 0);

			taskAreaRect = Utilities.GetRectangleForZoomFactor(taskAreaRect, zoomFactor, false);

			inLeft = cursorPos.X < taskAreaRect.X;
			inRight = !inLeft && cursorPos.X > taskAreaRect.Right;
			
			delta = inLeft	? (taskAreaRect.X - cursorPos.X) * -1
				: inRight	? cursorPos.X - taskAreaRect.Right
							: 0;

			timerInterval = delta != 0
				? TimelineScrollManagerBase.GetDragScrollTimerInterval( Orientation.Horizontal, taskAreaRect.Width, Math.Abs(delta) )
				: 0;
			
			// Non-short-circuit | is fine here since both are plain bools.
			return inLeft | inRight;
		}

		/// <summary>
		/// The view is dirtied after the tapered scroll so the newly exposed slots are repainted
		/// during the drag.
		/// </summary>
		internal void DoHorizontalDragScroll( int delta )
		{
			GanttViewScrollManager scrollManager = this.control.ScrollManager;
			scrollManager.ProcessTaperedScroll( Orientation.Horizontal, delta, Infragistics.Win.UIActionNotification.UIAction.DragScrollHoriztonal );
			scrollManager.DirtyView();
		}


		/// <summary>
		/// Returns false when no drag is active or no slot lies under the cursor; the caller then
		/// keeps the previous preview.
		/// </summary>
		internal bool ProcessDragMove( Point cursorPos )
		{
			if ( !this.IsDragging )
				return false;

			// account for the depress offset
			if ( this.item != null &&
				this.item.DragType == TaskDragType.StartDateTime )
				cursorPos.X -= this.dragPointPixelOffset;

			TimeSlotUIElement slotElement = this.TimeSlotElementFromPoint(cursorPos);

			if (slotElement == null)
				return false;

			TimeSlot timeSlot = new TimeSlot(this, slotElement, cursorPos.X);

			return this.TaskDragHelper(TaskDragPhase.Moving, timeSlot, cursorPos.X);
		}
		
		/// <summary>
		/// Cancel ends the drag and leaves the task untouched. Otherwise the last slot reached
		/// while moving is committed; the x argument is unused for Ending.
		/// </summary>
		internal void ProcessDragEnd( bool canceled )
		{
			if ( !this.IsDragging )
				return;

			if ( canceled )
			{
				this.EndDrag(true);
				return;
			}
			
			this.TaskDragHelper( TaskDragPhase.Ending, this.lastSlot, 0 );

			if ( this.IsDragging )
				this.EndDrag(false);
		}


		/// <summary>
		/// Central state machine for Beginning, Moving and Ending. Returns false when nothing can
		/// be dragged or a handler cancels; true otherwise, including moves ignored inside the same
		/// slot.
		/// </summary>
		internal bool TaskDragHelper( TaskDragPhase phase, TimeSlot timeSlot, int x )
		{
			if ( timeSlot.IsEmpty ||
				 this.Item == null ||
				 this.taskDragInfo == null )
				return false;

			TaskSelectableItem item = this.Item;
			Task task = item != null ? item.Task : null;

			if ( task == null )
				return false;

			bool timeSlotIntersectsWithLastSlot = timeSlot.IntersectsWith(this.lastSlot);

			UltraCalendarInfo calInfo = this.control.CalendarInfo;
			
			if ( TaskDragPhase.Moving == phase )
			{
				// Before the first real move, a duration drag still counts as a move if the task
				// end lies outside the slot. Otherwise the first move could give a negative
				// length.
				if (timeSlotIntersectsWithLastSlot)
				{
					if (!this.dragMoved)
					{
						switch (item.DragType)
						{
							case TaskDragType.Duration:
								// When not really dragging the task we can't select the slot if it
								// causes the duration to go negative
								DateTime deadline = task.EndDateTimeResolved;

								if ( deadline < timeSlot.Start || deadline > timeSlot.End )
									timeSlotIntersectsWithLastSlot = false;
								break;
						}
					}
				}
				else
					this.dragMoved = true;

				
				// Staying in the same slot is a no-op: no preview update and no event.
				if (timeSlotIntersectsWithLastSlot)
					return true;
			}
			
			// A duration drag uses the slot end so the bar covers the whole slot under the cursor;
			// other drags use the slot start.
			DateTime dateAtPoint = item.DragType == TaskDragType.Duration ? timeSlot.End : timeSlot.Start;
			dateAtPoint = ActivityBase.Ceiling(dateAtPoint);

			// Out-of-range moves are swallowed but still return true, so the drag continues
			// without updating the preview. Beginning and Ending are not filtered.
			if (this.IsOutsideMinMaxRange(dateAtPoint, timeSlot.Element) && TaskDragPhase.Moving == phase)
				return true;

			bool firingStartEvent = false;

			if (!this.dragMoved)
			{
				// Only a Moving phase marks the drag as moved; Beginning and Ending never do.
				this.dragMoved = (TaskDragPhase.Moving == phase);
				firingStartEvent = this.dragMoved;
			}

			bool firingMoveEvent = false;
			bool firingEndEvent  = false;
			bool applyChanges    = false;

			switch (phase)
			{
				case TaskDragPhase.Beginning:
					firingMoveEvent = true;
					break;
				case TaskDragPhase.Moving:
					firingMoveEvent = !timeSlotIntersectsWithLastSlot;
					// Preview is applied before the event fires, so a handler sees the task
					// already drawn at the new position.
					this.lastSlot = timeSlot;
					this.ApplyChanges( dateAtPoint, false);
					break;
				case TaskDragPhase.Ending:
					// A press and release with no move commits nothing and raises no end event.
					firingMoveEvent = firingEndEvent = applyChanges = this.dragMoved;
					break;
			}

			TaskElementDraggingEventArgs args = null;

			if (firingMoveEvent)
			{
				// fire dragging event
				args = new TaskElementDraggingEventArgs(this.Item.Task, phase, this.Item.DragType,
														this.taskDragInfo.StartDateTime,
														this.taskDragInfo.Duration,
														this.taskDragInfo.Deadline,
														this.taskDragInfo.GetPercentComplete(Task.DisplayArea.Activity),
														timeSlot.Start);

				this.control.EventManager.FireEvent(GanttViewEventIds.TaskElementDragging, args);
				// Check flag to see if increment was set via an event
				if (args.HasDragIncrement)
					this.dragIncrement = args.DragIncrement;
			}

			// A cancel from the Beginning event stops the drag before isDragging is set. A cancel
			// on Ending runs before ApplyChanges, so nothing is committed.
			if ( args != null && args.Cancel)
			{
				// At this point we can only cancel the 'drag' operation
				this.EndDrag(true);

				return false;
			}

			if (TaskDragPhase.Beginning == phase)
				this.isDragging = true;

			// Commit runs after the event so a handler may still cancel it.
			if (applyChanges)
				this.ApplyChanges(dateAtPoint, true);

			if (firingEndEvent)
			{
				// fire end event
				TaskElementDragCompleteEventArgs completeArgs = new TaskElementDragCompleteEventArgs(task, item.DragType);
				this.control.EventManager.FireEvent(GanttViewEventIds.TaskElementDragComplete, completeArgs);
			}
			return true;
		}

		/// <summary>
		/// Preview mode (commit false) only updates taskDragInfo, which the task reads through
		/// ITaskPropertyOverride. Commit writes the real task properties.
		/// </summary>
		private void ApplyChanges(DateTime dateTimeAtPoint, bool commit)
		{
			if (this.taskDragInfo == null)
				return;

			TaskSelectableItem item = this.Item;
			if ( item == null )
				return;

			Task task = item.Task;
			if (task == null)
				return;

			UltraCalendarInfo calendarInfo = this.control.CalendarInfo;

			bool workingTimeOnly = calendarInfo.TaskWorkingHourMode == TaskWorkingHourMode.Actual;

			// The override is detached before committing so the task's setters and getters work on
			// its own stored values, not on the drag preview.
			if (commit)
				task.PropertyOverride = null;

			TaskDragType dragType = item.DragType;
			
			switch (dragType)
			{
				case TaskDragType.Duration:
					if (commit)
					{
						// Set the duration progammatically. Note that we only set the
						// actual duration, and the other duration checks the unadjusted value
						if ( dragType == TaskDragType.Duration )
						{
							DateTime start = task.StartDateTime;
							TimeSpan dur = dateTimeAtPoint.Subtract( start );

							// Dragging the end before the start clamps the length to zero instead
							// of going negative.
							if ( dur < TimeSpan.Zero )
								dur = TimeSpan.Zero;

							TimeSpan unadjustedDuration = dur;

							if (workingTimeOnly)
							{
								// One second is taken off because slot ends are inclusive. The end
								// is then pulled back to the nearest earlier work time before the
								// duration is recomputed.
								DateTime lesseEnd = dateTimeAtPoint.Subtract( ActivityBase.OneSecond);
								
								Task.GetClosestWorkTime( calendarInfo, DateNavigationDirection.Previous, lesseEnd, out lesseEnd );

								Task.CalculateDuration( calendarInfo, start, lesseEnd, task.DurationFormat, out dur, out unadjustedDuration );
							}
							
							task.SetDurationExplicit( dur, unadjustedDuration );
						}
					}
					else if (dateTimeAtPoint > DateTime.MinValue)
					{
						dateTimeAtPoint = ActivityBase.Ceiling(dateTimeAtPoint);

						DateTime start		= task.StartDateTime;
						TimeSpan duration	= dateTimeAtPoint.Subtract(start);

						if (dragType == TaskDragType.Duration)
						{
							if (duration < TimeSpan.Zero)
								duration = TimeSpan.Zero;

							this.taskDragInfo.Duration = duration;
						}
						else
						{
							this.taskDragInfo.SetCompleteThrough(dateTimeAtPoint);
						}
					}
					break;

				case TaskDragType.PercentComplete:
					if (commit)
						task.CompleteThrough = this.taskDragInfo.GetCompleteThrough(Task.DisplayArea.Activity);
					// In preview mode we only handle the duration drag action in the 
					// main 'else if' but we need to also handle the PercentComplete
					// action to handle the Duration action too
					else if (dateTimeAtPoint > DateTime.MinValue)
					{
						dateTimeAtPoint = ActivityBase.Ceiling(dateTimeAtPoint);

						DateTime start		= task.StartDateTime;
						TimeSpan duration	= dateTimeAtPoint.Subtract(start);

						// Handle Duraions resizing in preview mode too
						if (dragType == TaskDragType.Duration)
						{
							if (duration < TimeSpan.Zero)
								duration = TimeSpan.Zero;

							this.taskDragInfo.Duration = duration;
						}
						else
						{
							this.taskDragInfo.SetCompleteThrough(dateTimeAtPoint);
						}
					}

					break;

				case TaskDragType.StartDateTime:
					if (commit)
					{
						// Update the position of the milestone with duration
						// by setting its end date so that the start will be
						// correctly set to be the 'reversed' date.
						DateTime startDateTime = this.taskDragInfo.StartDateTime;

						// Use item's IsMilestoneWithDuration method
						bool isMilestoneWithDuration = 
							this.IsMilestoneWithDuration(task);

						// A milestone with duration is moved through its end date; setting
						// StartDateTime would apply to the other end of the bar.
						if (isMilestoneWithDuration &&
							this.item.DragType == TaskDragType.StartDateTime)
						{
							task.EndDateTime = startDateTime;
						}
						else
						{
							task.StartDateTime = startDateTime;
						}
					}
					else if (dateTimeAtPoint > DateTime.MinValue)
						this.taskDragInfo.StartDateTime = dateTimeAtPoint;
					break;

				case TaskDragType.Deadline:
					if (commit)
						task.Deadline = this.taskDragInfo.Deadline;
					else if (dateTimeAtPoint > DateTime.MinValue)
						this.taskDragInfo.Deadline = dateTimeAtPoint;
					break;
			}

			// Cached time values were computed while the override was active, so they are dropped
			// after the commit.
			if (commit)
				Task.ClearCachedTimeProperties(task, null, true);

			// Update all of the children below the UIElement
			UltraGanttViewUIElement mainElement = this.control.UIElement as UltraGanttViewUIElement;

			if (mainElement != null)
			{
				mainElement.DirtyChildElements(true);

				// Preview forces a synchronous repaint so the bar follows the mouse. A commit only
				// invalidates.
				if (!commit)
					this.control.Update();
			}
		}
		

		/// <summary>
		/// Reset runs first so a leftover override from an earlier drag is detached. Returns false
		/// when the press is not over a slot or the Beginning event is canceled.
		/// </summary>
		internal bool StartDrag(TaskSelectableItem item, System.Drawing.Point cursorPos)
		{
			this.Reset();

			// Don't check to see if the drag started in the delta bar - is was already
			// checked in OnItemSelected in the item's drag manager
			TimeSlotUIElement element = this.TimeSlotElementFromPoint( cursorPos );

			if ( element == null )
				return false;

			// Get the pixel offset of the cursor from the top left of the start date of the task
			this.dragPointPixelOffset = this.GetCursorPosPixelOffset(item, cursorPos);

			// Shifts the cursor back by the grip offset for StartDateTime drags, as ProcessDragMove
			// does, so the first move at the press point stays in the initial slot.
			if ( item.DragType == TaskDragType.StartDateTime )
				cursorPos.X -= this.dragPointPixelOffset;

			this.initialSlot = new TimeSlot(this, element, cursorPos.X);
			this.lastSlot = this.initialSlot;
			this.item = item;

			this.taskDragInfo = TaskDragInfo.Create(item.Task);

			bool result = this.TaskDragHelper( TaskDragPhase.Beginning, this.initialSlot, cursorPos.X );

			if ( result )
			{
				// The override and Escape handler are attached only after a successful start;
				// EndDrag removes the handler.
				this.item.Task.PropertyOverride = this;


				this.control.KeyDown += new KeyEventHandler(this.OnControlKeyDown);
			}
			return result;
		}

		// Look up what date was depressed and then figure out the pixel offset
		// from the start of that date
		private int GetCursorPosPixelOffset(TaskSelectableItem item, Point cursorPos)
		{
			int retVal = 0;

			TimeSlotUIElement slotElement;

			DateTime? dateAtPoint = this.control.DateTimeFromPoint( cursorPos, out slotElement );

			if (dateAtPoint.HasValue)
			{
				double pixelsPerMinute = this.PixelsPerMinute;

				// Get the task associated wit the item being dragged
				Task task = item != null ? item.Task : null;

				if (task != null &&
					!task.Milestone)
				{
					UltraCalendarInfo cal = task.CalendarInfo;
					DateTime taskStartDate = task.StartDateTime;

					TimeSpan duration = dateAtPoint.Value.Subtract(taskStartDate);
					// With a non-default logical day length, each logical day boundary between
					// start and cursor removes the difference between the default and actual day
					// length. This keeps minutes in step with drawn pixels.
					if (cal.LogicalDayDuration != UltraCalendarInfo.defaultLogicalDayDuration)
					{
						TimeSpan dayOffset = UltraCalendarInfo.defaultLogicalDayDuration - cal.LogicalDayDuration;
						DateTime start, end;

						cal.GetLogicalDayExtent(taskStartDate, out start, out end);
						while (dateAtPoint > end)
						{
							duration = duration.Subtract(dayOffset);

							// move to the next logical day
							end = end.AddDays(1);
						}
					}
    
					int drawingDurationInMinutes = (int)duration.TotalMinutes;

					retVal = (int)(drawingDurationInMinutes * pixelsPerMinute);
				}
			}

			return retVal;
		}

		internal void EndDrag(bool canceled)
		{
			Task task = this.item != null ? this.item.Task : null;

			// The notification is sent before Reset, which clears item.
			if (task != null && this.dragMoved)
				task.SendPropChangeNotification(TaskPropertyIds.LastDragActivity);

			this.Reset();
			
			UltraGanttViewUIElement mainElement = this.control.UIElement as UltraGanttViewUIElement;
			if (mainElement != null)
			{
				mainElement.TerminateCapture();
				mainElement.DirtyChildElements(true);
			}

			// Removing a new delegate with the same target and method detaches the handler added
			// in StartDrag. It is harmless if it was never added.
			this.control.KeyDown -= new KeyEventHandler(this.OnControlKeyDown);
		}

		/// <summary>
		/// Clears all per-drag state and detaches the override, so the task returns to its stored
		/// values.
		/// </summary>
		private void Reset()
		{
			if (this.item != null && this.item.Task != null)
				this.item.Task.PropertyOverride = null;

			this.taskDragInfo = null;

			this.lastSlot = TimeSlot.Empty;
			this.initialSlot = TimeSlot.Empty;
			this.dragMoved = false;
			this.isDragging = false;
			this.item = null;
			this.dragIncrement = null;
			this.dragPointPixelOffset = 0;
		}
		#endregion Internal Interface

		#region Dispose

		public void Dispose()
		{
			this.Reset();
		}

		#endregion  Dispose

		private void OnControlKeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Escape)
				this.EndDrag(true);
		}

		/// <summary>
		/// True when the date is before the calendar minimum or the slot ends after the maximum,
		/// which is extended to the last time of its day.
		/// </summary>
		private bool IsOutsideMinMaxRange(DateTime value, TimeSlotUIElement timeSlotElement)
		{
			UltraCalendarInfo calendarInfo = this.control.CalendarInfo;
			DateTime minTime = UltraScheduleControlBase.GetMinDate(calendarInfo);
			DateTime maxTime = UltraCalendarInfo.ForceLatestTimeOfDay(UltraScheduleControlBase.GetMaxDate(calendarInfo));
			TimeSpan normalTimespan = timeSlotElement.EndTime.Subtract(timeSlotElement.StartTime);
			normalTimespan = ActivityBase.Ceiling(normalTimespan);

			if (value < minTime || timeSlotElement.EndTime > maxTime)
				return true;

			return false;
		}

		// Moved here from TaskSelectableItem
		internal bool IsMilestoneWithDuration(Task task)
		{
			if (!task.MilestoneResolved)
				return false;

			// We shouldn't treat summary tasks as a milestone with duration
			if (task.IsSummary)
				return false;

			// A milestone counts as having duration only when it is not a summary task and has a
			// positive length from its start.
			TimeSpan dur = task.GetDurationHelper(task.StartDateTime, false, false);

			return dur > TimeSpan.Zero;
		}

		#region ITaskPropertyOverride Members

		/// <summary>
		/// Each override member returns null unless a drag of the matching type is active; null
		/// tells the task to use its own value.
		/// </summary>
		DateTime? ITaskPropertyOverride.Deadline
		{
			get
			{
				if (this.taskDragInfo == null)
					return null;

				if (this.item == null || 
					this.item.DragType != TaskDragType.Deadline)
					return null;

				return this.taskDragInfo.Deadline;
			}
		}

		TimeSpan? ITaskPropertyOverride.GetDuration(DateTime start, bool workingTimeOnly, Task.DisplayArea displayArea)
		{
			if (this.taskDragInfo == null)
				return null;

			if (this.item != null && 
				this.item.DragType == TaskDragType.Duration)
			{
				TimeSpan unadjustedDuration = this.taskDragInfo.Duration;

				// Dates display always shows calendar time; only the Activity display converts to
				// working time.
				if (displayArea == Task.DisplayArea.Dates)
					workingTimeOnly = false;

				if (workingTimeOnly)
					return Task.GetAdjustedDuration(this.control.CalendarInfo, start, unadjustedDuration, this.item.Task.DurationFormat);

				return unadjustedDuration;
			}

			return null;
		}

		float? ITaskPropertyOverride.GetPercentComplete(Task.DisplayArea displayArea)
		{
			if (this.taskDragInfo == null)
				return null;

			if (this.item == null || 
				this.item.DragType != TaskDragType.PercentComplete)
				return null;

			return this.taskDragInfo.GetPercentComplete(displayArea);
		}

		DateTime? ITaskPropertyOverride.GetStartDateTime(Task.DisplayArea displayArea)
		{
			if (this.taskDragInfo == null)
				return null;

			if (this.item == null || 
				this.item.DragType != TaskDragType.StartDateTime)
				return null;

			Task task = this.item.Task;

			UltraCalendarInfo info = task.CalendarInfo;

			bool adjustForWorkingHours = info.TaskWorkingHourMode == TaskWorkingHourMode.Actual && displayArea == Task.DisplayArea.Activity;

			DateTime retVal = this.taskDragInfo.StartDateTime;

			if (adjustForWorkingHours)
			{
				DateTime adjusted = retVal;

				Task.GetClosestWorkTime(info, DateNavigationDirection.Next, retVal, out adjusted);

				retVal = adjusted;
			}

			return retVal;
		}

		DateTime? ITaskPropertyOverride.GetEndDateTime(Task.DisplayArea displayArea)
		{
			if (this.taskDragInfo == null)
				return null;

			if (this.item == null)
				return null;

			Task task = this.item.Task;

			// Moved this check in front of the DragType check below
			// so that for a milestone with duration it will return the task's enddate in
			// response to a drag of the start date to the right
			bool isMilestoneWithDuration = this.IsMilestoneWithDuration(task);

			// For a milestone with duration, the end reported while dragging the start is the
			// task's stored start date. This is the counterpart of committing through EndDateTime.
			if (isMilestoneWithDuration &&
				this.item.DragType == TaskDragType.StartDateTime)
			{
				return task.StartDateTime;
			}
			
			if (this.item.DragType != TaskDragType.Duration)
				return null;

			UltraCalendarInfo info = task.CalendarInfo;

			bool adjustForWorkingHours = info.TaskWorkingHourMode == TaskWorkingHourMode.Actual && displayArea == Task.DisplayArea.Activity;

			TimeSpan dragDuration = this.taskDragInfo.Duration;

			// Inclusive end: a 1-hour duration from 8:00 ends at 8:59:59. A zero duration is left
			// as is so the end equals the start.
			if (dragDuration > TimeSpan.Zero)
				// We should subtract the time span meaning that the drag purpose is to 
				// change the end date / time. 
				// However, if the duration is Zero don't subtract the time 
				// otherwise the eyecon will be shifted to the left of the mouse pointer
				// since we calculated the box offset using OneSecond from the start.
				dragDuration = dragDuration.Subtract( ActivityBase.OneSecond );

			DateTime start = task.StartDateTime;

			DateTime retVal = start.Add( dragDuration );

			if (adjustForWorkingHours)
			{
				DateTime adjusted = retVal;

				Task.GetClosestWorkTime(info, DateNavigationDirection.Previous, retVal, out adjusted);

				adjusted = ActivityBase.Ceiling(adjusted);
				retVal = adjusted;
			}

			return retVal;
		}

		DateTime? ITaskPropertyOverride.GetCompleteThrough(Task.DisplayArea displayArea)
		{
			if (this.taskDragInfo == null)
				return null;

			if (this.item == null || 
				this.item.DragType != TaskDragType.PercentComplete)
				return null;

			return this.taskDragInfo.GetCompleteThrough(displayArea);
		}

		#endregion

		#region internal structs
		/// <summary>
		/// One drag-increment segment inside a timeline slot element. With a zero increment it
		/// spans the whole element.
		/// </summary>
		internal struct TimeSlot
		{
			private TimeSlotUIElement element;
			private DateTime start;
			private DateTime end;
			private System.Drawing.Rectangle bounds;

			public static readonly TimeSlot Empty = new TimeSlot();

			public TimeSlot(TaskDragManager manager, TimeSlotUIElement element, int x)
			{
				this.element = element;

				int dragIncrementMinutes = (int)manager.DragIncrement.TotalMinutes;

				// Zero means non-proportional positioning or an increment under one minute; the
				// slot is the element itself.
				if (dragIncrementMinutes == 0)
				{
					this.start  = element.StartTime;
					this.end    = element.EndTime;
					this.bounds = element.Rect;
					return;
				}

				// adjust the endTime forward a second to ensure that add't one second isn't lost through rounding
				TimeSpan normalTimespan = this.element.EndTime.Subtract(this.element.StartTime);
				normalTimespan = normalTimespan.Add(ActivityBase.OneSecond);

				// determine how many segments we are dividing the column into
				double normalMinutes = normalTimespan.TotalMinutes;
				// Example: a 1-day element (1440 min with the second added) and a 60-minute step
				// give 24 segments. At 48 px per column the step is 2 px wide, so x 10 px from the
				// left is segment 5. That gives start +300 min and end +360 min minus one second.
				int intervalCount = (int)(normalMinutes / dragIncrementMinutes);

				// see how many pixels wide our column is
				int columnWidthInPixels = element.Rect.Width;

				// calculate how far from the column left our x is
				int pixelsFromColumnLeft = x - element.Rect.X;

				// get the pixels per minute
				double pixelsPerMinute = manager.PixelsPerMinute;

				// calulate the #pixels for our drag increment
				int dragIncrementWidthInPixels = (int)(dragIncrementMinutes * pixelsPerMinute);

				// make sure we don't have a devide by zero error
				dragIncrementWidthInPixels = Math.Max(1, dragIncrementWidthInPixels);

				// then determine which segment number we are stting on
				int segmentIndex = pixelsFromColumnLeft / dragIncrementWidthInPixels;

				int segmentRemainderWidth = 0;
				int segmentLeft = element.Rect.X;

				// Segments past the last full one are folded into it; the leftover pixels become
				// its width.
				if (segmentIndex >= intervalCount)
				{
					// if we are in the segment remainder then resize the bounds
					segmentIndex = intervalCount - 1;
					segmentLeft += intervalCount * dragIncrementWidthInPixels;

					segmentRemainderWidth = element.Rect.Right - segmentLeft;
				}
				else
				{
					// otherwise modify the segment left
					segmentLeft = segmentIndex * dragIncrementWidthInPixels;
				}

				// create the slot bounding rectangle based on the pixel values we came up with
				this.bounds = new System.Drawing.Rectangle(
					segmentLeft,
					0,
					segmentRemainderWidth > 0 ? segmentRemainderWidth : dragIncrementWidthInPixels,
					0
					);
				
				// create the start and end values by advancing the slot start time 
				// over 0 to segmentIndex intervals
				this.start = this.element.StartTime.AddMinutes(dragIncrementMinutes * segmentIndex);
				// End is inclusive, one second before the next segment starts, so neighbouring
				// slots never share a moment.
				this.end =	 this.start.AddMinutes(dragIncrementMinutes).Subtract(ActivityBase.OneSecond);
			}

			public bool IsEmpty
			{
				// Only the default Empty has empty bounds; a built slot has a width of at least 1
				// px or the element's rect.
				get { return this.bounds.IsEmpty; }
			}

			public DateTime Start
			{
				get { return this.start; }
			}

			public DateTime End
			{
				get { return this.end; }
			}

			public System.Drawing.Rectangle Bounds
			{
				get { return this.bounds; }
			}

			public TimeSlotUIElement Element
			{
				get { return this.element; }
			}

			/// <summary>
			/// Slots overlap when either end of the other slot falls inside this one, both
			/// inclusive.
			/// </summary>
			public bool IntersectsWith(TimeSlot timeSlot)
			{
				return this.IntersectsWith(timeSlot.Start) || this.IntersectsWith(timeSlot.End);
			}

			public bool IntersectsWith(DateTime dateTime)
			{
				return dateTime >= this.start && dateTime <= this.end;
			}

			public bool IntersectsWith(int x)
			{
				return x >= this.bounds.Left && x < this.bounds.Right;
			}
		}
		#endregion internal structs

		#region TaskDragInfo
		/// <summary>
		/// Snapshot of the task's drag-related values, taken when the drag starts and changed
		/// during preview. Setters notify the task only when the value changes.
		/// </summary>
		internal class TaskDragInfo
		{
			private Task task;
			private TaskDragInfo(Task task)
			{
				this.task = task;

				float dummy = 0;

				task.GetDragPropertyInfo(out this.startDateTime, out this.duration, out this.deadline, out dummy);
			}
			#region member vars
			private DateTime startDateTime = DateTime.MinValue;
			private TimeSpan duration      = TimeSpan.MinValue;
			private DateTime deadline      = DateTime.MinValue;
			private DateTime completeThrough = DateTime.MinValue;
			#endregion
			internal static TaskDragInfo Create(Task task)
			{
				return new TaskDragInfo(task);
			}
			public DateTime StartDateTime
			{
				get { return this.startDateTime; }
				set
				{
					if (value != this.startDateTime)
					{
						this.startDateTime = value;

						if (this.task != null)
							this.task.SendPropChangeNotification(Infragistics.Win.UltraWinSchedule.TaskPropertyIds.StartDateTime);
					}
				}
			}
			public TimeSpan Duration
			{
				get { return this.duration; }
				set
				{
					if (value != this.duration)
					{
						// Negative durations are stored as zero.
						if (value < TimeSpan.Zero)
							value = TimeSpan.Zero;

						this.duration = value; 

						if (this.task != null)
							this.task.SendPropChangeNotification(Infragistics.Win.UltraWinSchedule.TaskPropertyIds.Duration);
					}
				 }
			}
			public DateTime Deadline
			{
				get { return this.deadline; }
				set
				{
					if (value != this.deadline)
					{	
						this.deadline = value; 

						if (this.task != null)
							this.task.SendPropChangeNotification(Infragistics.Win.UltraWinSchedule.TaskPropertyIds.Deadline);
					}
				}
			}
			/// <summary>
			/// Share of the task completed, as a percent. Example: start 8:00, complete-through
			/// 12:00, 8-hour task gives 50. In Actual working-hour mode, non-working time is taken
			/// off both spans first.
			/// </summary>
			public float GetPercentComplete(Task.DisplayArea displayArea)
			{
				UltraCalendarInfo info = this.task.CalendarInfo;

				bool adjustForWorkingHours = info.TaskWorkingHourMode == TaskWorkingHourMode.Actual && displayArea == Task.DisplayArea.Activity;

				// adjust start for working time.  just in case the start was before/after working hours
				DateTime AdjustedStart = this.task.StartDateTime;
				DateTime adjustedCompleteThrough = this.GetCompleteThrough(Task.DisplayArea.Dates);

				FormattedTimeSpan taskDurationFormattedTimeSpan = this.task.GetDuration(false);
				TimeSpan adjustedTaskTimeSpan = taskDurationFormattedTimeSpan.TimeSpan;

				TimeSpan completedTimeSpan = adjustedCompleteThrough.Subtract(AdjustedStart);

				if (adjustForWorkingHours)
				{
					// adjust the current time to account for non-working time (lunch hour, evenings)
					TimeSpan nonworkingTime = Task.GetNonWorkingTime(info, AdjustedStart, adjustedCompleteThrough);
					completedTimeSpan = completedTimeSpan.Subtract(nonworkingTime);
					nonworkingTime = Task.GetNonWorkingTime(info, AdjustedStart, this.task.EndDateTime);
					adjustedTaskTimeSpan = adjustedTaskTimeSpan.Subtract(nonworkingTime);
				}

				float result = (float)(completedTimeSpan.TotalMinutes / adjustedTaskTimeSpan.TotalMinutes) * 100.0f;

				Task.VerifyPercentComplete(ref result);

				return result;
			}

			public DateTime GetCompleteThrough(Task.DisplayArea displayArea)
			{
				UltraCalendarInfo info = this.task.CalendarInfo;

				bool adjustForWorkingHours = info.TaskWorkingHourMode == TaskWorkingHourMode.Actual && displayArea == Task.DisplayArea.Activity;

				// Working-time adjustment moves the date back to the nearest earlier work time, so
				// the bar never ends inside a break.
				if (!adjustForWorkingHours)
					return this.completeThrough;

				DateTime adjusted = this.completeThrough;

				Task.GetClosestWorkTime(info, DateNavigationDirection.Previous, this.completeThrough, out adjusted);

				return adjusted;
			}

			/// <summary>
			/// Clamped to the task's start and end, so the completed share stays within the bar.
			/// </summary>
			public void SetCompleteThrough(DateTime value)
			{
				if (value != this.completeThrough)
				{
					DateTime start = this.task.StartDateTime;

					if (value < start)
						value = start;

					DateTime deadline = this.task.EndDateTime;

					if (value > deadline)
						value = deadline;

					this.completeThrough = value;

					this.task.SendPropChangeNotification(TaskPropertyIds.CompleteThrough);
				}
			}
		}
		#endregion
	}
}
