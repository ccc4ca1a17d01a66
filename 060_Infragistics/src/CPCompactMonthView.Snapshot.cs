/*
 * Holds the computed layout and colors for a compact calendar and builds them from a month
 * description, a drawing view and a size. Update measures the titles through the drawing view,
 * then lays out either a day grid, with the per-cell work done by Update_Day, or a 3-by-4 grid of
 * month or year labels. Both paths fill parallel per-cell arrays of positions, text sizes and
 * colors. Hit testing reads those same arrays, so Update must run before HitTestForDay or
 * HitTestForDate can find anything. Copy and Transition let a caller keep an earlier snapshot and
 * interpolate numeric fields toward a newer one.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// Plain data holder: every per-cell array is indexed by the same cell index, so DayLeft[i],
    /// DayTop[i], DayTextColors[i], DayColors[i] and the text sizes all describe one cell.
    /// </summary>
    public class CPCompactMonthViewSnapshot
    {
        public int[] DayTextColors;
        /// <summary>
        /// Background fill per cell; Update_Day leaves 0 when the cell has no selection or hover
        /// fill.
        /// </summary>
        public int[] DayColors;
        public float[] DayLeft;
        public float[] DayTop;
        /// <summary>
        /// Eight entries, one per vertical grid line, each one CellWidth to the right of the last.
        /// </summary>
        public float[] VerticalLineLeft;
        /// <summary>
        /// Seven entries; Update clamps each value so none exceeds the top-plus-bottom limit it
        /// computes.
        /// </summary>
        public float[] HorizontalLineTop;
        public float VerticalLineHeight;
        public float VerticalLineTop;
        public float HorizontalLineWidth;
        public float HorizontalLineLeft;
        public float CellWidth;
        public float CellHeight;
        public int Month;
        public int Year;
        public int NumberOfDays;
        public float StrokeWidth;
        public string MonthName;
        public float MonthFontSize;
        public float MonthTitleLeft;
        public float MonthTitleTop;
        public float MonthTitleWidth;
        public float MonthTitleHeight;
        public string YearName;
        public float YearFontSize;
        public float YearTitleLeft;
        public float YearTitleTop;
        public float YearTitleWidth;
        public float YearTitleHeight;
        public string Font;
        public float DayFontSize;
        public float[] DayTextWidth;
        public float[] DayTextHeight;
        public float HoverDayTextHeight;
        public float DayOfWeekFontSize;
        public float[] DayOfWeekTextWidth;
        public float[] DayOfWeekTextHeight;
        public float Padding;
        public bool IsTodayMonth;
        public CPMonthViewDisplayMode DisplayMode;
        /// <summary>
        /// Index of the cell marked as today, this month or this year; -1 when none is shown.
        /// </summary>
        public int TodayIndex;
        public CPList Dates;
        /// <summary>
        /// Stays -1 until Update_Day finds the cell holding the 1st of the month;
        /// LastDayOfMonthIndex works the same way for the last day.
        /// </summary>
        public int FirstDayOfMonthIndex = -1;
        public int LastDayOfMonthIndex = -1;
        public CPDateTime FirstSelectedDate;
        public CPDateTime LastSelectedDate;
        /// <summary>
        /// -1 means no hovered cell; Update_Day only paints the hover or pressed color when this
        /// matches a cell index.
        /// </summary>
        public int HoverDay;
        public int PressedDay;
        /// <summary>
        /// A null MinDate or MaxDate means that side is unbounded in IsOutsideMinMaxRange.
        /// </summary>
        internal CPDateTime MinDate;
        internal CPDateTime MaxDate;
        internal double HorizontalPadding;
        /// <summary>
        /// Integers compared with the day-of-week value of each date in IsDisabledDay; null means
        /// no weekday is disabled.
        /// </summary>
        internal CPList DisabledDays;
        /// <summary>
        /// Zero or negative leaves AdjustSize unscaled; zero or one leaves AdjustFontSize unscaled.
        /// </summary>
        public double HeightScale;
        /// <summary>
        /// Key passed to ThemeManager; every theme read in this class goes through it.
        /// </summary>
        string _contextId;

        /// <summary>
        /// Sizes the per-cell arrays to DAY_COUNT once, and Update writes into them in place. The
        /// theme for the context id must already resolve here, because HorizontalPadding is read
        /// from it.
        /// </summary>
        public CPCompactMonthViewSnapshot(string contextId)
        {
            this._contextId = contextId;
            this.HoverDay = -1;
            int dayCount = CPCompactMonthView.DAY_COUNT;
            this.DayColors = new int[dayCount];
            this.DayTextColors = new int[dayCount];
            this.DayLeft = new float[dayCount];
            this.DayTop = new float[dayCount];
            this.DayTextWidth = new float[dayCount];
            this.DayTextHeight = new float[dayCount];
            this.VerticalLineLeft = new float[8];
            this.HorizontalLineTop = new float[7];
            this.DayOfWeekTextWidth = new float[7];
            this.DayOfWeekTextHeight = new float[7];
            this.DisplayMode = CPMonthViewDisplayMode.Day;
            this.HorizontalPadding = CurrentTheme.Padding20;
        }

        /// <summary>
        /// Scales a theme measure by HeightScale when it is positive. For example, HeightScale 0.5
        /// turns a padding of 20 into 10.
        /// </summary>
        float AdjustSize(double val)
        {
            if (this.HeightScale > 0)
            {
                return (float)(this.HeightScale * val);
            }
            return (float)val;
        }

        public string ContextId
        {
            get {  return this._contextId; }
        }

        /// <summary>
        /// Looked up on every access rather than cached, so a theme change for the context shows up
        /// in the next Update.
        /// </summary>
        public CPTheme CurrentTheme
        {
            get { return ThemeManager.Theme(this._contextId); }
        }

        /// <summary>
        /// Shrinks a font size by HeightScale times FontSizeScaleOffset, truncated to an integer.
        /// Math.Min keeps it from ever growing: if that product were 0.8, size 20 would become 16,
        /// and if it were 1.2, size 20 would stay 20.
        /// </summary>
        public int AdjustFontSize(int fontSize)
        {
            if (this.HeightScale == 0 || this.HeightScale == 1)
            {
                return fontSize;
            }
            else
            {
                return System.Math.Min(fontSize, (int)(fontSize * (this.HeightScale * CPCompactMonthView.FontSizeScaleOffset)));
            }
        }

        /// <summary>
        /// Lays out the whole view. It walks a running top downward through the title, the optional
        /// day-of-week header and the grid, and shrinks bottom by the same amounts. It then sets
        /// cell sizes and grid lines, then fills the cells: through Update_Day in Day mode, or
        /// inline for the 12 month or year labels.
        /// </summary>
        public void Update(CPMonthInfo monthInfo, CPCompactMonthDrawingView drawingView, double w, double h)
        {
            CPTheme theme = this.CurrentTheme;
            float shortPadding = this.AdjustSize(theme.Padding10);
            float padding = this.AdjustSize(theme.Padding20);
            // The padding comes from the drawing view rather than from this snapshot's
            // HorizontalPadding field, and it is removed from both sides of the usable width.
            float horizontalPadding = (float)drawingView.HorizontalPadding;

            this.Font = theme.DrawingRegularFont;

            
            float top = 0;
            float bottom = (float)h;
            float width = (float)w;
            width -= horizontalPadding * 2;

            //  derived padding
            top += shortPadding;
            bottom -= shortPadding;

            System.DateTime now = DateUtility.Now();
            int currentMonth = DateUtility.GetMonthForDate(now);
            int currentYear = DateUtility.GetYearForDate(now);
            int currentDay = DateUtility.GetDayForDate(now);


            // properties
            this.StrokeWidth = 1;
            this.Month = monthInfo.Month;
            this.Year = monthInfo.Year;
            this.NumberOfDays = CPCompactMonthView.DAY_COUNT;
            // Derived from the device clock on each Update, so a snapshot built before midnight
            // keeps the old answer until the next Update.
            this.IsTodayMonth = this.Month == currentMonth && this.Year == currentYear;

            float left = horizontalPadding;
            float startLeft = left;

            this.MonthFontSize = this.AdjustFontSize(theme.FontSizeH3);
            this.YearFontSize = this.AdjustFontSize(theme.FontSizeH3);
            this.DayOfWeekFontSize = this.AdjustFontSize(theme.FontSizeSecondary);
            this.DayFontSize = this.AdjustFontSize(theme.FontSizeBody);

            // month name
            this.MonthName = monthInfo.Name;
            drawingView.MeasureText(this.MonthName, this.Font, this.MonthFontSize);
            this.MonthTitleWidth = drawingView.MeasuredTextWidth;
            this.MonthTitleHeight = drawingView.MeasuredTextHeight;
            // Centers the title over the padded width. For example, a padding of 10 and a w of 300
            // give a width of 280, so an 80-wide title starts at 10 + 140 - 40 = 110.
            this.MonthTitleLeft = startLeft + (width / 2) - (this.MonthTitleWidth / 2);
            this.MonthTitleTop = top;

            // year
            // set the same as the month
            this.YearName = monthInfo.Year.ToString();
            drawingView.MeasureText(this.YearName, this.Font, this.YearFontSize);
            this.YearTitleWidth = drawingView.MeasuredTextWidth;
            this.YearTitleHeight = drawingView.MeasuredTextHeight;
            this.YearTitleLeft = startLeft + (width / 2) - (this.YearTitleWidth / 2);
            // The year title is centered the same way and sits directly under the month title.
            this.YearTitleTop = top + this.MonthTitleHeight;

            // The title band height is the drawing view's button height scaled by HeightScale, not
            // the measured text heights.
            float monthHeight = this.AdjustSize(drawingView.YearMonthButtonHeight);
            top += monthHeight;
            bottom -= monthHeight;

            // padding for day titles
            top += padding;
            bottom -= padding;

            if (this.DisplayMode == CPMonthViewDisplayMode.Day)
            {
                // d, o, w names
                CPList dayNames = DateUtility.GetDayOfWeekNames(DateUtility.GetFirstDayOfWeek(), true);
                for (int i = 0; i < 7; i++)
                {
                    string dayName = (string)dayNames[i];
                    dayName = dayName.ToUpper();
                    drawingView.MeasureText(dayName, this.Font, this.DayOfWeekFontSize);
                    DayOfWeekTextWidth[i] = drawingView.MeasuredTextWidth;
                    DayOfWeekTextHeight[i] = drawingView.MeasuredTextHeight;
                }

                // each day week
                top += this.DayOfWeekTextHeight[0];
                bottom -= this.DayOfWeekTextHeight[0];

                // padding for days the bottom line
                top += shortPadding;
                bottom -= shortPadding;
            }
            else
            {
                // Month and Year modes have no header row, but they reserve extra space at the
                // bottom, plus more when the today and clear buttons are shown.
                bottom -= padding;
                if (drawingView.ShowTodayAndClearButtons)
                {
                    bottom -= shortPadding;
                }
            }


            if (this.DisplayMode == CPMonthViewDisplayMode.Day)
            {
                this.CellHeight = this.AdjustSize(theme.SmallHitSize);
                float wide = width / CPCompactMonthView.COL_COUNT;
                // Cells are at least square: when width / COL_COUNT is smaller than the hit-size
                // height, the height wins and the grid grows wider than the padded width.
                this.CellWidth = System.Math.Max(this.CellHeight, wide);
            }
            else
            {
                // Three rows share the remaining bottom value; both sizes are truncated to whole
                // units, so, for example, 301 / 3 gives 100.
                this.CellHeight = (int)(bottom / 3);
                this.CellWidth = (int)(width / 4);
            }

            this.VerticalLineHeight = this.DisplayMode == CPMonthViewDisplayMode.Day ? this.CellHeight * CPCompactMonthView.ROW_COUNT : this.CellHeight * 3;
            this.HorizontalLineWidth = this.DisplayMode == CPMonthViewDisplayMode.Day ?  this.CellWidth * CPCompactMonthView.COL_COUNT : this.CellWidth * 4;

            this.HorizontalLineLeft = horizontalPadding;

            this.VerticalLineTop = top;

            for (int i = 0; i < this.VerticalLineLeft.Length; i++)
            {
                this.VerticalLineLeft[i] = left;
                left += this.CellWidth;
            }

            left = horizontalPadding;

            // Limit for the horizontal line positions; any line that would pass it is pinned to
            // it.
            float maxTop = top + bottom;
            float firstTop = top;
            for (int i = 0; i < this.HorizontalLineTop.Length; i++)
            {
                if (top > maxTop)
                {
                    top = maxTop;
                }

                this.HorizontalLineTop[i] = top;
                top += this.CellHeight;
            }
            // Restores the grid's top edge after the line loop advanced it, so the cells start
            // where the first line is.
            top = firstTop;


            // day
            CPList dayStrings;
            CPList yearStrings;
            int dayOfMonth;
            bool isPastMonth;

            int actionTitleColor = this.CurrentTheme.ForegroundColor.Color;
            int dayColor = this.CurrentTheme.AccentColor.Foreground.Color;

            this.TodayIndex = -1;

            int rowCount = 0;
            int colCount = 0;

            if (this.DisplayMode == CPMonthViewDisplayMode.Day)
            {
                rowCount = CPCompactMonthView.ROW_COUNT;
                colCount = CPCompactMonthView.COL_COUNT;
            }
            else
            {
                rowCount = 3;
                colCount = 4;
            }


            // Month labels for Month mode and twelve year strings for Year mode. Both are fetched
            // in every mode, but only one list is read.
            dayStrings = NativeDateUtility.GetMonthShortNames();
            yearStrings = DateUtility.YearStrings((int)monthInfo.Year, 12);
            dayOfMonth = 1;
            isPastMonth = false;

            if (this.DisplayMode == CPMonthViewDisplayMode.Day)
            {
                // From here Day mode is handled entirely by Update_Day, which receives the grid
                // origin computed above.
                this.Update_Day(monthInfo, drawingView, w, h, dayOfMonth, currentYear, currentMonth, currentDay, dayColor, actionTitleColor, startLeft, left, top);
            }
            else
            {
                for (int i = 0; i < rowCount; i++)
                {
                    for (int j = 0; j < colCount; j++)
                    {
                        string font = this.Font;
                        if (isPastMonth == false)
                        {
                            int textColor = actionTitleColor;
                            int color = 0;

                            // In Month and Year modes the counter runs 1 to 12 across the 3-by-4
                            // grid, so the cell index is the counter minus one.
                            int index = dayOfMonth - 1;

                            if (this.DisplayMode == CPMonthViewDisplayMode.Month)
                            {
                                if (dayOfMonth == currentMonth && this.Year == currentYear)
                                {
                                    font = this.CurrentTheme.DrawingBoldFont;
                                    this.TodayIndex = index;
                                    textColor = this.CurrentTheme.AccentColorTextOnly.Color;
                                }
                            }
                            else if (this.DisplayMode == CPMonthViewDisplayMode.Year)
                            {
                                // Rounds the year down to its decade. For example, Year 1234 gives
                                // 1230, and cell 5 (counter 5) is year 1234, which would be bold
                                // if it were the current year.
                                int startYear = (int)(System.Math.Floor((double)this.Year / 10) * 10);
                                if ((dayOfMonth + startYear - 1) == currentYear)
                                {
                                    font = this.CurrentTheme.DrawingBoldFont;
                                    this.TodayIndex = index;
                                    textColor = this.CurrentTheme.AccentColorTextOnly.Color;
                                }
                            }

                            this.DayLeft[index] = left;
                            this.DayTop[index] = top;
                            this.DayTextColors[index] = textColor;
                            this.DayColors[index] = color;

                            string day = "";
                            if (this.DisplayMode == CPMonthViewDisplayMode.Month)
                            {
                                day = (string)dayStrings[index];
                            }
                            else if (this.DisplayMode == CPMonthViewDisplayMode.Year)
                            {
                                day = (string)yearStrings[index];
                            }


                            drawingView.MeasureText(day, font, this.DayFontSize);
                            this.DayTextWidth[index] = drawingView.MeasuredTextWidth;
                            this.DayTextHeight[index] = drawingView.MeasuredTextHeight;

                            // The grid has only 12 cells here, so the loop ends before the counter
                            // can reach 31.
                            if (dayOfMonth == 31)
                            {
                                isPastMonth = true;
                            }

                            dayOfMonth++;
                        }

                        left += this.CellWidth;
                    }
                    // Each row restarts at the left edge and moves down one cell height.
                    left = startLeft;
                    top += this.CellHeight;
                }
            }
        }

        /// <summary>
        /// Compares year, month and day only, ignoring time of day; a null on either side counts as
        /// not today.
        /// </summary>
        static bool IsCurrentDay(CPDateTime date, CPDateTime nowLocal)
        {
            if (date == null || nowLocal == null)
            {
                return false;
            }
            int year = date.Year;
            int month = date.Month;
            int day = date.Day;
            return nowLocal.Year == year && nowLocal.Month == month && nowLocal.Day == day;
        }


        /// <summary>
        /// Fills the day grid. It builds rows times columns consecutive dates starting at the
        /// week-start date for the 1st, records each date's label on the drawing view, then gives
        /// each cell a color and font. Selection state comes first, then today, then disabled or
        /// outside-month dimming, then hover.
        /// </summary>
        void Update_Day(CPMonthInfo monthInfo, CPCompactMonthDrawingView drawingView, double w, double h, int currentDay, int todayYear, int todayMonth, int todayDay, int actionTitleColor, int dayColor, float startLeft, float left, float top)
        {
            CPTheme theme = this.CurrentTheme;

            // Alpha levels derived from the rest opacity. For example, RestOpacity 0.6 gives 153,
            // then 76 and 38 after the integer halvings.
            int defaultAlpha = (int)(byte.MaxValue * theme.RestOpacity);
            int disabledAlpha = defaultAlpha / 2;
            int altDisabledAlpha = disabledAlpha / 2;
            int rowCount = CPCompactMonthView.ROW_COUNT;
            int colCount = CPCompactMonthView.COL_COUNT;
            int dayCount = rowCount * colCount;
            int firstDayOfWeek = DateUtility.GetFirstDayOfWeek();

            CPDateTime monthInfoDate = CPDateTime.Create(monthInfo.Month, 1, monthInfo.Year);
            // The grid's first cell can fall in the previous month whenever the 1st isn't on the
            // locale's first weekday.
            CPDateTime firstDayOfMonth = CPDateTime.GetFirstDayOfWeekDate(monthInfoDate, firstDayOfWeek);

            drawingView.DayStrings = new CPList();
            this.Dates = new CPList();

            int todayFontSize = this.AdjustFontSize(theme.FontSizeH3);
            drawingView.MeasureText("0", theme.DrawingRegularFont, todayFontSize);
            this.HoverDayTextHeight = drawingView.MeasuredTextHeight;

            for (int i = 0; i < dayCount; i++)
            {
                CPDateTime date = null;
                if (i == 0)
                {
                    // Cell 0 stores this date object itself, while later cells get clones offset
                    // by i days, so adding to the clone never moves the first cell.
                    date = firstDayOfMonth;
                }
                else
                {
                    date = firstDayOfMonth.Clone();
                    date.Add(0, 0, i, 0, 0);
                }
                this.Dates.Add(date);

                string day = date.Day.ToString();
                drawingView.DayStrings.Add(day);
			}
			CPDateTime endMonthDate = monthInfoDate.Clone();
			// Last day of the month: for a 30-day month, the 1st plus 29 days.
			endMonthDate.Add(0, 0, (int)monthInfo.NumberOfDays - 1, 0, 0);

            CPThemeColor disabledActionTitleColor = theme.GetForegroundColorWithAlpha(theme.DisabledOpacity);
            CPThemeColor restActionTitleColor = theme.GetForegroundColorWithAlpha(theme.RestOpacity);
            int disabledActionTitleColorValue = ColorUtility.ApplyAlphaToColor(defaultAlpha, actionTitleColor);
            int accentColor = theme.AccentColor.Color;
            int selectedChangeColor = ColorUtility.ApplyAlphaToColor(disabledAlpha, accentColor);

            // find the first and last days, for dims
            this.FirstDayOfMonthIndex = -1;
            this.LastDayOfMonthIndex = -1;
            this.FirstSelectedDate = null;
            this.LastSelectedDate = null;
            bool reverseSelectionColors = drawingView.ReverseSelectionColors;
            CPDateTime now = CPDateTime.Now();
                
            for (int i = 0; i < rowCount; i++)
            {
                for (int j = 0; j < colCount; j++)
                {
                    // Row-major index with seven cells per row, so row 2, column 3 is cell 17.
                    int index = (i * 7) + j;

                    CPDateTime date = (CPDateTime)this.Dates[index];

                    // these values need to get set so we can determine the first and last visible day
                    bool isCurrentDay = IsCurrentDay(date, now);
                    // Dates before the 1st or after the last day are flagged so they can be dimmed
                    // when not selected.
                    bool preMonth = date.CompareDate(monthInfoDate) == -1;
                    bool nextMonth = date.CompareDate(endMonthDate) == 1;
                    CPMonthViewSelectedState state = drawingView.GetSelectedState(date);
                    bool isOverlapDay = state != 0;
                    // The less-than-zero guard keeps the first match, so each index is set once
                    // per Update.
                    if (this.FirstDayOfMonthIndex < 0 && CPDateTime.IsSameDay(date, monthInfoDate))
                    {
                        this.FirstDayOfMonthIndex = index;
                    }
                    if (this.LastDayOfMonthIndex < 0 && CPDateTime.IsSameDay(date, endMonthDate))
                    {
                        this.LastDayOfMonthIndex = index;
                    }

                    string dayFont = this.Font;
                    // set the our indexes, to determine closure on the hover state
                    switch (state)
                    {
                        case CPMonthViewSelectedState.IsSelected:
                            this.FirstSelectedDate = date;
                            this.LastSelectedDate = date;
                            break;
                        case CPMonthViewSelectedState.IsSelectionStart:
                            this.FirstSelectedDate = date;
                            break;
                        case CPMonthViewSelectedState.IsSelectionEnd:
                            this.LastSelectedDate = date;
                            break;
                    }

				    // Selected days and range ends are drawn at the H3 size, the same size
				    // measured for HoverDayTextHeight; all other days use the body size.
				    float fontSize = state == CPMonthViewSelectedState.IsSelected || state == CPMonthViewSelectedState.IsSelectionStart || state == CPMonthViewSelectedState.IsSelectionEnd
                        ? todayFontSize
                        : this.AdjustFontSize(theme.FontSizeBody);

				    int textColor = dayColor;
				    int color = 0;

				    // A day gets the full accent fill when it is the only selected date, is
				    // individually selected, or is the range end chosen by ReverseSelectionColors
				    // (start normally, end when reversed). Other in-range days get the dimmer
				    // accent.
				    bool needsHighlight = isOverlapDay && drawingView.IsOnlyOneDateSelected;
                    // set the highlight boolean
                    if (state == CPMonthViewSelectedState.IsSelected || (!reverseSelectionColors && state == CPMonthViewSelectedState.IsSelectionStart) || (reverseSelectionColors && state == CPMonthViewSelectedState.IsSelectionEnd))
                    {
					    needsHighlight = true;
                    }

                    bool isHighlightDay = needsHighlight;
				    // Selection outranks today: a selected today cell keeps the selection colors
				    // and is not recorded in TodayIndex.
				    if (isOverlapDay)
                    {
					    textColor = isHighlightDay ? actionTitleColor : dayColor;
					    color = isHighlightDay ? accentColor : selectedChangeColor;
				    }
                    else if (isCurrentDay)
                    {
					    dayFont = this.CurrentTheme.DrawingBoldFont;
					    this.TodayIndex = index;
					    textColor = this.CurrentTheme.AccentColorTextOnly.Color;
				    }

				    bool disabledDate = this.IsOutsideMinMaxRange(date) || this.IsDisabledDate(date);

				    // Disabled or out-of-range days override the colors chosen above. Selected
				    // ones keep a fainter accent, at half and quarter alpha, and unselected ones
				    // get the disabled foreground.
				    if (disabledDate)
                    {
					    if (isOverlapDay)
                        {
						    textColor = isHighlightDay ? actionTitleColor : this.CurrentTheme.GetForegroundColorWithAlpha(theme.RestOpacity).Color;
						    color = isHighlightDay ? ColorUtility.ApplyAlphaToColor(disabledAlpha, accentColor) : ColorUtility.ApplyAlphaToColor(altDisabledAlpha, accentColor);
					    }
                        else
                        {
						    textColor = disabledActionTitleColor.Color;
					    }
				    }
                    else if ((preMonth || nextMonth) == true && isOverlapDay == false)
                    {
					    textColor = restActionTitleColor.Color;
                    }

                    // Hover and press fills only apply to enabled, unselected cells, and the
                    // pressed color wins when the hovered cell is also the pressed one.
                    if (index == this.HoverDay && !isOverlapDay && !disabledDate)
                    {
                    	color = index == this.PressedDay
                    		? theme.DefaultInteractionColorSet.Pressed.Color
                    		: theme.DefaultInteractionColorSet.Hover.Color;
				    }

                    this.DayLeft[index] = left;
                    this.DayTop[index] = top;
                    this.DayTextColors[index] = textColor;
                    this.DayColors[index] = color;

                    string day = date.Day.ToString();
                    // Measured with the per-cell font and size chosen above, so bold today and
                    // larger selected days get their own text extents.
                    drawingView.MeasureText(day, dayFont, fontSize);
                    this.DayTextWidth[index] = drawingView.MeasuredTextWidth;
                    this.DayTextHeight[index] = drawingView.MeasuredTextHeight;

                    currentDay++;

                    left += this.CellWidth;
                }
                left = startLeft;
                top += this.CellHeight;
            }
        }

        /// <summary>
        /// Returns the first cell whose rectangle contains the point, as a zero-based index or
        /// one-based when returnValueIsIndex is false, or -1 when none does. Day mode scans
        /// NumberOfDays cells and other modes scan 12.
        /// </summary>
        public int HitTestForDay(float x, float y, bool returnValueIsIndex)
        {
            int dayCount = this.NumberOfDays;
            if (this.DisplayMode != CPMonthViewDisplayMode.Day)
            {
                dayCount = 12;
            }

            for (int i = 0; i < dayCount; i++)
            {
                if (CPMathUtility.RectContainsPoint(this.DayLeft[i], this.DayTop[i], this.CellWidth, this.CellHeight, x, y))
                {
                    int plus = returnValueIsIndex ? 0 : 1;
                    return i + plus;
                }
            }
            return -1;
        }
		/// <summary>
		/// Maps a point to the date in that cell. It returns null before Update_Day has built
		/// Dates, when no cell contains the point, and when the hit date is disabled or outside the
		/// min/max range, so callers cannot pick such a date.
		/// </summary>
		public CPDateTime HitTestForDate(float x, float y)
        {
            if (this.Dates == null)
            {
                return null;
            }

            for (int i = 0; i < CPCompactMonthView.DAY_COUNT; i++)
            {
                if (CPMathUtility.RectContainsPoint(this.DayLeft[i], this.DayTop[i], this.CellWidth, this.CellHeight, x, y))
                {
                    CPDateTime date = (CPDateTime)this.Dates[i];
                    if (this.IsOutsideMinMaxRange(date) || this.IsDisabledDate(date))
                    {
                        return null;
                    }
                    return date;
                }
            }
            return null;
        }

        /// <summary>
        /// Both bounds are inclusive: a date equal to MinDate or MaxDate is inside the range.
        /// </summary>
        public bool IsOutsideMinMaxRange(CPDateTime date)
        {
            if (this.MinDate != null &&  this.MinDate.CompareDate(date) > 0)
            {
                return true;
            }
            if (this.MaxDate != null && this.MaxDate.CompareDate(date) < 0)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Disables by weekday only: every date whose day of week is listed in DisabledDays counts
        /// as disabled.
        /// </summary>
        public bool IsDisabledDate(CPDateTime date)
        {
            return IsDisabledDay(NativeDateUtility.GetDayOfWeek(date.RawDate));
        }

        public bool IsDisabledDay(int day)
        {
            if (this.DisabledDays != null)
            {
                for (int i = 0; i < this.DisabledDays.Count; i++)
                {
                    if ((int)this.DisabledDays[i] == day)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Builds a new snapshot from this one's layout and colors, with the arrays and lists
        /// copied through ArrayUtility. The first/last day indexes and the selection dates are
        /// reset instead of copied, and HoverDay is not listed, so it keeps the constructor's -1.
        /// MinDate and MaxDate are the same references.
        /// </summary>
        public CPCompactMonthViewSnapshot Copy()
        {
            CPCompactMonthViewSnapshot result = new CPCompactMonthViewSnapshot(this.ContextId)
            {
                DayLeft = ArrayUtility.CopyNativeNumberArray(DayLeft),
                DayTop = ArrayUtility.CopyNativeNumberArray(DayTop),
                VerticalLineLeft = ArrayUtility.CopyNativeNumberArray(VerticalLineLeft),
                HorizontalLineTop = ArrayUtility.CopyNativeNumberArray(HorizontalLineTop),
                DayTextWidth = ArrayUtility.CopyNativeNumberArray(DayTextWidth),
                DayTextHeight = ArrayUtility.CopyNativeNumberArray(DayTextHeight),
                DayOfWeekTextWidth = ArrayUtility.CopyNativeNumberArray(DayOfWeekTextWidth),
                DayOfWeekTextHeight = ArrayUtility.CopyNativeNumberArray(DayOfWeekTextHeight),
                DayTextColors = ArrayUtility.CopyColorArray(this.DayTextColors),
                DayColors = ArrayUtility.CopyColorArray(this.DayColors),
                VerticalLineHeight = this.VerticalLineHeight,
                VerticalLineTop = this.VerticalLineTop,
                HorizontalLineWidth = this.HorizontalLineWidth,
                HorizontalLineLeft = this.HorizontalLineLeft,
                CellWidth = this.CellWidth,
                CellHeight = this.CellHeight,
                StrokeWidth = this.StrokeWidth,
                MonthName = this.MonthName,
                MonthFontSize = this.MonthFontSize,
                MonthTitleLeft = this.MonthTitleLeft,
                MonthTitleTop = this.MonthTitleTop,
                MonthTitleWidth = this.MonthTitleWidth,
                MonthTitleHeight = this.MonthTitleHeight,
                YearName = this.YearName,
                YearFontSize = this.YearFontSize,
                YearTitleLeft = this.YearTitleLeft,
                YearTitleTop = this.YearTitleTop,
                YearTitleWidth = this.YearTitleWidth,
                YearTitleHeight = this.YearTitleHeight,
                DayFontSize = this.DayFontSize,
                DayOfWeekFontSize = this.DayOfWeekFontSize,
                Month = this.Month,
                Year = this.Year,
                NumberOfDays = this.NumberOfDays,
                Font = this.Font,
                IsTodayMonth = this.IsTodayMonth,
                TodayIndex = this.TodayIndex,
                Padding = this.Padding,
                DisplayMode = DisplayMode,
                Dates = ArrayUtility.CopyCPList(Dates),
                FirstDayOfMonthIndex = -1,
                LastDayOfMonthIndex = -1,
                FirstSelectedDate = null,
                LastSelectedDate = null,
                MinDate = this.MinDate,
                MaxDate = this.MaxDate,
                DisabledDays = ArrayUtility.CopyCPList(DisabledDays),
                HoverDayTextHeight = this.HoverDayTextHeight,
                HeightScale = this.HeightScale
            };
            return result;
        }

        /// <summary>
        /// Blends this snapshot toward to by percent. The arrays are passed to ArrayUtility and
        /// ColorUtility together, while each scalar result is written back into to, overwriting its
        /// target value, so a second call with the same to starts from the already blended values.
        /// Text, dates, display mode and today index are not touched.
        /// </summary>
        public void Transition(CPCompactMonthViewSnapshot to, double percent)
        {
            ArrayUtility.TransitionNativeNumberArray(this.DayLeft, to.DayLeft, percent);
            ArrayUtility.TransitionNativeNumberArray(this.DayTop, to.DayTop, percent);
            ArrayUtility.TransitionNativeNumberArray(this.VerticalLineLeft, to.VerticalLineLeft, percent);
            ArrayUtility.TransitionNativeNumberArray(this.HorizontalLineTop, to.HorizontalLineTop, percent);
            ArrayUtility.TransitionNativeNumberArray(this.DayTextWidth, to.DayTextWidth, percent);
            ArrayUtility.TransitionNativeNumberArray(this.DayTextHeight, to.DayTextHeight, percent);
            ArrayUtility.TransitionNativeNumberArray(this.DayOfWeekTextWidth, to.DayOfWeekTextWidth, percent);
            ArrayUtility.TransitionNativeNumberArray(this.DayOfWeekTextHeight, to.DayOfWeekTextHeight, percent);
            ColorUtility.TransitionColorArray(this.DayTextColors, to.DayTextColors, percent);
            ColorUtility.TransitionColorArray(this.DayColors, to.DayColors, percent);
            to.VerticalLineHeight = CPMathUtility.TransitionNativeNumber(VerticalLineHeight, to.VerticalLineHeight, percent);
            to.VerticalLineTop = CPMathUtility.TransitionNativeNumber(VerticalLineTop, to.VerticalLineTop, percent);
            to.HorizontalLineWidth = CPMathUtility.TransitionNativeNumber(HorizontalLineWidth, to.HorizontalLineWidth, percent);
            to.HorizontalLineLeft = CPMathUtility.TransitionNativeNumber(HorizontalLineLeft, to.HorizontalLineLeft, percent);
            to.CellWidth = CPMathUtility.TransitionNativeNumber(CellWidth, to.CellWidth, percent);
            to.CellHeight = CPMathUtility.TransitionNativeNumber(CellHeight, to.CellHeight, percent);
            to.StrokeWidth = CPMathUtility.TransitionNativeNumber(this.StrokeWidth, to.StrokeWidth, percent);
            to.MonthFontSize = CPMathUtility.TransitionNativeNumber(this.MonthFontSize, to.MonthFontSize, percent);
            to.MonthTitleLeft = CPMathUtility.TransitionNativeNumber(this.MonthTitleLeft, to.MonthTitleLeft, percent);
            to.MonthTitleTop = CPMathUtility.TransitionNativeNumber(this.MonthTitleTop, to.MonthTitleTop, percent);
            to.MonthTitleWidth = CPMathUtility.TransitionNativeNumber(this.MonthTitleWidth, to.MonthTitleWidth, percent);
            to.MonthTitleHeight = CPMathUtility.TransitionNativeNumber(this.MonthTitleHeight, to.MonthTitleHeight, percent);
            to.YearFontSize = CPMathUtility.TransitionNativeNumber(this.YearFontSize, to.YearFontSize, percent);
            to.YearTitleLeft = CPMathUtility.TransitionNativeNumber(this.YearTitleLeft, to.YearTitleLeft, percent);
            to.YearTitleTop = CPMathUtility.TransitionNativeNumber(this.YearTitleTop, to.YearTitleTop, percent);
            to.YearTitleWidth = CPMathUtility.TransitionNativeNumber(this.YearTitleWidth, to.YearTitleWidth, percent);
            to.YearTitleHeight = CPMathUtility.TransitionNativeNumber(this.YearTitleHeight, to.YearTitleHeight, percent);
            to.DayFontSize = CPMathUtility.TransitionNativeNumber(this.DayFontSize, to.DayFontSize, percent);
            to.DayOfWeekFontSize = CPMathUtility.TransitionNativeNumber(this.DayOfWeekFontSize, to.DayOfWeekFontSize, percent);
            to.Padding = CPMathUtility.TransitionNativeNumber(this.Padding, to.Padding, percent);
            // HeightScale is blended as a double, so scaling that is read later from to follows
            // the animation too.
            to.HeightScale = CPMathUtility.TransitionDouble(HeightScale, to.HeightScale, percent);
        }
    }
}
