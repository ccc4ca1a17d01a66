/*
 * Draws a compact calendar that shows a grid of days, months or years, depending on the
 * DisplayMode of its snapshot. Layout, colors and hover state live in a
 * CPCompactMonthViewSnapshot, which UpdateSnapshot or SizeChanged rebuild from CurrentMonth and
 * the view size. Draw gets that snapshot through ResolveDrawingInfo and hands it to DrawDays,
 * DrawMonths or DrawYears. Navigation methods work out a target month and year and pass them to
 * AnimateToMonth, which builds a target snapshot. Tick then blends from the old snapshot toward
 * the target on each frame, and AnimationComplete raises MonthChanged. GetSelectedState reads
 * FirstSelectedDate and LastSelectedDate while the day cells are drawn.
 */
using System;

namespace Infragistics
{
    public class CPCompactMonthDrawingView : AnimatableDrawingView
    {
        /// <summary>
        /// Month being shown. Navigation methods read its Month and Year, so it must be set before
        /// any of them is called. UpdateSnapshot, SizeChanged and DrawYears also read it.
        /// </summary>
        public CPMonthInfo CurrentMonth;
        /// <summary>
        /// Start of the selection. While it has no value, GetSelectedState reports every date as
        /// not selected.
        /// </summary>
        public CPDateTime FirstSelectedDate;
        /// <summary>
        /// End of the selection. GetSelectedState fills it with a clone of FirstSelectedDate when
        /// it has no value.
        /// </summary>
        public CPDateTime LastSelectedDate;
        /// <summary>
        /// Live layout and color data drawn on the next render. Tick replaces it on every animation
        /// frame, and CopyTo replaces it on the target view.
        /// </summary>
        public CPCompactMonthViewSnapshot Snapshot;
        /// <summary>
        /// Raised right after a non-animated SetMonth, and from AnimationComplete when a month
        /// transition ends.
        /// </summary>
        public ExecutionBlock MonthChanged;
        /// <summary>
        /// Labels for the day cells, read in step with the snapshot's DayLeft, DayTop,
        /// DayTextWidth, DayColors and Dates arrays. Its Count decides how many cells DrawDays
        /// draws.
        /// </summary>
        public CPList DayStrings;
        bool _supportsRangeSelection = false;
        bool _reverseSelectionColors = false;
        bool _showTodayAndClearButtons = false;

        /// <summary>
        /// Unscaled height that DrawDays adds below MonthTitleTop, through AdjustSize, to find
        /// where the weekday header row begins.
        /// </summary>
        public double YearMonthButtonHeight = 0;
        /// <summary>
        /// Kept on the view as well as on the snapshot, so that the fresh target snapshot built in
        /// AnimateToMonth gets the same padding.
        /// </summary>
        internal double _horizontalPadding = 0;
        /// <summary>
        /// Start and end snapshots of the running transition. Only AnimateToMonth assigns them, so
        /// Tick depends on it having been called first.
        /// </summary>
        CPCompactMonthViewSnapshot _from = null;
        CPCompactMonthViewSnapshot _to = null;

        /// <summary>
        /// Forwards to Snapshot, so the value follows whichever snapshot is live. AnimateToMonth
        /// copies it into the target so it survives a transition.
        /// </summary>
        public double HeightScale
        {
            get
            {
                return Snapshot.HeightScale;
            }
            set
            {
                Snapshot.HeightScale = value;
            }
        }

