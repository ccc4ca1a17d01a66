using System;
using System.Collections.Generic;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinGanttView.Internal;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.TimelineView;
using Infragistics.Win.UltraWinSchedule.TaskUI;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	/// <summary>
	/// The <see cref="TaskAreaUIElement"/> is an element representing the area of the <see cref="UltraGanttView"/> that displays tasks.
	/// </summary>
	public class TaskAreaUIElement : ContainerUIElementBase
	{
		#region Member Variables

		/// <summary>
		/// Index of the last time slot in ChildElements, or -1 when no slots were laid out. Time
		/// slots are always added first, so everything after this index is a task-related element.
		/// </summary>
		private int indexOfLastTimeSlotElement = -1;

		#endregion Member Variables

		#region Constructor

		/// <summary>
		/// Creates an instance of <see cref="TaskAreaUIElement"/>
		/// </summary>
		/// <param name="parent"></param> 
		public TaskAreaUIElement(TimelineAreaUIElement parent)
			: base(parent)
		{
		}
		#endregion Constructor

		#region Methods

		#region Internal Methods


		/// <summary>
		/// Positions the child elements of this element.
		/// </summary>
		/// <param name="control">The <see cref="UltraGanttView"/></param>
		/// <param name="metrics">The <see cref="GanttViewMetrics"/> computed by the <see cref="GanttViewMetricsCalculator"/> for the control's current state.</param>
		/// <param name="oldElements">A collection of controls that were placed in this area during previous method invocations (paint operations)</param>
		/// <param name="rectInsideBorders">The <see cref="Rectangle"/> that represents the area of the control inside the borders (if any).</param>
		internal override void PositionChildElements(UltraGanttView control, GanttViewMetrics metrics,
			UIElementsCollection oldElements, Rectangle rectInsideBorders)
		{
			Timeline timelineSettings = control.TimelineSettings;
			UltraCalendarInfo calendarInfo = control.CalendarInfo;
			GanttViewScrollManager scrollManager = control.ScrollManager;
			GanttViewAppearanceManager appearanceMgr = control.AppearanceManager;
			TaskManager taskMgr = control.TaskManager;


			Rectangle columnHeaderRect = rectInsideBorders;
			Dictionary<Task, TaskPositionInfo> taskToVisibleTaskPositionMap = new Dictionary<Task, TaskPositionInfo>();

			DateTimeInterval interval = control.TimelineSettings.PrimaryInterval;

			// Clear this.
			this.childElementsCollection = null;
			// Reset before the early returns below so the hit-test methods never index slots from
			// an earlier layout.
			this.indexOfLastTimeSlotElement = -1;

			// Get the data for the time slots from the timeline.
			Dictionary<DateTimeInterval, List<TimelineScrollManagerBase.ColumnPositioningHelper>> intervalToColumns = scrollManager.GetColumnPositioningHelpers(columnHeaderRect);

			if (intervalToColumns == null || intervalToColumns.Count == 0)
				return;

			// The column list for the primary interval is the only one used; the indexer would
			// throw if the scroll manager returned no entry for that interval.
			List<TimelineScrollManagerBase.ColumnPositioningHelper> columnData = intervalToColumns[interval];
			if (columnData == null)
				return;

			int numColumns = columnData.Count;



			// Set the this Rect's left to the first columnn's left.
			if (numColumns > 0)
				columnHeaderRect.X = columnData[0].Rect.Left;

			for (int i = 0; i < numColumns; i++)
			{
				TimelineScrollManagerBase.ColumnPositioningHelper columnInfo = columnData[i];

				Rectangle colRect = columnHeaderRect;
				int slotWidth = columnInfo.Rect.Width;
				colRect.Width = slotWidth;

				// Reuse time slot elements
				TimeSlotUIElement timeSlotElem =
					UIElement.ExtractExistingElement(oldElements, typeof(TimeSlotUIElement), true) as TimeSlotUIElement;

				if (timeSlotElem == null)
					timeSlotElem = new TimeSlotUIElement(this, columnInfo.Start, columnInfo.End, i);
				else
					timeSlotElem.Initialize(columnInfo.Start, columnInfo.End, i);

				timeSlotElem.Rect = colRect;

				this.ChildElements.Add(timeSlotElem);

				// Advance the left.
				columnHeaderRect.X += slotWidth;

			}

			// Remember the last time slot element
			this.indexOfLastTimeSlotElement = this.ChildElements.Count - 1;

			List<int> rowHeights = scrollManager.RowHeights;

			if (rowHeights == null)
				return;

			// collect data for other visible tasks
			int scrollPos = scrollManager.VScrollBar.Value;
			List<Task> visibleTasks = taskMgr.VisibleTasks;


			int numVisibleTasks = visibleTasks.Count;
			// Every visible task must have a row height, because rows are indexed by task position
			// below.
			if (rowHeights.Count < numVisibleTasks)
			{
				return;
			}

			// A scroll position at or past the visible task count means the row heights and the
			// task list disagree; nothing is laid out beyond the time slots in that case.
			if (scrollPos != 0 && scrollPos >= numVisibleTasks)
			{
				System.Diagnostics.Debug.Assert(false, "The row to scroll to is greater than or equal to the number of visible tasks.");
				return;
			}

			DateTime start;
			DateTime end;
			DateTimeRange visibleRange = scrollManager.GetVisibleDateTimeRange(out start, out end);

			// Calculate the interval (used for all columns).
			int columnWidth = timelineSettings.ColumnWidthResolved;
			// Example: a one-day interval is 1440 minutes, so with a column width of 48 pixels
			// each minute is 48 / 1440, about 0.033 pixels.
			int minutesPerInterval = (int)(interval.NormalSpan.TotalMinutes);
			double pixelsPerMinute = minutesPerInterval > 0 ? (double)columnWidth / (double)minutesPerInterval : 0;

			// A zero-length interval would make every later position collapse to zero, so task
			// layout stops here and only the time slots remain.
			if (pixelsPerMinute <= 0)
				return;

			// Add rows (containing cells) for each task.
			int top = rectInsideBorders.Top;
			Rectangle containerBounds = rectInsideBorders;
			ResolvedBarSettings elementSettings = null;
			ResolvedTaskSettings resolvedTaskSettings = null;

			int index = scrollPos;

			// Deadline indicators are collected here and added after every other child, so they
			// come after the dependency lines in the collection.
			List<TaskDeadlineIndicatorUIElement> deferredDeadlineElements = null;
			bool isLogicalDayDifferent = calendarInfo.IsLogicalDayDifferent;

			for (int i = scrollPos; i < numVisibleTasks; i++)
			{
				// Rows beyond the bottom edge are not laid out. The loop stops after the first row
				// whose top lies past the bottom, so index ends up as the last row that was
				// placed.
				if (top > rectInsideBorders.Bottom)
				{
					break;
				}

				int height = rowHeights[i];

				containerBounds.Y = top;
				containerBounds.Height = height;
				top += height;

				Task task = visibleTasks[i];
				index = i;

				DateTime taskStart = task.GetStartDateTime(Task.DisplayArea.Timeline);
				DateTime taskEnd = task.GetEndDateTimeResolved(Task.DisplayArea.Timeline);

				bool isSummaryTask = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				resolvedTaskSettings = control.GetResolvedTaskSettings(task);
				control.GetResolvedBarSettings(task, ref elementSettings);


				TimeSpan span = taskStart.Subtract(start);
				int tempLeft = (int)(span.TotalMinutes * pixelsPerMinute);

				// The approximate index only narrows the column search. It starts one column early
				// to absorb rounding, is clamped at 0, and stays 0 when the logical day differs,
				// because columns are then not of uniform length. For example, tempLeft 250 with
				// 48-pixel columns gives 250 / 48 - 1 = 4.
				int approximateIndex = 0;
				if (isLogicalDayDifferent == false)
				{
					approximateIndex = tempLeft / columnWidth - 1;
					approximateIndex = Math.Max(approximateIndex, 0);
				}


				TimelineScrollManagerBase.ColumnPositioningHelper helperStart = null;
				TimelineScrollManagerBase.ColumnPositioningHelper helperEnd = null;

				bool startClipped = false;
				bool endClipped = false;

				ActivityPositioningCalculator.GetHelpers(taskStart, taskEnd, approximateIndex, columnData, ref helperStart, ref helperEnd, ref startClipped, ref endClipped);

				Rectangle taskElementRect = Rectangle.Empty;

				// A bar is placed only when both boundary columns were found and the task overlaps
				// the visible range; a task ending exactly at the range start still counts because
				// the end test is inclusive.
				bool allowAddTask = helperStart != null && helperEnd != null && taskStart < end && taskEnd >= start;
				// A milestone that ends past the visible range is not placed as a bar, even if its
				// columns were found.
				if (isMilestone && taskEnd > end)
					allowAddTask = false;

				if (allowAddTask)
				{
					// Reuse task elements
					TaskUIElement taskElem =
						UIElement.ExtractExistingElement(oldElements, typeof(TaskUIElement), true) as TaskUIElement;

					if (taskElem == null)
						taskElem = new TaskUIElement(this, task, elementSettings);
					else
						taskElem.Initialize(task, elementSettings);

					taskElementRect = containerBounds;

					int startIndicatorWidth = elementSettings.StartIndicatorVisible ? elementSettings.IndicatorSize.Width : 0;
					int endIndicatorWidth = elementSettings.EndIndicatorVisible ? elementSettings.IndicatorSize.Width : 0;
					CalculateTaskRect(rectInsideBorders,
						timelineSettings.TaskPositioning,
						timelineSettings.GetResolvedMinimumTaskWidth(task),
						isMilestone,
						isSummaryTask,
						pixelsPerMinute,
						minutesPerInterval,
						startIndicatorWidth, endIndicatorWidth,
						height, columnWidth, taskStart, taskEnd, helperStart, helperEnd, ref taskElementRect);

					taskElem.Rect = taskElementRect;

					this.ChildElements.Add(taskElem);

					// A task can appear only once in the map; later rows for the same task keep
					// the first position.
					if (false == taskToVisibleTaskPositionMap.ContainsKey(task))
					{
						TaskPositionInfo taskPosInfo = new TaskPositionInfo(taskElementRect,
							new Rectangle(rectInsideBorders.X, containerBounds.Y, rectInsideBorders.Width, containerBounds.Height), i,
							resolvedTaskSettings);
						taskToVisibleTaskPositionMap.Add(task, taskPosInfo);
					}

					taskElem.PercentCompleteBarRect = this.GetPercentCompleteBarRect(timelineSettings, columnData, pixelsPerMinute, elementSettings, task, taskStart, taskEnd, taskElementRect, approximateIndex);
				}
				else
				{
					// Tasks that get no bar still need a position entry so their text labels and
					// dependency lines can be laid out against them; the first entry for a task
					// wins.
					if (false == taskToVisibleTaskPositionMap.ContainsKey(task))
					{
						taskElementRect = TaskDrawingUtilities.GetTaskElementRect(calendarInfo,
							timelineSettings.TaskPositioning,
							timelineSettings.GetResolvedMinimumTaskWidth(task),
							isMilestone,
							taskStart, taskEnd, start, end, pixelsPerMinute, columnWidth, columnData, containerBounds, rectInsideBorders, resolvedTaskSettings);

						TaskPositionInfo taskPosInfo = new TaskPositionInfo(taskElementRect,
							new Rectangle(rectInsideBorders.X, containerBounds.Y, rectInsideBorders.Width, containerBounds.Height), i,
							resolvedTaskSettings);
						taskToVisibleTaskPositionMap.Add(task, taskPosInfo);
					}
				}

				#region Deferred task indicator

				DateTime deadline = task.Deadline;
				// DateTime.MinValue means no deadline is set.
				if (elementSettings.DeadlineIndicatorVisible && deadline > DateTime.MinValue)
				{

					TimeSpan timeSpan = deadline.Subtract(start);
					tempLeft = (int)(timeSpan.TotalMinutes * pixelsPerMinute);
					approximateIndex = isLogicalDayDifferent ? 0 : tempLeft / columnWidth - 1;
					approximateIndex = Math.Max(approximateIndex, 0);

					helperStart = null;
					helperEnd = null;
					startClipped = false;
					endClipped = false;


					ActivityPositioningCalculator.GetHelpers(deadline, deadline, approximateIndex, columnData, ref helperStart, ref helperEnd, ref startClipped, ref endClipped);
					if (helperStart != null && helperEnd != null)
					{
						// The value is in minutes and is converted to pixels below. The indicator
						// is then centred on the deadline by backing up half its width.
						int pixelOffset = (int)(deadline.Subtract(helperStart.Start).TotalMinutes);
						int tempX = helperStart.Rect.Left;
						tempX += (int)(pixelOffset * pixelsPerMinute);
						tempX -= elementSettings.IndicatorSize.Width / 2;

						// Reuse task elements
						TaskDeadlineIndicatorUIElement deferredIndicator =
							UIElement.ExtractExistingElement(oldElements, typeof(TaskDeadlineIndicatorUIElement), true) as TaskDeadlineIndicatorUIElement;

						if (deferredIndicator == null)
							deferredIndicator = new TaskDeadlineIndicatorUIElement(this, task);
						else
							deferredIndicator.Initialize(task);

						Rectangle bounds = TaskConstituentUIElementBase.GetBounds(containerBounds, TaskElement.DeadlineIndicator, elementSettings);

						bounds.X = tempX;

						deferredIndicator.Rect = bounds;

						// Defer the element add
						if (deferredDeadlineElements == null)
							deferredDeadlineElements = new List<TaskDeadlineIndicatorUIElement>();

						deferredDeadlineElements.Add(deferredIndicator);
					}
				}
				#endregion

				#region Text
				BarTextField leftText = resolvedTaskSettings.BarTextLeft;
				BarTextField rightText = resolvedTaskSettings.BarTextRight;

				if (leftText != BarTextField.None || rightText != BarTextField.None)
				{
					// An empty rect means no bar was placed for this row, so the rect is computed
					// here only so the labels have something to sit against.
					if(taskElementRect.IsEmpty)
					{
						// The task element was not positioned above, but the text elements
						// still need the task's rect to be placed against.
						taskElementRect = TaskDrawingUtilities.GetTaskElementRect(calendarInfo,
							timelineSettings.TaskPositioning,
							timelineSettings.GetResolvedMinimumTaskWidth(task),
							isMilestone,
							taskStart, taskEnd, start, end, pixelsPerMinute, columnWidth, columnData, containerBounds, rectInsideBorders, resolvedTaskSettings);
					}

					// Always 0 here, so the labels take the full row height.
					int extraHeight = 0;


					taskElementRect.Height = height - extraHeight;
					taskElementRect.Y = containerBounds.Top + extraHeight;

					Size textElementSize = Size.Empty;
					int textElementWidth = 0;
					string textValue = string.Empty;

					if (leftText != BarTextField.None)
					{
						textValue = resolvedTaskSettings.GetBarTextFieldText(TaskBarTextUIElement.BarTextFieldAlignment.Left);
						textElementSize = appearanceMgr.MeasureBarText(task, TaskElement.BarTextLeft, textValue);
						textElementWidth = textElementSize.Width;

						Rectangle bounds = taskElementRect;
						bounds.X -= textElementWidth;
						bounds.Width = textElementWidth;

						// Only create the element if there is text to show and it is within view
						if (!string.IsNullOrEmpty(textValue) &&
							bounds.Right < rectInsideBorders.Right)
						{
							// Reuse task elements
							TaskBarTextUIElement lText =
								UIElement.ExtractExistingElement(oldElements, typeof(TaskBarTextUIElement), true) as TaskBarTextUIElement;

							if (lText == null)
								lText = new TaskBarTextUIElement(this, task, TaskBarTextUIElement.BarTextFieldAlignment.Left, leftText);
							else
								lText.Initialize(task, TaskBarTextUIElement.BarTextFieldAlignment.Left, leftText);

							lText.Rect = bounds;

							this.ChildElements.Add(lText);
						}
					}

					if (rightText != BarTextField.None)
					{
						textValue = resolvedTaskSettings.GetBarTextFieldText(TaskBarTextUIElement.BarTextFieldAlignment.Right);
						textElementSize = appearanceMgr.MeasureBarText(task, TaskElement.BarTextRight, textValue);
						textElementWidth = textElementSize.Width;

						Rectangle bounds = taskElementRect;
						// The right label begins at the bar's right edge, outside the bar.
						bounds.X = taskElementRect.Right;
						bounds.Width = textElementWidth;

						// Only create the element if there is text to show and it is within view
						if (!string.IsNullOrEmpty(textValue) &&
							bounds.X < rectInsideBorders.Right)
						{
							// Reuse task elements
							TaskBarTextUIElement rText =
								UIElement.ExtractExistingElement(oldElements, typeof(TaskBarTextUIElement), true) as TaskBarTextUIElement;

							if (rText == null)
								rText = new TaskBarTextUIElement(this, task, TaskBarTextUIElement.BarTextFieldAlignment.Right, rightText);
							else
								rText.Initialize(task, TaskBarTextUIElement.BarTextFieldAlignment.Right, rightText);

							rText.Rect = bounds;

							this.ChildElements.Add(rText);
						}
					}
				}
				#endregion Text

			}

			if (timelineSettings.DrawDependencyLines)
			{
				if (taskToVisibleTaskPositionMap != null && taskToVisibleTaskPositionMap.Count > 0)
				{
					// index is the last row laid out; rows from scrollPos through index count as
					// on screen when the dependency lines are laid out.
					this.AddDependencyLineElements(control, metrics, oldElements,
						rectInsideBorders,
						rowHeights,
						visibleTasks,
						start, end,
						pixelsPerMinute,
						columnWidth,
						columnData,
						scrollPos,
						index);
				}
			}

			// Deferred out deadline elements until after the dependency lines so that
			// regardless of the zorder, the deadline indicators are always painted on top
			//
			if (deferredDeadlineElements != null)
			{
				int count = deferredDeadlineElements.Count;
				for (int i = 0; i < count; i++)
					this.ChildElements.Add(deferredDeadlineElements[i]);
			}
		}

		private Rectangle GetPercentCompleteBarRect(Timeline timeline,
			List<TimelineScrollManagerBase.ColumnPositioningHelper> positioningHelpers,
			double pixelsPerMinute,
			ResolvedBarSettings barSettings,
			Task task,
			DateTime start,
			DateTime end,
			Rectangle taskElementRect,
			int approximateIndex)
		{
			float percentComplete = task.PercentComplete;
			// Nothing is drawn when the bar is hidden, no settings are given, or no work is
			// complete.
			if (barSettings == null || false == barSettings.PercentCompleteBarVisible || percentComplete == 0)
			{
				return Rectangle.Empty;
			}

			int indicatorWidth = barSettings.IndicatorSize.Width;

			DateTime completeThrough = task.GetCompleteThrough(Task.DisplayArea.Timeline);

			int barLeft = taskElementRect.Left;
			int barWidth = taskElementRect.Width;

			double tempMinutes = completeThrough.Subtract(start).TotalMinutes;
			// At 100% the whole task rect is used; below that the width runs from the task start
			// to the complete-through time.
			if (percentComplete < 100f)
			{
				barWidth = (int)(tempMinutes * pixelsPerMinute);
			}

			if (barSettings.StartIndicatorVisible)
				barLeft += indicatorWidth / 2;

			int right = taskElementRect.Right - (barSettings.EndIndicatorVisible ? indicatorWidth / 2 : 0);

			// The bar is trimmed so it never passes the inner edge of the end indicator. For
			// example, with left 10, width 100 and right 95, the extra 15 pixels are removed,
			// leaving a width of 85.
			int extra = barLeft + barWidth - right;

			if (extra > 0)
				barWidth -= extra;

			Rectangle barRect = TaskConstituentUIElementBase.GetBounds(taskElementRect,
				TaskElement.PercentCompleteBar, barSettings);

			barRect.X = barLeft;
			barRect.Width = barWidth;

			return barRect;
		}

		/// <summary>
		/// Builds connector line segments and arrowheads for each dependency whose origin and
		/// dependent are both visible tasks. Old line and arrow elements are reused first in, first
		/// out before new ones are created.
		/// </summary>
		private void AddDependencyLineElements(UltraGanttView control,
			GanttViewMetrics metrics,
			UIElementsCollection oldElements,
			Rectangle containerBounds,
			List<int> rowHeights,
			List<Task> visibleTasks,
			DateTime rangeStart,
			DateTime rangeEnd,
			double pixelsPerMinute,
			int columnWidth,
			List<TimelineScrollManagerBase.ColumnPositioningHelper> positioningHelpers,
			int scrollPos, int lastVisibleTaskIndex)
		{
			Timeline timelineSettings = control.TimelineSettings;


			Size arrowSize = TaskDependencyArrowUIElement.ArrowSize;
			int depArrowWidth = arrowSize.Width;
			int depArrowHeight = arrowSize.Height;
			int lineSize = 1;

			// Reuse existing line and arrow elements.
			// Make a copy of the current elements of the following types into lists. If we need 
			// an element of the specified type, we'll use the one(s) from those lists.
			List<TaskDependencyLineUIElement> lineElems = new List<TaskDependencyLineUIElement>();
			List<TaskDependencyArrowUIElement> arrowElems = new List<TaskDependencyArrowUIElement>();

			foreach (UIElement elem in oldElements)
			{
				TaskDependencyLineUIElement lineElem = elem as TaskDependencyLineUIElement;
				if (lineElem != null)
					lineElems.Add(lineElem);

				TaskDependencyArrowUIElement arrowElem = elem as TaskDependencyArrowUIElement;
				if (arrowElem != null)
					arrowElems.Add(arrowElem);
			}

			// Add entries for all visible and invisible tasks
			Dictionary<Task, Rectangle> taskRectToVisibleTaskPositionMap = new Dictionary<Task, Rectangle>(visibleTasks.Count);

			// We need to compute the row rects for all visible and invisible tasks 
			// in order to calculate the full scanning space
			//
			int top = containerBounds.Top;
			int bottom = containerBounds.Bottom;
			for (int i = 0, count = visibleTasks.Count; i < count; i++)
			{
				Task task = visibleTasks[i];
				Rectangle taskRowRect = Rectangle.Empty;

				// Rows scrolled off the top are placed above the area and rows past the last
				// laid-out one are placed at the bottom edge. This lets lines to off-screen tasks
				// still run toward the correct side.
				if (i < scrollPos || i > lastVisibleTaskIndex)
				{
					// For tasks that aren't visible, create an empty rectangle, with empty height,
					// that lies just above or below the full task area. Used for dependency line scanning.
					int height = rowHeights[i];
					taskRowRect = new Rectangle(0, i < scrollPos ? top - height - 1 : bottom, 0, height);
					taskRectToVisibleTaskPositionMap.Add(task, taskRowRect);
				}
				else
				{
					taskRowRect = new Rectangle(0, top, 0, rowHeights[i]);
					taskRectToVisibleTaskPositionMap.Add(task, taskRowRect);
					top += rowHeights[i];
				}
			}

			// Capacity is only a hint; the clamp keeps it from going negative when nothing was
			// laid out.
			List<Task> taskListMappingLinesTo = new List<Task>(Math.Max(lastVisibleTaskIndex - scrollPos, 0));
			Dictionary<Task, Rectangle> taskRectToVisibleTaskElementMap = new Dictionary<Task, Rectangle>(taskListMappingLinesTo.Capacity);
			for (int i = 0, count = visibleTasks.Count; i < count; i++)
			{
				Task task = visibleTasks[i];

				if (task.HasDependents)
				{
					Rectangle taskElementRect = Rectangle.Empty;
					Rectangle taskRowRect = Rectangle.Empty;
					if (taskRectToVisibleTaskPositionMap.ContainsKey(task))
					{
						taskListMappingLinesTo.Add(task);

						taskRowRect = taskRectToVisibleTaskPositionMap[task];

						if (false == taskRectToVisibleTaskElementMap.ContainsKey(task))
						{
							taskElementRect = GetTaskRect(task,
								timelineSettings.TaskPositioning,
								timelineSettings.GetResolvedMinimumTaskWidth(task),
								rangeStart, rangeEnd, pixelsPerMinute, taskRowRect.Top, taskRowRect.Height, containerBounds, columnWidth, positioningHelpers, control.GetResolvedTaskSettings(task));
							taskRectToVisibleTaskElementMap.Add(task, taskElementRect);
						}

						foreach (TaskDependency.DependentTaskInfo dependent in task.Dependents)
						{
							Task dependentTask = dependent.Dependent;

							if (taskRectToVisibleTaskPositionMap.ContainsKey(dependentTask) &&
								false == taskRectToVisibleTaskElementMap.ContainsKey(dependentTask))
							{
								taskRowRect = taskRectToVisibleTaskPositionMap[dependentTask];

								taskElementRect = GetTaskRect(dependentTask,
									timelineSettings.TaskPositioning,
									timelineSettings.GetResolvedMinimumTaskWidth(task),
									rangeStart, rangeEnd, pixelsPerMinute, taskRowRect.Top, taskRowRect.Height, containerBounds, columnWidth, positioningHelpers, control.GetResolvedTaskSettings(dependentTask));

								taskRectToVisibleTaskElementMap.Add(dependentTask, taskElementRect);
							}
						}
					}
				}
			}
			// Algorithm:
			// A - place a piece in the minDepThickness x minWidthSize outside the right of the origin
			// B - perform a scan from that point...

			// Loop through each task which has dependents. Create a set of rects which will be filled in with line elements.
			List<Rectangle> lineSegmentRects;
			Point originConnectionStart, depConnectionEnd;
			for (int i = 0; i < taskListMappingLinesTo.Count; ++i)
			{
				Task origin = taskListMappingLinesTo[i];
				TaskDependency.DependentList dependents = origin.Dependents;

				// For most tasks, this will contain 2-4 rects per dependent.
				lineSegmentRects = new List<Rectangle>(taskRectToVisibleTaskElementMap.Count);
				originConnectionStart = Point.Empty;
				depConnectionEnd = Point.Empty;

				for (int depIndex = 0; depIndex < dependents.Count; ++depIndex)
				{
					TaskDependency.DependentTaskInfo depInfo = dependents[depIndex];
					lineSegmentRects.Clear();

					// Skip dependents whose tasks aren't in our list.
					Task dependentTask = depInfo.Dependent;
					if (taskRectToVisibleTaskPositionMap.ContainsKey(dependentTask) == false)
						continue;

					TaskDependencyType dependencyType = depInfo.DependencyType;

					// Ok. We need to grab the Y Tops and Bottom centers.
					// Grab the element Rect for the origin...
					Rectangle originTaskElementRect = taskRectToVisibleTaskElementMap[origin];

					// Grab the element Rect for the dependent...
					Rectangle depTaskElementRect = taskRectToVisibleTaskElementMap[dependentTask];

					// Grab the regions we have to scan. This is the spot, left and right of the task which is one minDepWidth smaller and larger.
					Rectangle originTaskElementRectToScan = originTaskElementRect;
					Rectangle depTaskElementRectToScan = depTaskElementRect;
					originTaskElementRectToScan.Inflate(depArrowWidth, 0);
					depTaskElementRectToScan.Inflate(depArrowWidth, 0);

					// Grab the dependency metadata from the dependents collection: The start and end date of the task for finding the
					// line coords.
					DateTime originTaskStart = origin.GetStartDateTime(Task.DisplayArea.Timeline);
					DateTime originTaskEnd = origin.GetEndDateTimeResolved(Task.DisplayArea.Timeline);
					DateTime depTaskStart = dependentTask.GetStartDateTime(Task.DisplayArea.Timeline);
					DateTime depTaskEnd = dependentTask.GetEndDateTimeResolved(Task.DisplayArea.Timeline);

					// Handle each type of connection...
					bool sToF = dependencyType == TaskDependencyType.FinishToStart ||
						dependencyType == TaskDependencyType.FinishToFinish;
					bool fToS = dependencyType == TaskDependencyType.FinishToStart ||
						dependencyType == TaskDependencyType.StartToStart;

					// Grab the correct point on the task we're starting from...
					bool originConnectionIsLeftSide = sToF;
					bool depConnectionIsLeftSide = fToS;
					bool depTaskIsBelowOriginTask = depTaskElementRect.Y > originTaskElementRect.Y;

					// Grab some Y centers...
					originConnectionStart = TaskDrawingUtilities.GetDeadCenter(originTaskElementRect);
					originConnectionStart = sToF ?
						new Point(originTaskElementRectToScan.Right, originConnectionStart.Y) :
						new Point(originTaskElementRectToScan.Left, originConnectionStart.Y);

					depConnectionEnd = TaskDrawingUtilities.GetDeadCenter(depTaskElementRect);
					depConnectionEnd = fToS ?
						new Point(depTaskElementRectToScan.Left, depConnectionEnd.Y) :
						new Point(depTaskElementRectToScan.Right, depConnectionEnd.Y);

					// Now perform a left or right scan from the origin as per the connection type...
					// We have to start with a point line segment from/to the origin...
					Rectangle rect = Rectangle.Empty;
					Point tempOrgPoint = Point.Empty;
					Rectangle lastSegmentRect = Rectangle.Empty;
					Point lastSegmentPoint = Point.Empty;

					if (sToF)
					{
						// Grab the Y->Bottom from the origin task's element rect.
						tempOrgPoint = TaskDrawingUtilities.GetDeadCenter(originTaskElementRect);
						rect = new Rectangle(originTaskElementRect.Right, tempOrgPoint.Y, depArrowWidth, lineSize);
						lineSegmentRects.Add(rect);
						lastSegmentPoint = new Point(rect.Right, rect.Y);
					}
					else
					{
						// Grab the Y->Bottom of the dependent task's element rect.
						tempOrgPoint = TaskDrawingUtilities.GetDeadCenter(originTaskElementRect);
						rect = new Rectangle(originTaskElementRectToScan.Left, tempOrgPoint.Y, depArrowWidth, lineSize);
						lineSegmentRects.Add(rect);
						lastSegmentPoint = new Point(rect.Left, rect.Y);
					}
					bool shouldCreateLastSegment = false;

					if (sToF)
					{
						lastSegmentRect = taskRectToVisibleTaskPositionMap[origin];
						// If the dependent's endpoint lies to the right, a single horizontal run
						// reaches it. Otherwise the line first turns up or down to the origin
						// row's edge so it can pass around the bar.
						if (depConnectionEnd.X > lastSegmentPoint.X)
						{
							// If those x's coincide, don't draw anything.
							rect = new Rectangle(lastSegmentPoint.X - 1, lastSegmentPoint.Y, depConnectionEnd.X - lastSegmentPoint.X + 1, lineSize);
							lineSegmentRects.Add(rect);
							lastSegmentPoint = new Point(rect.Right, rect.Y);
							shouldCreateLastSegment = true;
						}
						else
						{
							if (depTaskIsBelowOriginTask == false)
							{
								rect = new Rectangle(lastSegmentPoint.X, lastSegmentRect.Top, lineSize, lastSegmentPoint.Y - lastSegmentRect.Top);
								lineSegmentRects.Add(rect);
								lastSegmentPoint = new Point(rect.X, rect.Y);
							}
							else
							{
								rect = new Rectangle(lastSegmentPoint.X, lastSegmentPoint.Y, lineSize, lastSegmentRect.Bottom - lastSegmentPoint.Y);
								lineSegmentRects.Add(rect);
								lastSegmentPoint = new Point(rect.X, rect.Bottom);
							}
						}
					}
					else
					{
						lastSegmentRect = taskRectToVisibleTaskPositionMap[origin];
						if (depConnectionEnd.X < lastSegmentPoint.X)
						{
							// If those x's coincide, don't draw anything.
							rect = new Rectangle(depConnectionEnd.X, lastSegmentPoint.Y, lastSegmentPoint.X - depConnectionEnd.X + 1, lineSize);
							lineSegmentRects.Add(rect);
							lastSegmentPoint = new Point(rect.X, rect.Y);
							shouldCreateLastSegment = true;
						}
						else
						{
							if (depTaskIsBelowOriginTask == false)
							{
								rect = new Rectangle(lastSegmentPoint.X, lastSegmentRect.Top, lineSize, lastSegmentPoint.Y - lastSegmentRect.Top);
								lineSegmentRects.Add(rect);
								lastSegmentPoint = new Point(rect.X, rect.Y);
							}
							else
							{
								rect = new Rectangle(lastSegmentPoint.X, lastSegmentPoint.Y, lineSize, lastSegmentRect.Bottom - lastSegmentPoint.Y);
								lineSegmentRects.Add(rect);
								lastSegmentPoint = new Point(rect.X, rect.Bottom);
							}
						}
					}
					// When no horizontal run was made yet, one is added now. If the X values
					// already match, the point is nudged by one pixel so the final vertical
					// segment has some length.
					if (shouldCreateLastSegment == false)
					{
						// Now perform a horizontal segment to get to the line's X value...
						if (depConnectionEnd.X > lastSegmentPoint.X)
						{
							rect = new Rectangle(lastSegmentPoint.X,
								lastSegmentPoint.Y,
								depConnectionEnd.X - lastSegmentPoint.X, lineSize);
							lineSegmentRects.Add(rect);
							lastSegmentPoint = new Point(rect.Right, rect.Y);
							shouldCreateLastSegment = true;
						}
						else if (depConnectionEnd.X < lastSegmentPoint.X)
						{
							rect = new Rectangle(depConnectionEnd.X,
								lastSegmentPoint.Y,
								lastSegmentPoint.X - depConnectionEnd.X, lineSize);
							lineSegmentRects.Add(rect);
							lastSegmentPoint = new Point(rect.X, rect.Y);
							shouldCreateLastSegment = true;
						}
						else
						{
							shouldCreateLastSegment = true;
							lastSegmentPoint.Y += depTaskIsBelowOriginTask ? -1 : 1;
						}
					}

					// If we need a last segment, create it with the Y from the rect already formed and the X from the rect
					// we just formed...
					if (shouldCreateLastSegment)
					{
						lastSegmentRect = taskRectToVisibleTaskPositionMap[origin];
						// The final vertical segment joins the current point to the dependent's
						// connection point, running in whichever direction the dependent lies.
						if (depTaskIsBelowOriginTask == false)
						{
							rect = new Rectangle(depConnectionEnd.X, depConnectionEnd.Y, lineSize, lastSegmentPoint.Y - depConnectionEnd.Y);
							lineSegmentRects.Add(rect);
							lastSegmentPoint = depConnectionEnd;
						}
						else
						{
							rect = new Rectangle(lastSegmentPoint.X, lastSegmentPoint.Y, lineSize, depConnectionEnd.Y - lastSegmentPoint.Y);
							lineSegmentRects.Add(rect);
							lastSegmentPoint = depConnectionEnd;
						}
					}

					int lineElementThickness = 5;

					// No more line drawing having to do with creating our rects. Now, turn every rect that's not a
					// ||lineSize|| wide by ||lineSize|| line rect into a line element on start...
					foreach (Rectangle lineSegRect in lineSegmentRects)
					{
						TaskDependencyLineUIElement lineSegRectElem = null;
						// A segment one pixel wide is treated as vertical; every other segment is
						// horizontal. Each is then widened to 5 pixels, which makes it easier to
						// hit.
						Orientation o = lineSegRect.Width == 1 ? Orientation.Vertical : Orientation.Horizontal;

						if (lineElems.Count > 0)
						{
							lineSegRectElem = lineElems[0];
							lineElems.RemoveAt(0);
							lineSegRectElem.Initialize(origin, dependentTask, dependencyType, o);
						}

						if (lineSegRectElem == null)
						{
							lineSegRectElem = new TaskDependencyLineUIElement(this, origin, dependentTask, dependencyType, o);
						}

						Rectangle orientationAdjustedRect = lineSegRect;

						if (o == Orientation.Horizontal)
						{
							orientationAdjustedRect.Height = lineElementThickness;
						}
						else
						{
							if (o == Orientation.Vertical)
								orientationAdjustedRect.Width = lineElementThickness;
						}

						lineSegRectElem.Rect = orientationAdjustedRect;

						this.ChildElements.Add(lineSegRectElem);
					}
					// End of line segment creation

					// Now, the grand finale, the arrowhead. Create the arrowhead
					// By knowing the size of the arrowhead and the drawing end point it should be at, we
					// will be able to create a rect and then pass it to the arrowhead element so it can figure
					// out its own orientation.
					Rectangle arrowRect = fToS ?
						new Rectangle(depTaskElementRect.Left - depArrowWidth, TaskDrawingUtilities.GetDeadCenter(depTaskElementRect).Y - arrowSize.Height / 2, arrowSize.Width, arrowSize.Height) :
						new Rectangle(depTaskElementRect.Right, TaskDrawingUtilities.GetDeadCenter(depTaskElementRect).Y - arrowSize.Height / 2, arrowSize.Width, arrowSize.Height);
					TaskDependencyArrowUIElement arrow = null;
					if (arrowElems.Count > 0)
					{
						arrow = arrowElems[0];
						arrowElems.RemoveAt(0);
						arrow.Initialize(origin, dependentTask, dependencyType);
					}
					if (arrow == null)
					{
						arrow = new TaskDependencyArrowUIElement(this, origin, dependentTask, dependencyType);
					}
					arrow.Rect = arrowRect;

					this.ChildElements.Add(arrow);
				}
			}
		}

		/// <summary>
		/// Computes a task's bar rect for a row given only by its top and height; used for tasks
		/// whose rows may be off screen.
		/// </summary>
		private static Rectangle GetTaskRect(Task task, TimelineTaskPositioning positioning, int minWidth, DateTime rangeStart, DateTime rangeEnd, double pixelsPerMinute, int top, int height, Rectangle containerBounds, int columnWidth, List<TimelineScrollManagerBase.ColumnPositioningHelper> positioningHelpers, ResolvedTaskSettings resolvedTaskSettings)
		{
			UltraCalendarInfo calendarInfo = task != null ? task.CalendarInfo : null;

			Rectangle taskElementRect = TaskDrawingUtilities.GetTaskElementRect(calendarInfo,
				positioning,
				minWidth,
				task.MilestoneResolved,
				task.GetStartDateTime(Task.DisplayArea.Timeline),
				task.GetEndDateTimeResolved(Task.DisplayArea.Timeline),
				rangeStart, rangeEnd, pixelsPerMinute, columnWidth, 
				positioningHelpers, new Rectangle(0, top, 0, height), containerBounds, resolvedTaskSettings);

			return taskElementRect;
		}

		/// <summary>
		/// Returns the <see cref="TimeSlotUIElement"/> at the specified location.
		/// </summary>
		/// <param name="point">A point relative to the origin of the control.</param>
		/// <returns></returns>
		public TimeSlotUIElement TimeSlotUIElementFromPoint(Point point)
		{
			UltraGanttView gv = this.Control as UltraGanttView;
			Timeline timeline = gv != null ? gv.TimelineSettings : null;
			if (timeline == null)
				return null;

			float zoomFactor = gv.ZoomFactor;
			Rectangle rect = Utilities.GetRectangleForZoomFactor(this.RectInsideBorders, zoomFactor, false);
			int colWidth = Utilities.GetZoomedValue(timeline.ColumnWidthResolved, zoomFactor, false);

			int diff = point.X - rect.Left;
			// The search starts one column before the estimate and at 0 when the logical day
			// differs, for the same reason as in the layout pass. The estimate assumes columns of
			// uniform width.
			int approximateIndex = Math.Max(diff / colWidth - 1, 0);


			UltraCalendarInfo calendarInfo = timeline.Control.CalendarInfo;
			if (calendarInfo != null && calendarInfo.IsLogicalDayDifferent == true)
				approximateIndex = 0;
			UIElementsCollection children = this.ChildElements;

			// Optimize the search for the time slot element containing the
			// specified location
			//
			for (int i = approximateIndex; i <= indexOfLastTimeSlotElement; i++)
			{
				TimeSlotUIElement slotElem = children[i] as TimeSlotUIElement;

				if (slotElem != null)
				{
					if (Utilities.GetRectangleForZoomFactor(slotElem.Rect, zoomFactor, false).Contains(point))
						return slotElem;
				}
			}

			return null;
		}

		/// <summary>
		/// Returns the <see cref="TaskUIElement"/> at the specified location.
		/// </summary>
		/// <param name="point">A point relative to the origin of the control.</param>
		/// <returns></returns>
		public TaskUIElement TaskUIElementFromPoint(Point point)
		{
			UIElementsCollection children = this.ChildElements;
			int childrenCount = children.Count;

			// Optimize the search for the task element containing the
			// specified location
			//
			for (int i = indexOfLastTimeSlotElement+1; i < childrenCount; i++)
			{
				TaskUIElement elem = children[i] as TaskUIElement;

				if (elem != null)
				{
					if (elem.Rect.Contains(point))
						return elem;
				}
			}

			return null;
		}

		#endregion Internal Methods

		#region Private Methods
		/// <summary>
		/// Returns a value indicating whether the constituent UIElements are expected to clip their children 
		/// according to their rect.
		/// </summary>
		protected override bool ClipChildren { get { return true; } }

		private void CalculateTaskRect(Rectangle containerBounds,
			TimelineTaskPositioning positioning,
			int minWidth, bool isMilestone, bool isSummary,
			double pixelsPerMinute,
			int minutesPerInterval,
			int startIndicatorWidth, int endIndicatorWidth,
			int rowHeight,
			int columnWidth,
			DateTime start, DateTime end,
			TimelineScrollManagerBase.ColumnPositioningHelper helperStart, TimelineScrollManagerBase.ColumnPositioningHelper helperEnd,
			ref Rectangle taskElementRect)
		{
			int x1 = 0;
			int width = 0;

			// Proportional positioning is treated like a differing logical day: a milestone is
			// then placed at its start column's left edge.
			bool logicalDayDifferent = positioning == TimelineTaskPositioning.Proportional;


			Rectangle rectStart = helperStart.Rect;
			Rectangle rectEnd = helperEnd.Rect;


			TaskDrawingUtilities.GetTaskPositionRects(containerBounds, columnWidth, isMilestone && !isSummary, taskElementRect.Y, taskElementRect.Height, positioning, start, end, pixelsPerMinute, helperStart, helperEnd, out rectStart, out rectEnd);

			// X
			if (isMilestone && !isSummary)
			{
				// A milestone is centred on its point by backing up half the end indicator width,
				// and its width is that indicator's width.
				x1 = (start == end || logicalDayDifferent) ? rectStart.X : rectStart.Right;

				// Back up a by half the with of the ending indicator to get ready to place it under the point.
				x1 -= endIndicatorWidth / 2;
			}
			else
			{
				// A task starting before its first visible column extends left past that column by
				// its pixel length.
				if (start < helperStart.Start)
				{
					int minutes = (int)(helperStart.Start.Subtract(start).TotalMinutes);
					x1 = rectStart.Left - (int)(minutes * pixelsPerMinute);
				}
				else
				{
					x1 = rectStart.Left;
				}
			}

			taskElementRect.X = x1;

			// Width
			if (isMilestone && !isSummary)
			{
				// Make the bar width the width of the ending indicator.
				width = endIndicatorWidth;
			}
			else
			{
				// When the task ends after its last column, the width comes from its full duration
				// rather than from column edges.
				if (end > helperEnd.End)
				{
					int minutes = (int)(end.Subtract(start).TotalMinutes);
					width = (int)(minutes * pixelsPerMinute);
				}
				else
				{
					width = rectEnd.Right - x1;
				}
			}
			width = Math.Max(width, minWidth);
			taskElementRect.Width = width;

			// Height (same)
			taskElementRect.Height = rowHeight;

			// Outdent slightly to make room for starting and ending markers for our task item.
			if (isMilestone == false || isSummary == true)
			{
				taskElementRect.X -= startIndicatorWidth / 2;
				taskElementRect.Width += startIndicatorWidth / 2 + endIndicatorWidth / 2;
			}
		}

		#endregion Private Methods

		#endregion Methods

		#region Properties

		#region Internal Properties

		#region FirstTimeSlot

		internal TimeSlotUIElement FirstTimeSlot
		{
			get
			{
				return GetFirstLastTimeSlotHelper(true);
			}
		}

		#endregion FirstTimeSlot

		#region LastTimeSlot

		internal TimeSlotUIElement LastTimeSlot
		{
			get
			{
				return GetFirstLastTimeSlotHelper(false);
			}
		}

		#endregion LastTimeSlot

		#endregion Internal Properties

		#region Private Properties

		internal TimeSlotUIElement GetFirstLastTimeSlotHelper(bool first)
		{
			// Returns null when no slots exist, because the index is then -1 or out of range.
			int index = first ? 0 : indexOfLastTimeSlotElement;

			UIElementsCollection children = this.ChildElements;
			TimeSlotUIElement timeSlotElement = 
				index >= 0 && index < children.Count ? 
				children[index] as TimeSlotUIElement : 
				null;

			return timeSlotElement;
		}

		#endregion Private Properties

		#endregion Properties
	}
}
