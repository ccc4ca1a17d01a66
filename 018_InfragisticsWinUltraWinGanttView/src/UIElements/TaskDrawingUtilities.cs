/*
 * Geometry helpers for the Gantt chart's task bars. The GetPath overloads build GraphicsPath
 * outlines for start/end, milestone and deadline indicators, using a polygon variant when touch is
 * enabled. DrawBorders strokes such a path. GetTaskElementRect turns a task's start and end times
 * into a bar rectangle: it offsets tasks that fall outside the visible range, asks
 * ActivityPositioningCalculator for the column helpers around each end, and then calls
 * GetTaskPositionRects to narrow those column rectangles to the exact minutes. Finally it widens
 * the bar for indicators and clamps it to a minimum width.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.TimelineView;
using Infragistics.Win.UltraWinGanttView.Timeline;
using Infragistics.Win.UltraWinSchedule.TaskUI;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
    internal static class TaskDrawingUtilities
    {
        /// <summary>
        /// Uses integer halving. For example, (10,20) with size 7x5 gives (13,22), so odd sizes
        /// round toward the top-left.
        /// </summary>
        public static Point GetDeadCenter(Rectangle rect)
        {
            Point deadCenter = rect.Location;
            deadCenter.Offset(rect.Width / 2, rect.Height / 2);

            return deadCenter;
        }

		/// <summary>
		/// Overload that builds the non-touch outline.
		/// </summary>
		public static GraphicsPath GetPath(Rectangle rect, TaskElement element, bool borders)
		{
			return GetPath(rect, element, borders, false);
		}

        /// <summary>
        /// Returns a new GraphicsPath that the caller must dispose, or null for any element other
        /// than the three indicator kinds handled here; borders pulls the right and bottom edges in
        /// by one pixel so a stroked outline stays inside rect.
        /// </summary>
        public static GraphicsPath GetPath(Rectangle rect, TaskElement element, bool borders, bool touchEnabled)
        {
            GraphicsPath path = null;

            Point deadCenter = TaskDrawingUtilities.GetDeadCenter(rect);

            switch (element)
            {
                case TaskElement.StartIndicator:
                case TaskElement.EndIndicator:
                    path = new GraphicsPath();

                    // With borders the right and bottom edges move in by one pixel, so a pen drawn
                    // on the path does not spill outside rect.
                    int m = borders ? 1 : 0;

					if (touchEnabled)
						ConfigureHomePlatePathForTouch(path, rect, borders);
					else
					{
						// Draws a five-sided "home plate": up the left side from mid-height,
						// across the top, down the right side to mid-height, then two diagonals
						// that meet at a point at the bottom center.
						path.AddLine(rect.X, deadCenter.Y, rect.X, rect.Y);
						path.AddLine(rect.X, rect.Y, rect.Right - m, rect.Y);
						path.AddLine(rect.Right - m, rect.Y, rect.Right - m, deadCenter.Y);
						path.AddLine(rect.Right - m, deadCenter.Y, deadCenter.X, rect.Bottom - m);
						path.AddLine(deadCenter.X, rect.Bottom - m, rect.X, deadCenter.Y);
					}
                    break;

                case TaskElement.MilestoneIndicator:
                    path = new GraphicsPath();

					if (touchEnabled)
						ConfigureDiamondPathForTouch(path, rect, borders);
					else
					{
						// Same one-pixel inset for borders as the home plate, applied to the right
						// and bottom vertices.
						int n = borders ? 1 : 0;

						// The top vertex sits one pixel above rect.Y, so the diamond's upper tip
						// reaches one row beyond the rectangle.
						path.AddLine(rect.X, deadCenter.Y, deadCenter.X, rect.Y - 1);
						path.AddLine(deadCenter.X, rect.Y - 1, rect.Right - n, deadCenter.Y);
						path.AddLine(rect.Right - n, deadCenter.Y, deadCenter.X, rect.Bottom - n);
						path.AddLine(deadCenter.X, rect.Bottom - n, rect.X, deadCenter.Y);
					}

                    break;

                case TaskElement.DeadlineIndicator:
                    path = new GraphicsPath();

					if (touchEnabled)
						ConfigureArrowPathForTouch(path, rect, borders);
					else
					{
						// o is always 0 here, so the triangle's points sit on the rectangle's
						// edges.
						int o = 0;
						Rectangle shaft = rect;
						// The shaft takes the top half of rect and is then narrowed by 3 pixels on
						// each side. For example, with rect (0,0,11,10) and center (5,5), the
						// shaft is (3,0,5,5).
						shaft.Height = (deadCenter.Y - rect.Y);
						shaft.Inflate(-3, 0);
						path.AddRectangle(shaft);
						// Adds the downward triangle in the lower half. In the same example it
						// runs (5,5), (11,5), (5,10), (0,5).
						path.AddLine(deadCenter.X, deadCenter.Y, rect.Right - o, deadCenter.Y);
						path.AddLine(rect.Right - o, deadCenter.Y, deadCenter.X, rect.Bottom - o);
						path.AddLine(deadCenter.X, rect.Bottom - o, rect.X, deadCenter.Y);
					}

                    break;
            }

            return path;
        }

		/// <summary>
		/// Builds the home plate as one closed polygon. When the height is even, a second bottom
		/// vertex at deadCenter.X - max is added beside the tip, so with borders the tip becomes
		/// two pixels wide instead of one.
		/// </summary>
		private static void ConfigureHomePlatePathForTouch(GraphicsPath path, Rectangle wholeRect, bool borders)
		{
			Rectangle rect = wholeRect;
			Point deadCenter = GetDeadCenter(rect);
			int max = borders ? 1 : 0;

			// create a polygon but we want the width to always be even 
			bool addAdditionalPoint = (rect.Height % 2 == 0);
			List<Point> ptsList = new List<Point>();

			ptsList.Add(new Point(rect.Left, rect.Top));
			ptsList.Add(new Point(rect.Right - max, rect.Top));
			ptsList.Add(new Point(rect.Right- max, deadCenter.Y));
			ptsList.Add(new Point(deadCenter.X, rect.Bottom- max));

			if (addAdditionalPoint)
				ptsList.Add(new Point(deadCenter.X - max, rect.Bottom- max));

			ptsList.Add(new Point(rect.X, deadCenter.Y));

			// create the path
			path.AddPolygon(ptsList.ToArray());
		}

		/// <summary>
		/// Builds a closed diamond. With borders the top vertex is at rect.Top; without them it is
		/// one pixel above. An even height adds extra points beside the right and bottom vertices,
		/// which gives those tips a one-pixel flat when borders are on.
		/// </summary>
		private static void ConfigureDiamondPathForTouch(GraphicsPath path, Rectangle wholeRect, bool borders)
		{
			Rectangle rect = wholeRect;
			Point deadCenter = GetDeadCenter(rect);
			int max = borders ? 1 : 0;

			// create a polygon but we want the width to always be even 
			bool addAdditionalPoint = (rect.Height % 2 == 0);
			List<Point> ptsList = new List<Point>();

			// 1 - max is 1 without borders and 0 with them, so the top tip moves up one pixel only
			// in the borderless case.
			ptsList.Add(new Point(deadCenter.X, rect.Top - (1- max)));

			if (addAdditionalPoint)
				ptsList.Add(new Point(rect.Right- max, deadCenter.Y- max));

			ptsList.Add(new Point(rect.Right- max, deadCenter.Y));
			ptsList.Add(new Point(deadCenter.X, rect.Bottom- max));

			if (addAdditionalPoint)
				ptsList.Add(new Point(deadCenter.X - max, rect.Bottom- max));

			ptsList.Add(new Point(rect.Left, deadCenter.Y));

			// create the path
			path.AddPolygon(ptsList.ToArray());
		}

		/// <summary>
		/// Builds the deadline arrow as one polygon: a shaft a quarter of the width in from each
		/// side, above a downward head that spans the full width. An even height adds a second
		/// bottom vertex next to the tip.
		/// </summary>
		private static void ConfigureArrowPathForTouch(GraphicsPath path, Rectangle wholeRect, bool borders)
		{
			Rectangle rect = wholeRect;
			Point deadCenter = GetDeadCenter(rect);
			int max = borders ? 1 : 0;

			// For example, a width of 12 gives 3, so the shaft spans x from 3 to 9 - max.
			int originalMax = wholeRect.Width / 4;

			// create a polygon but we want the width to always be even 
			bool addAdditionalPoint = (rect.Height % 2 == 0);
			List<Point> ptsList = new List<Point>();

			ptsList.Add(new Point(rect.Left + originalMax, rect.Top));
			ptsList.Add(new Point(rect.Right - originalMax - max, rect.Top));
			ptsList.Add(new Point(rect.Right - originalMax - max, deadCenter.Y));
			ptsList.Add(new Point(rect.Right - max, deadCenter.Y));
			ptsList.Add(new Point(deadCenter.X, rect.Bottom- max));

			if (addAdditionalPoint)
				ptsList.Add(new Point(deadCenter.X - max, rect.Bottom- max));

			ptsList.Add(new Point(rect.Left, deadCenter.Y));
			ptsList.Add(new Point(rect.Left + originalMax, deadCenter.Y));

			// create the path
			path.AddPolygon(ptsList.ToArray());
		}

		/// <summary>
		/// Strokes the path with a one-pixel pen in the given smoothing mode and leaves the
		/// graphics object's original smoothing mode in place afterwards.
		/// </summary>
		public static void DrawBorders(
			Graphics gr, 
			GraphicsPath path,
			Color borderColor,
			SmoothingMode smoothingMode
			)
		{
			// Draws nothing when there is no graphics object or path, or when the color is empty
			// or fully transparent.
			if (null == gr ||
				null == path ||
				borderColor.IsEmpty || 
				borderColor.A <= 0
				)
				return;

			// The pen is created per call and disposed here; the smoothing mode is restored in
			// finally, even if drawing throws.
			using (Pen borderPen = new Pen(borderColor))
			{
				SmoothingMode original = gr.SmoothingMode;
				

				try
				{
					gr.SmoothingMode = smoothingMode;
					gr.DrawPath(borderPen, path);
				}
				finally 
				{
					gr.SmoothingMode = original;
				}
			}
		}

        /// <summary>
        /// Builds the bar rectangle for one task in a timeline row. The X position and width come
        /// from column helpers when an end of the task is inside the range, or from pixel offsets
        /// when it lies outside. Height comes from the resolved bar and indicator sizes.
        /// </summary>
        public static Rectangle GetTaskElementRect(UltraCalendarInfo calendarInfo,
			TimelineTaskPositioning positioning,
            int minWidth,
            bool milestone,
            DateTime taskStart,
            DateTime taskEnd,
            DateTime rangeStart,
            DateTime rangeEnd,
            double pixelsPerMinute,
            int columnWidth,
            List<TimelineScrollManagerBase.ColumnPositioningHelper> positioningHelpers,
            Rectangle rowRect,
            Rectangle containerBounds,
            ResolvedTaskSettings resolvedTaskSettings
            )
        {
            // A logical day shorter than the default means the timeline is compressed. In that
            // case the helper search below starts from index 0 rather than from an estimated
            // column.
            bool isCompressed = calendarInfo != null && calendarInfo.LogicalDayDuration < UltraCalendarInfo.defaultLogicalDayDuration;
            int minutes = 0;
            DateTime time1 = taskStart;
            DateTime time2 = taskEnd;

            Rectangle spanningRect = Rectangle.Empty;
            TimeSpan timeInterval = TimeSpan.Zero;

			// The bar is placed 4 pixels below the top of the row.
			spanningRect.Y = rowRect.Top + 4;

            // A start before the range is placed left of the container in proportion to the time
            // gap. For example, 60 minutes early at 0.5 pixels per minute gives Left - 30.
            if (time1 < rangeStart)
            {
                timeInterval = rangeStart.Subtract(time1);
                minutes = (int)timeInterval.TotalMinutes;

                // The start date of the task is before the start of the first cell,
                // so set the starting X value to the left of the cell area.
                spanningRect.X = containerBounds.Left - (int)(pixelsPerMinute * minutes);
            }
            else
            {
                // A start after the range is placed right of the container in the same way, which
                // leaves the bar outside the visible area.
                if (time1 > rangeEnd)
                {
                    timeInterval = time1.Subtract(rangeEnd);
                    minutes = (int)timeInterval.TotalMinutes;

                    // The start date of the task is after the last cell in the calendar so set
                    // the starting X value to show there is no task visible.
                    spanningRect.X = containerBounds.Right + (int)(pixelsPerMinute * minutes);
                }
            }

            // We might not want to show anything for the activity in some scenarios, but
            // we still want valid helpers with which we can use to calculate the positions of the left
            // and right sides of the rectangle that spans the calendar. For this reason, we use these
            // dummy rectangles for the sides when no other information is available.
            TimelineScrollManagerBase.ColumnPositioningHelper leftHelper = null;
            TimelineScrollManagerBase.ColumnPositioningHelper rightHelper = null;
            Rectangle leftEdge = Rectangle.Empty;
            Rectangle rightEdge = Rectangle.Empty;

            //  Cases:
            // 1) Activity ends before the calendar range and starts before the calendar range.
            // 2) Activity ends before the calendar range and starts within the range.
            // 3) Activity ends within the calendar range and starts before the range.
            // 4) Activity ends within the calendar range and starts within the range.
            // 5) Activity ends after the range and starts within the calendar range.
            // 6) Activity ends after the range and starts before the range.
            // 7) Activity starts after the calendar range and ends after the calendar range.
            //
            if ((time1 >= rangeStart && time1 <= rangeEnd) ||
                (time2 >= rangeStart && time2 <= rangeEnd))
            {
                // This branch runs only when at least one end of the task lies inside the range;
                // the first search index defaults to 0.
                int indexStart = 0;

                if (!isCompressed && time1 >= rangeStart)
                {
                    timeInterval = time1.Subtract(rangeStart);

                    int startInterval = (int)(timeInterval.TotalMinutes * pixelsPerMinute);

                    // Estimates the column that holds the start and backs up one column. For
                    // example, 300 minutes at 0.5 pixels per minute is 150 px; with columns 50 px
                    // wide that is 150/50 - 1 = 2.
                    indexStart = (startInterval / columnWidth) - 1;

                    if (indexStart < 0)
                        indexStart = 0;
                }


                bool calculatedLeft = false;
                bool calculatedRight = false;
                // Finds the helpers for the columns that hold the start and end of the task.
                ActivityPositioningCalculator.GetHelpers(time1, time2, indexStart, positioningHelpers, 
                                    out leftHelper, out rightHelper,
                                    out calculatedLeft,
                                    out calculatedRight);

                // A helper the calculator did not confirm is dropped, so the next step uses an
                // off-screen edge instead.
                if (!calculatedLeft)
                    leftHelper = null;

                if (!calculatedRight)
                    rightHelper = null;

                // Gets the left and right edge rectangles, already narrowed to the exact start and
                // end minutes.
                TaskDrawingUtilities.GetTaskPositionRects(
					containerBounds,
					columnWidth,
					milestone,
                    spanningRect.Y,
					spanningRect.Height,
					positioning,
                    time1,
                    time2,
                    pixelsPerMinute,
                    leftHelper,
                    rightHelper,
                    out leftEdge,
                    out rightEdge);
                
                // This width is only provisional; it is recomputed from the right edge further
                // down.
                spanningRect.X = leftEdge.Left;
                spanningRect.Width = rightEdge.Right - leftEdge.Left;

                // A milestone that has a duration is anchored at its end: at the right edge if
                // that edge is known, otherwise one column past the container.
                if (milestone && time1 != time2)
                {
                    if (rightHelper != null)
                        spanningRect.X = rightEdge.Right;
                    else
                        spanningRect.X = containerBounds.Right + columnWidth;
                }
            }

            // The same values apply in every branch above.
            int barHeight = resolvedTaskSettings.BarHeight;
            Size indicatorSize = resolvedTaskSettings.IndicatorSize;
            bool startIndicatorVisible = resolvedTaskSettings.StartIndicatorVisible;
            bool endIndicatorVisible = resolvedTaskSettings.EndIndicatorVisible;

            int spanningRightEdge = 0;

            // A known right helper gives the exact right pixel, minus one.
            if (rightHelper != null)
            {
                spanningRightEdge = rightEdge.Right - 1;
            }
            else
            {

                // A task that ends before the range is placed left of the container in proportion
                // to the gap; any other missing right edge falls one column past the right side of
                // the container.
                if (time2 < rangeStart)
                {
                    timeInterval = rangeStart.Subtract(time2);

                    spanningRightEdge = containerBounds.Left - (int)(pixelsPerMinute * timeInterval.TotalMinutes);
                }
                else
                {
                    spanningRightEdge = containerBounds.Right + columnWidth;
                }
            }

            // For example, with X = 100 and a right edge of 149, the width is 49.
            spanningRect.Width = spanningRightEdge - spanningRect.X;
            // Indicators can only make the bar taller. When neither indicator is visible, the bar
            // height alone is used.
            spanningRect.Height = (!startIndicatorVisible && !endIndicatorVisible ?
                                barHeight : Math.Max(barHeight, indicatorSize.Height));

            // The height is never less than 1 pixel, even when the bar height is 0 and no
            // indicator is shown.
            spanningRect.Height = Math.Max(spanningRect.Height, 1);

            // Each visible end indicator adds half its width on that side, so the indicator is
            // centered on the bar's end.
            int startHalf = resolvedTaskSettings.StartIndicatorVisible ?
                                        indicatorSize.Width / 2 : 0;

            int endHalf = resolvedTaskSettings.EndIndicatorVisible ?
                                        indicatorSize.Width / 2 : 0;

            // A milestone is reduced to one indicator centered on X. For example, an indicator 11
            // wide gives X -= 5 and Width = 11. Any other task widens on each side that shows an
            // indicator; with a width of 10 and both indicators shown, X -= 5 and Width += 10.
            if (milestone)
            {
                spanningRect.X -= indicatorSize.Width / 2;
                spanningRect.Width = indicatorSize.Width;
            }
            else
            {
                spanningRect.X -= startHalf;
                spanningRect.Width += startHalf + endHalf;
            }

			// The minimum width is applied last, after the indicator adjustments.
			if (spanningRect.Width < minWidth)
				spanningRect.Width = minWidth;
           
            return spanningRect;
        }

        /// <summary>
        /// Produces the left and right edge rectangles from the column helpers, falling back to
        /// zero-width rectangles one column outside the container when a helper is missing. It
        /// returns false without sub-column adjustment when positioning is None, and true after
        /// trimming to the exact minutes.
        /// </summary>
        internal static bool GetTaskPositionRects(
			Rectangle containerBounds,
			int columnWidth,
			bool milestone,
			int rowTop,
			int rowHeight,
			TimelineTaskPositioning positioning,
			DateTime start, 
            DateTime end, 
            double pixelsPerMinute,
            TimelineScrollManagerBase.ColumnPositioningHelper helperStart,
            TimelineScrollManagerBase.ColumnPositioningHelper helperEnd,
            out Rectangle leftEdge,
            out Rectangle rightEdge)
        {
            // When both helpers are present, a milestone uses only one column: the end column if
            // it has a duration, otherwise the start column.
            if (milestone)
            {
                bool hasDuration = (start != end);

                // For a milestone with a duration, start is moved to the value
                // ActivityBase.Ceiling gives for end, so the trimming below works from the end
                // time.
                if (hasDuration)
                    start = ActivityBase.Ceiling(end);

                // When we have a milestone object with duration, the positioning
                // is around only the task end as represented by the end date and time.
                if (helperEnd != null && helperStart != null)
                {
                    if (hasDuration)
                        helperStart = helperEnd;
                    else
                        helperEnd = helperStart;
                }
            }

            // The fallback edges have zero width and sit one column beyond the container on their
            // side, with the top and height given by the caller.
            leftEdge = helperStart != null ?
                                helperStart.Rect :
                                new Rectangle(containerBounds.Left - columnWidth, rowTop, 0, rowHeight);

            // The right edge uses the same fallback, one column past the right side of the
            // container.
            rightEdge = helperEnd != null ?
                                        helperEnd.Rect :
                                        new Rectangle(containerBounds.Right + columnWidth, rowTop, 0, rowHeight);

            // With positioning None, the edges stay aligned to whole columns.
            if (positioning == TimelineTaskPositioning.None)
                return false;

            int startOffset = 0;
            TimeSpan timeInterval = TimeSpan.Zero;
            int minutesBetween = 0;

            // Moves the left edge right by the minutes from the column's start to the task's
            // start. For example, a column starting at 9:00, a task at 9:30 and 1 pixel per minute
            // give X += 30 and Width -= 30.
            if (helperStart != null)
            {
                timeInterval = start.Subtract(helperStart.Start);
                minutesBetween = (int)timeInterval.TotalMinutes;

                // Gaps of zero or fewer minutes leave the edge unchanged, so a start before the
                // column's own start is not extended leftward.
                if (minutesBetween > 0)
                {
                    startOffset = (int)((double)(minutesBetween * pixelsPerMinute));
                    leftEdge.X += startOffset;
                    leftEdge.Width -= startOffset;
                }
            }

            if (helperEnd != null)
            {
                // Shortens the right edge by the minutes from the task's end to the column's end,
                // converted to pixels; its X stays the same.
                timeInterval = helperEnd.End.Subtract(end);
                minutesBetween = (int)timeInterval.TotalMinutes;
                if (minutesBetween > 0)
                {
                    startOffset = (int)((double)(minutesBetween * pixelsPerMinute));
                    rightEdge.Width -= startOffset;
                }
            }

            // Reached only when positioning is not None, after any minute trimming.
            return true;
        }
    }
}