        /// <summary>
        /// The snapshot is created here so that HorizontalPadding, SetMinMaxRange and
        /// SetDisabledDays have an object to write to.
        /// </summary>
        public CPCompactMonthDrawingView(string contextId): base(contextId)
        {

            FirstSelectedDate = null;
            LastSelectedDate = null;
            Snapshot = new CPCompactMonthViewSnapshot(contextId);

        }
        internal double HorizontalPadding
        {
            get
            {
                return _horizontalPadding;
            }
            set
            {
                _horizontalPadding = value;

                // Snapshot is a public field that can be replaced, so the padding is passed on
                // only when a snapshot is present.
                if (Snapshot != null)
                {
                    Snapshot.HorizontalPadding = value;
                }
            }
        }
        /// <summary>
        /// Only stores the bounds on the live snapshot; nothing is rebuilt or redrawn here.
        /// AnimateToMonth carries them over to the next snapshot.
        /// </summary>
        public void SetMinMaxRange(CPDateTime min, CPDateTime max)
        {

            if (Snapshot == null) return;

            Snapshot.MinDate = min;
            Snapshot.MaxDate = max;

        }
        /// <summary>
        /// Stored on the live snapshot without a redraw. DrawDays asks the snapshot's IsDisabledDay
        /// to dim weekday headers.
        /// </summary>
        public void SetDisabledDays(CPList disabledDays)
        {

            if (Snapshot == null) return;

            Snapshot.DisabledDays = disabledDays;

        }
        /// <summary>
        /// True when both selection ends fall on the same calendar day, as judged by
        /// CPDateTime.IsSameDay.
        /// </summary>
        public bool IsOnlyOneDateSelected
        {

            get
            {
                return CPDateTime.IsSameDay(FirstSelectedDate, LastSelectedDate);
            }

        }
        public bool SupportsRangeSelection
        {

            get
            {
                return _supportsRangeSelection;
            }
            set
            {
                _supportsRangeSelection = value;
            }
        }
        public bool ShowTodayAndClearButtons
        {

            get
            {
                return _showTodayAndClearButtons;
            }
            set
            {
                _showTodayAndClearButtons = value;
            }
        }
        public bool ReverseSelectionColors
        {

            get
            {
                return _reverseSelectionColors;
            }
            set
            {
                _reverseSelectionColors = value;
            }
        }

        public override bool SupportsGlyphs
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Always false, so DrawDays skips its gridline block, while DrawMonths and DrawYears draw
        /// their lines unconditionally.
        /// </summary>
        bool ShowGridlines
        {
            get
            {
                return false;
            }
        }



        /// <summary>
        /// Copies the month, the selection-mode flags, the button height and the padding. The
        /// target then gets its own copy of the snapshot and recomputes its layout with its own
        /// width and height. Selection dates, DayStrings, MonthChanged and ShowTodayAndClearButtons
        /// are not copied.
        /// </summary>
        internal void CopyTo(CPCompactMonthDrawingView dv)
        {

            dv.CurrentMonth = CurrentMonth;
            dv.SupportsRangeSelection = SupportsRangeSelection;
            dv.ReverseSelectionColors = ReverseSelectionColors;
            dv.YearMonthButtonHeight = YearMonthButtonHeight;
            dv.HorizontalPadding = HorizontalPadding;
            dv.Snapshot = Snapshot.Copy();
            dv.UpdateSnapshot();

        }

        /// <summary>
        /// Multiplies the theme value by 1000; a theme duration of 0.25 gives 250.
        /// </summary>
        public override double AnimationDuration()
        {

            return CurrentTheme.AnimationDuration * 1000.0;
        }

        public override void AnimationComplete()
        {

            if (MonthChanged != null)
                MonthChanged();

        }

        /// <summary>
        /// Each frame starts from a new copy of the target snapshot rather than the previous
        /// frame's result. That copy and the progress are passed to _from.Transition, and the
        /// result is then rendered.
        /// </summary>
        public override void Tick(double percent)
        {

            Snapshot = _to.Copy();
            _from.Transition(Snapshot, percent);
            Render(false);

        }

        /// <summary>
        /// Keeps the month and adds one year, e.g. month 3 of year 10 becomes month 3 of year 11,
        /// then animates.
        /// </summary>
        public void NextYear()
        {

            int month = CurrentMonth.Month;
            int year = CurrentMonth.Year + 1;


            AnimateToMonth(month, year);


        }

        /// <summary>
        /// Same month, ten years ahead; year 10 becomes year 20.
        /// </summary>
        public void NextDecade()
        {

            int month = CurrentMonth.Month;
            int year = CurrentMonth.Year + 10;


            AnimateToMonth(month, year);


        }

        /// <summary>
        /// On the animated path MonthChanged is raised later by AnimationComplete. Otherwise the
        /// month is resolved, the snapshot rebuilt at the current size, the view redrawn and
        /// MonthChanged raised at once.
        /// </summary>
        public void SetMonth(int month, int year, bool animate)
        {

            if(animate)
            {
                AnimateToMonth(month, year);
                return;
            }
            CurrentMonth = NativeDateUtility.ResolveMonthInfo(month, year);

            UpdateSnapshot();

            Render(false);
            if (MonthChanged != null) MonthChanged();


        }
        /// <summary>
        /// CurrentMonth is switched at once, before any frame is drawn, so DrawYears and any reader
        /// of CurrentMonth already see the target month while the animation is still running. The
        /// new snapshot keeps the current display mode, disabled days, min/max dates, height scale and
        /// horizontal padding, so only the month content changes during the transition.
        /// </summary>
        void AnimateToMonth(int month, int year)
        {

            CurrentMonth = NativeDateUtility.ResolveMonthInfo(month, year);


            // The live snapshot becomes the start frame. The target starts empty and receives only
            // the settings listed below before its layout is computed.
            _from = Snapshot;
            _to = new CPCompactMonthViewSnapshot(ContextId);
            _to.DisplayMode = _from.DisplayMode;
            _to.DisabledDays = _from.DisabledDays;
            _to.HeightScale = HeightScale;
            _to.MinDate = _from.MinDate;
            _to.MaxDate = _from.MaxDate;
            _to.HorizontalPadding = _horizontalPadding;

            // Lays out the target for the new CurrentMonth at the view's current size.
            _to.Update(CurrentMonth, this, CurrentWidth, CurrentHeight);

            StartWhereWeLeftOff();

        }

        /// <summary>
        /// Steps back one month and wraps January into December of the previous year: month 1 of
        /// year 5 gives month 0, which becomes month 12 of year 4.
        /// </summary>
        public void PreviousMonth()
        {

            int month = CurrentMonth.Month - 1;
            int year = CurrentMonth.Year;
            if (month == 0)
            {
                month = 12; year--;
            }




            AnimateToMonth(month, year);


        }

        /// <summary>
        /// The year is clamped at 1, so year 1 stays year 1 and only the animation runs.
        /// </summary>
        public void PreviousYear()
        {

            int month = CurrentMonth.Month;
            int year = Math.Max(1, CurrentMonth.Year - 1);


            AnimateToMonth(month, year);


        }

        /// <summary>
        /// Ten years back, clamped at 1: year 7 gives -3, which becomes 1.
        /// </summary>
        public void PreviousDecade()
        {

            int month = CurrentMonth.Month;
            int year = Math.Max(1, CurrentMonth.Year - 10);


            AnimateToMonth(month, year);


        }

        /// <summary>
        /// info is the snapshot returned by ResolveDrawingInfo. Drawing is clipped to the view
        /// bounds. A null snapshot or any other display mode draws nothing beyond the base class.
        /// </summary>
        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {

            base.Draw(canvas, w, h, info);



            CPTheme theme = CurrentTheme;



            // Theme foreground at rest opacity. It is passed on as minorColor for weekday headers
            // and gridlines; cells use their own snapshot colors.
            int textColor = theme.GetForegroundColorWithAlpha(theme.RestOpacity).Color;

            CPCompactMonthViewSnapshot snapInfo = (CPCompactMonthViewSnapshot)info;

            ClipCanvas(canvas, 0, 0, (float)w, (float)h);

            if (snapInfo != null)
            {
                if (snapInfo.DisplayMode == CPMonthViewDisplayMode.Day)
                {
                    DrawDays(snapInfo, canvas, textColor);

                }
                else if (snapInfo.DisplayMode == CPMonthViewDisplayMode.Month)
                {

                    DrawMonths(snapInfo, canvas, textColor);


                }
                else if (snapInfo.DisplayMode == CPMonthViewDisplayMode.Year)
                {

                    DrawYears(snapInfo, canvas, textColor);

                }
            }


        }

        /// <summary>
        /// A scale of 0 or 1 leaves the value as it is; otherwise it is multiplied, e.g. 0.5 turns
        /// 20 into 10.
        /// </summary>
        private float AdjustSize(double val)
        {
            if (HeightScale == 0 || HeightScale == 1.0) return (float)val;
            return (float)(HeightScale * val);
        }

        /// <summary>
        /// The scaled size is truncated to an int and capped at the original, so this can only
        /// shrink a font and never enlarge it.
        /// </summary>
        private float AdjustFontSize(int val)
        {
            if (HeightScale == 0 || HeightScale == 1.0) return val;
            return (float)Math.Min(val, (int)(HeightScale * CPCompactMonthView.FontSizeScaleOffset * val));
        }

        /// <summary>
        /// Draws a header row of weekday names, then one cell per DayStrings entry with an optional
        /// circle behind the number.
        /// </summary>
        void DrawDays(CPCompactMonthViewSnapshot snapInfo, CanvasContext canvas, int minorColor)
        {
            CPTheme theme = CurrentTheme;

            int disabledColor = theme.GetForegroundColorWithAlpha(theme.DisabledOpacity).Color;

            int firstDayOfWeek = DateUtility.GetFirstDayOfWeek();

            // The names come rotated to begin at the locale's first weekday. Header i is therefore
            // weekday (i + firstDayOfWeek) % 7; with a first day of 1, i = 6 gives 0.
            CPList dayOfWeekNames = DateUtility.GetDayOfWeekNames(firstDayOfWeek, true);

            // Bottom of the title area: title top plus the scaled button height plus scaled
            // padding. topPadding is the gap from there to the first horizontal line, and headers
            // are centred vertically in it.
            float monthTitleHeight = snapInfo.MonthTitleTop + AdjustSize(YearMonthButtonHeight) + AdjustSize(theme.Padding10);

            float topPadding = snapInfo.HorizontalLineTop[0] - monthTitleHeight;

            // Headers start at the first vertical line and move right by CellWidth for each
            // column.
            float leftPadding = snapInfo.VerticalLineLeft[0];

            for (int i = 0; i < 7; i++)
            {

                string dayOfWeek = (string)dayOfWeekNames[i];
                int color = minorColor;
                if (snapInfo.IsDisabledDay((i + firstDayOfWeek) % 7))
                {
                    color = disabledColor;
                }

                dayOfWeek = dayOfWeek.ToUpper();

                float widthText = snapInfo.DayOfWeekTextWidth[i];
                float heightText = snapInfo.DayOfWeekTextHeight[0];



                DrawText(canvas, dayOfWeek, leftPadding + snapInfo.CellWidth / 2f - widthText / 2f, monthTitleHeight + topPadding / 2f - heightText / 2f, widthText, heightText, color, snapInfo.Font, snapInfo.DayOfWeekFontSize);

                leftPadding += snapInfo.CellWidth;

            }


            for (int i = 0; i < DayStrings.Count; i++)
            {

                var font = snapInfo.Font;
                // The cell at TodayIndex is drawn with the theme's bold font.
                if (snapInfo.TodayIndex == i)
                {

                    font = CurrentTheme.DrawingBoldFont;

                }

                float used_cellWidth = snapInfo.CellWidth;
                float used_cellHeight = snapInfo.CellHeight;
                // Body size is the default; start, end and single-selected days switch to the H3
                // size below.
                float used_fontSize = AdjustFontSize(theme.FontSizeBody);;

                float used_day_left = snapInfo.DayLeft[i];
                float used_day_top = snapInfo.DayTop[i];
                float used_dayTextWidth = snapInfo.DayTextWidth[i];
                float used_dayTextHeight = snapInfo.DayTextHeight[i];

                bool isHoverDay = i == snapInfo.HoverDay;
                bool isPressedDay = i == snapInfo.PressedDay;
                float hoverDayTextHeight = snapInfo.HoverDayTextHeight;
                float hoverRatio = 7f / 8f;

                float circleCenterX = used_day_left + used_cellWidth / 2;
                float circleCenterY = used_day_top + used_cellHeight / 2;

                string used_dayString = (string)DayStrings[i];
                int used_textColor = snapInfo.DayTextColors[i];
                int used_dayColor = snapInfo.DayColors[i];

                var d = (CPDateTime)snapInfo.Dates[i];

                CPMonthViewSelectedState s = GetSelectedState(d);

                // Circle size is 7/8 of the text height, using the larger hover height when the
                // cell is hovered or pressed; a height of 16 gives 14.
                float used_circleSize = isHoverDay || isPressedDay ? (float)(hoverDayTextHeight * hoverRatio) : (float)(used_dayTextHeight * hoverRatio);

                // In-between and unselected days keep the body font size.
                switch (s)
                {
                    case CPMonthViewSelectedState.IsSelectionStart:
                    case CPMonthViewSelectedState.IsSelectionEnd:
                    case CPMonthViewSelectedState.IsSelected:
                        
                        used_fontSize = AdjustFontSize(theme.FontSizeH3);
                        break;


                }
                // A day color of 0 means no background circle is drawn.
                if (used_dayColor != 0)
                {

                    DrawCircle(canvas, circleCenterX, circleCenterY, used_circleSize, used_dayColor, 0, 0f);

                }
                // Text is centred in its cell: left + CellWidth/2 - textWidth/2, e.g. cell width
                // 40 and text width 12 start at left + 14.
                DrawText(canvas, used_dayString, used_day_left + snapInfo.CellWidth / 2f - used_dayTextWidth / 2f, used_day_top + snapInfo.CellHeight / 2f - used_dayTextHeight / 2f, used_dayTextWidth, used_dayTextHeight, used_textColor, font, used_fontSize);
            }

            if (ShowGridlines)
            {

                int horizLineCount = snapInfo.HorizontalLineTop.Length;
                var left = snapInfo.HorizontalLineLeft;
                var right = left + snapInfo.HorizontalLineWidth;

                for (int i = 0; i < horizLineCount; i++)
                {

                    float y = snapInfo.HorizontalLineTop[i];
                    DrawLine(canvas, left, y, right, y, minorColor, snapInfo.StrokeWidth);
                }

                int vertLineCount = snapInfo.VerticalLineLeft.Length;
                var top = snapInfo.VerticalLineTop;
                var bottom = top + snapInfo.VerticalLineHeight;

                for (int i = 0; i < vertLineCount; i++)
                {

                    float x = snapInfo.VerticalLineLeft[i];
                    DrawLine(canvas, x, top, x, bottom, minorColor, snapInfo.StrokeWidth);
                }

            }
        }

        /// <summary>
        /// Draws twelve cells labelled with short month names, using snapshot indices 0 to 11.
        /// Gridlines are always drawn.
        /// </summary>
        void DrawMonths(CPCompactMonthViewSnapshot snapInfo, CanvasContext canvas, int minorColor)
        {

            var months = NativeDateUtility.GetMonthShortNames();


            for (int i = 0; i < 12; i++)
            {

                var font = snapInfo.Font;
                if (snapInfo.TodayIndex == i)
                {

                    font = CurrentTheme.DrawingBoldFont;

                }

                float used_day_left = snapInfo.DayLeft[i];
                float used_day_top = snapInfo.DayTop[i];
                float used_dayTextWidth = snapInfo.DayTextWidth[i];
                float used_dayTextHeight = snapInfo.DayTextHeight[i];

                string used_dayString = (string)months[i];
                int used_textColor = snapInfo.DayTextColors[i];
                int used_dayColor = snapInfo.DayColors[i];
                if (used_dayColor != 0)
                {
                    // Highlights are inset by 3 on each side, so a cell 60 wide gets a rectangle
                    // 54 wide.
                    var offset = 3f;

                    DrawRoundedRect(canvas, used_day_left + offset, used_day_top + offset, (snapInfo.CellWidth - (offset * 2f)), (float)(snapInfo.CellHeight - (offset * 2)), CurrentTheme.ItemCornerRadius, used_dayColor, 0, 0);

                }
                DrawText(canvas, used_dayString, used_day_left + snapInfo.CellWidth / 2f - used_dayTextWidth / 2f, used_day_top + snapInfo.CellHeight / 2f - used_dayTextHeight / 2f, used_dayTextWidth, used_dayTextHeight, used_textColor, font, snapInfo.DayFontSize);
            }
            int horizLineCount = snapInfo.HorizontalLineTop.Length;
            var left = snapInfo.HorizontalLineLeft;
            var right = left + snapInfo.HorizontalLineWidth;

            for (int i = 0; i < horizLineCount; i++)
            {

                float y = snapInfo.HorizontalLineTop[i];
                DrawLine(canvas, left, y, right, y, minorColor, snapInfo.StrokeWidth);
            }

            int vertLineCount = snapInfo.VerticalLineLeft.Length;
            var top = snapInfo.VerticalLineTop;
            var bottom = top + snapInfo.VerticalLineHeight;

            for (int i = 0; i < vertLineCount; i++)
            {

                float x = snapInfo.VerticalLineLeft[i];
                DrawLine(canvas, x, top, x, bottom, minorColor, snapInfo.StrokeWidth);
            }
        }
        void DrawYears(CPCompactMonthViewSnapshot snapInfo, CanvasContext canvas, int minorColor)
        {

            // Twelve labels generated from CurrentMonth.Year, laid out like DrawMonths with the
            // same inset highlights and gridlines.
            var years = DateUtility.YearStrings(CurrentMonth.Year, 12);


            for (int i = 0; i < 12; i++)
            {

                var font = snapInfo.Font;
                if (snapInfo.TodayIndex == i)
                {

                    font = CurrentTheme.DrawingBoldFont;

                }

                float used_day_left = snapInfo.DayLeft[i];
                float used_day_top = snapInfo.DayTop[i];
                float used_dayTextWidth = snapInfo.DayTextWidth[i];
                float used_dayTextHeight = snapInfo.DayTextHeight[i];

                string used_dayString = (string)years[i];
                int used_textColor = snapInfo.DayTextColors[i];
                int used_dayColor = snapInfo.DayColors[i];
                if (used_dayColor != 0)
                {
                    var offset = 3f;

                    DrawRoundedRect(canvas, used_day_left + offset, used_day_top + offset, (snapInfo.CellWidth - (offset * 2f)), (float)(snapInfo.CellHeight - (offset * 2)), CurrentTheme.ItemCornerRadius, used_dayColor, 0, 0);

                }
                DrawText(canvas, used_dayString, used_day_left + snapInfo.CellWidth / 2f - used_dayTextWidth / 2f, used_day_top + snapInfo.CellHeight / 2f - used_dayTextHeight / 2f, used_dayTextWidth, used_dayTextHeight, used_textColor, font, snapInfo.DayFontSize);
            }
            int horizLineCount = snapInfo.HorizontalLineTop.Length;
            var left = snapInfo.HorizontalLineLeft;
            var right = left + snapInfo.HorizontalLineWidth;

            for (int i = 0; i < horizLineCount; i++)
            {

                float y = snapInfo.HorizontalLineTop[i];
                DrawLine(canvas, left, y, right, y, minorColor, snapInfo.StrokeWidth);
            }

            int vertLineCount = snapInfo.VerticalLineLeft.Length;
            var top = snapInfo.VerticalLineTop;
            var bottom = top + snapInfo.VerticalLineHeight;

            for (int i = 0; i < vertLineCount; i++)
            {

                float x = snapInfo.VerticalLineLeft[i];
                DrawLine(canvas, x, top, x, bottom, minorColor, snapInfo.StrokeWidth);
            }
        }

        /// <summary>
        /// Returns the live snapshot, which Draw casts back to CPCompactMonthViewSnapshot.
        /// </summary>
        public override object ResolveDrawingInfo()
        {

            return Snapshot;
        }

        /// <summary>
        /// Rebuilds the layout for CurrentMonth at the current size; CurrentMonth must be set
        /// first.
        /// </summary>
        public void UpdateSnapshot()
        {

            Snapshot.Update(CurrentMonth, this, CurrentWidth, CurrentHeight);

        }


        /// <summary>
        /// The snapshot is rebuilt at the new size before the base class handles the change, so the
        /// layout already matches the new size by then.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            Snapshot.Update(CurrentMonth, this, w, h);

            base.SizeChanged(w, h);

        }


        /// <summary>
        /// Returns NotSelected when the first date has no value. Otherwise it may fill
        /// LastSelectedDate, so the getter can change state. In range mode the start match is
        /// checked first, so a one-day range reports IsSelectionStart. Between means strictly after
        /// the start and before the end: with start day 3, end day 7 and date 5, res1 is 1 and res2
        /// is -1. In single mode only the first date counts.
        /// </summary>
        public CPMonthViewSelectedState GetSelectedState(CPDateTime date)
        {

            if (!CPDateRangePicker.HasValue(FirstSelectedDate))
            {
                return CPMonthViewSelectedState.NotSelected;
            }
            CPDateTime start = FirstSelectedDate;
            if (!CPDateRangePicker.HasValue(LastSelectedDate))
            {
                LastSelectedDate = FirstSelectedDate.Clone();
            }
            CPDateTime end = LastSelectedDate;

            if (SupportsRangeSelection)
            {

                if (CPDateTime.IsSameDay(date, start))
                {
                    return CPMonthViewSelectedState.IsSelectionStart;
                }
                else if (CPDateTime.IsSameDay(date, end))
                {
                    return CPMonthViewSelectedState.IsSelectionEnd;
                }

                int res1 = date.CompareDate(start);
                int res2 = date.CompareDate(end);

                if (res1 == 1 && res2 == -1)
                {
                    return CPMonthViewSelectedState.IsBetweenSelectionStartAndEnd;
                }

                return CPMonthViewSelectedState.NotSelected;

            }
            else
            {

                bool sameDay = CPDateTime.IsSameDay(start, date);

                if (sameDay == false) return CPMonthViewSelectedState.NotSelected;

                return CPMonthViewSelectedState.IsSelected;

            }



        }

    }
}
