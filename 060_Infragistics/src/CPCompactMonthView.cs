/*
 * Renders a compact calendar of 6 rows by 7 columns that switches between day, month and year
 * grids and takes single-date or date-range picks. The control stacks two drawing views, a
 * transparent hit-test view and navigation, title, Clear and Today buttons, and it relays pointer
 * events to the main drawing view's snapshot. Month steps slide the new month in while a copy of
 * the old month slides out, driven by _animationPhase, which SizeChanged reads to place both
 * drawing views. Picked dates stay on the drawing view, are reported through DateSelected or
 * DateRangeSelected, and then close the popup registered with SetPopupId.
 */
using System;

namespace Infragistics
{
    public class CPCompactMonthView : CPViewBase
    {
        private CPIconButton _nextButton;
        private CPIconButton _prevButton;
        private CPIconLabelButton _clearButton;
        private CPIconLabelButton _todayButton;
        private CPIconLabelButton _yearMonthButton;
        /// <summary>
        /// Transparent layer on top of the drawing views that routes clicks, moves, pointer-down
        /// and pointer-up to Clicked, Moved, OnPointerDown and OnPointerUp.
        /// </summary>
        private CPInteractionView _hitTestView;
        private CPCompactMonthDrawingView _drawingView;
        /// <summary>
        /// Holds a rendered copy of the outgoing month while a month step animates; otherwise
        /// hidden.
        /// </summary>
        internal CPCompactMonthDrawingView _drawingViewForAnimation;
        private bool _reverseSelectionColors;
        private CPDateTimeBlock _dateSelected;
        /// <summary>
        /// Only one of _dateSelected and _dateRangeSelected is set at a time; each property setter
        /// clears the other.
        /// </summary>
        private DoubleCPDateTimeBlock _dateRangeSelected;
        public ExecutionBlock DateCleared;
        /// <summary>
        /// Animation state read by SizeChanged to choose the x offsets of the two drawing views;
        /// NextOrPreviousMonth ignores new month steps unless it is NotAnimating.
        /// </summary>
        private CPCompactMonthViewAnimation _animationPhase;
        private bool _isSelectingStartDate;
        /// <summary>
        /// Left and right inset of the previous/next and Clear/Today buttons; it is also passed to
        /// both drawing views and added twice in GetCalculatedWidth.
        /// </summary>
        private double _horizontalPadding;
        /// <summary>
        /// Id of the popup that hosts this calendar; it is set back to null when that popup closes,
        /// so ClosePopup then does nothing.
        /// </summary>
        private string _popupId;
        public static int ROW_COUNT = 6;
        public static int COL_COUNT = 7;
        /// <summary>
        /// 6 rows times 7 columns gives 42 day cells.
        /// </summary>
        public static int DAY_COUNT = ROW_COUNT * COL_COUNT;
        /// <summary>
        /// Multiplier in AdjustButtonScale that lets button text shrink less than the layout scale,
        /// up to the theme's body size.
        /// </summary>
        public static double FontSizeScaleOffset = 1.3;

        private bool _showTodayAndClearButtons = true;

        public CPCompactMonthView(string contextId) : this(contextId, true, true) {
        }

        /// <summary>
        /// Builds the child views in z-order: main drawing view, animation copy, hit-test view,
        /// then the buttons. SetMonth runs last because it calls MonthChanged, which touches
        /// _todayButton and _yearMonthButton, so all buttons must exist first.
        /// </summary>
        public CPCompactMonthView(string contextId, bool showTodayAndClearButtons, bool useHorizontalPadding) : base(contextId)
        {
            if (useHorizontalPadding) {
                _horizontalPadding = this.ThemeManager.Theme(contextId).Padding20;
            }
            else {
                _horizontalPadding = 0;
            }
            _animationPhase = CPCompactMonthViewAnimation.NotAnimating;
            _showTodayAndClearButtons = showTodayAndClearButtons;
            this.ClipToBounds = true;
			CPTheme theme = Theme;
            this.SetBackgroundColor(theme.ItemBackgroundColor.Native);

			// The main drawing view reports month changes back here so the Today button and title
			// text can be updated.
			_drawingView = new CPCompactMonthDrawingView(this.ContextId);
            _drawingView.ShowTodayAndClearButtons=_showTodayAndClearButtons;
            _drawingView.HorizontalPadding=_horizontalPadding;
            _drawingView.MonthChanged = () =>{
                this.MonthChanged();
            };
            this.AddSubview(_drawingView);

            _drawingViewForAnimation = new CPCompactMonthDrawingView(this.ContextId);
            _drawingViewForAnimation.IsHidden = true;
            _drawingViewForAnimation.HorizontalPadding=_horizontalPadding;

            this.AddSubview(_drawingViewForAnimation);

            // The four callbacks are, in order, click, move, pointer-down and pointer-up.
            _hitTestView = new CPCompactMonthInteractiveView(this.ContextId, (double x, double y) => {
                this.Clicked(x, y);
            }, (double x, double y) => {
                this.Moved(x, y);
            }, (double x, double y) => {
                this.OnPointerDown(x, y);
            }, (double x, double y) => {
                this.OnPointerUp(x, y);
            });
            this.AddSubview(_hitTestView);

            _nextButton = new CPIconButton(this.ContextId, this.SizingGuideSmall, CPIconButtonStyle.Standard);
			_nextButton.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());
            _nextButton.AddClickHandler((double x, double y)=> {
                this.Next();
            });
            this.AddSubview(_nextButton);

            _prevButton = new CPIconButton(this.ContextId, this.SizingGuideSmall, CPIconButtonStyle.Standard);
			// The previous button reuses the right-arrow icon turned 180 degrees.
			_prevButton.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());
            _prevButton.SetIconRotation(180, false);
            _prevButton.AddClickHandler((double x, double y)=> {
                this.Prev();
            });
            this.AddSubview(_prevButton);

            _yearMonthButton = new CPIconLabelButton(this.ContextId, this.SizingGuideMedium, CPIconButtonStyle.Standard, true);
            _yearMonthButton.SetCornerRadius(this.Theme.ItemCornerRadius);
            _yearMonthButton.SetFont(this.Theme.RegularFont);
            _yearMonthButton.AddClickHandler((double x, double y)=> {
                this.ShowMonthYearPicker();
                this.UpdateYearMonthText();
            });
		    this.AddSubview(_yearMonthButton);
            // The title button's measured height is given to the drawing view; the same value is
            // later used to lay out the title and to center the arrow buttons on it.
            _yearMonthButton.CalculateSizeToFit();
            _drawingView.YearMonthButtonHeight = _yearMonthButton.GetCalculatedHeight();

            _clearButton = new CPIconLabelButton(this.ContextId, this.SizingGuideMedium, CPIconButtonStyle.Standard);
            _clearButton.SetText("Clear");
		    _clearButton.AddClickHandler((double x, double y)=> {
                this.ClearDateRange();
		    });
            this.AddSubview(_clearButton);

            _todayButton = new CPIconLabelButton(this.ContextId, this.SizingGuideMedium, CPIconButtonStyle.Standard);
            _todayButton.SetText("Today");
            // Starts hidden; MonthChanged and SizeChanged show it only while the displayed month
            // is not today's month.
            _todayButton.IsHidden = true;
		    _todayButton.AddClickHandler((double x, double y)=> {
			    this.Today();
            });
            this.AddSubview(_todayButton);

            SetMonth(DateUtility.Now(), false);
        }

        /// <summary>
        /// true means the next click sets the range start and normal colors are used; false means
        /// it sets the range end and selection colors are reversed.
        /// </summary>
        internal void SetSelectionMode(bool start) {
            _isSelectingStartDate = start;
            this.ReverseSelectionColors=!start;
        }

        internal bool IsSelectingStartDate {
            get {
                return _isSelectingStartDate;
            }
        }

        public void SetMinMaxRange(CPDateTime min, CPDateTime max) {
            if (_drawingView == null) {
                return;
            }
            _drawingView.SetMinMaxRange(min, max);
        }

        /// <summary>
        /// true when either a minimum or a maximum date is set on the drawing view's snapshot.
        /// </summary>
        public bool HasMinMaxRange {
            get {
                return (_drawingView.Snapshot.MinDate != null) || (_drawingView.Snapshot.MaxDate != null);
            }
        }

        public void SetDisabledDays(CPList disabledDays) {
            if (_drawingView == null) {
                return;
            }
            _drawingView.SetDisabledDays(disabledDays);
        }

        /// <summary>
        /// Mirrors the flag onto the main drawing view, which does the drawing.
        /// </summary>
        bool ReverseSelectionColors {
            get {
                return _reverseSelectionColors;
            }
            set {
                _reverseSelectionColors = value;
                _drawingView.ReverseSelectionColors = value;
            }
        }

        /// <summary>
        /// Setting a single-date handler removes any range handler and turns range selection off in
        /// the drawing view. Clicked checks this handler before the range handler.
        /// </summary>
        public CPDateTimeBlock DateSelected {
            get {
                return _dateSelected;
            }
            set {
                _dateRangeSelected = null;
                _dateSelected = value;
                _drawingView.SupportsRangeSelection=false;
            }
        }

        /// <summary>
        /// Setting a range handler removes any single-date handler and turns range selection on in
        /// the drawing view.
        /// </summary>
        public DoubleCPDateTimeBlock DateRangeSelected {
            get {
                return _dateRangeSelected;
            }
            set {
                _dateSelected = null;
                _dateRangeSelected = value;
                _drawingView.SupportsRangeSelection=true;
            }
        }

        string SizingGuideSmall {
            get {
                return CPTheme.ButtonGuideStyleSmall;
            }
        }

        string SizingGuideMedium {
            get {
                return CPTheme.ButtonGuideStyleMedium;
            }
        }

        CPTheme Theme {
            get {
                return this.CurrentTheme;
            }
        }

        public override string AccessibilityName { 
            get { return base.Name; }
            // The setter stores nothing here; it derives a name for each child from the value,
            // e.g. value "Start" gives "customDatePickerStart_TodayButton".
            set {
                UIUtility.SetAccessibilityName(_todayButton, "customDatePicker" + value + "_TodayButton");
                UIUtility.SetAccessibilityName(_clearButton, "customDatePicker" + value + "_ClearButton");
                UIUtility.SetAccessibilityName(_prevButton, "customDatePicker" + value + "_PrevButton");
                UIUtility.SetAccessibilityName(_yearMonthButton, "customDatePicker" + value + "_YearMonthButton");
                UIUtility.SetAccessibilityName(_drawingView, "customDatePicker" + value + "_Calendar");
                UIUtility.SetAccessibilityName(_nextButton, "customDatePicker" + value + "_NextButton");
            }
        }

        /// <summary>
        /// Cycles the grid on each title click, Day to Month to Year and back to Day. It then
        /// resizes the drawing view at its current size so it lays out again for the new mode, and
        /// refreshes the view.
        /// </summary>
        void ShowMonthYearPicker() {

            CPCompactMonthViewSnapshot info = _drawingView.ResolveDrawingInfo() as CPCompactMonthViewSnapshot;

            if(info.DisplayMode==CPMonthViewDisplayMode.Day){
                info.DisplayMode=CPMonthViewDisplayMode.Month;

            }else if(info.DisplayMode==CPMonthViewDisplayMode.Month){
                info.DisplayMode=CPMonthViewDisplayMode.Year;
            }else if (info.DisplayMode==CPMonthViewDisplayMode.Year){
                info.DisplayMode=CPMonthViewDisplayMode.Day;
            }
            _drawingView.SizeChanged(_drawingView.CurrentWidth, _drawingView.CurrentHeight);
			_drawingView.Render(false);
            this.UpdateView();
        }

        public void SetClearText(string text) {
            _clearButton.SetText(text);
        }

        public void SetTodayText(string text) {
            _todayButton.SetText(text);
        }

        /// <summary>
        /// In day mode it steps one month with animation; in month and year modes it steps one year
        /// or one decade on the drawing view and redraws with no animation.
        /// </summary>
        void Next() {
            CPCompactMonthViewSnapshot info = _drawingView.ResolveDrawingInfo() as CPCompactMonthViewSnapshot;

            if(info.DisplayMode==CPMonthViewDisplayMode.Day){
                this.NextOrPreviousMonth(true);

            }else if(info.DisplayMode==CPMonthViewDisplayMode.Month){
                _drawingView.NextYear();
                this.UpdateView();
            }else if (info.DisplayMode==CPMonthViewDisplayMode.Year){
                _drawingView.NextDecade();
                this.UpdateView();
            }
        }

        /// <summary>
        /// Slides between months in two phases. The Initialize phase puts the old month's copy at x
        /// 0 and the new month just off-screen, at x w for next or -w for previous. Inside the
        /// animation block the Next/Previous phase moves the new month to 0 and the copy to the
        /// opposite side, so both slide. A step asked for while one is running is dropped.
        /// </summary>
        void NextOrPreviousMonth(bool next) {
			if (_animationPhase != CPCompactMonthViewAnimation.NotAnimating) {
				return;
			}
            // animate the draw
			_drawingView.CopyTo(_drawingViewForAnimation);
			_drawingViewForAnimation.Render(false);

            CPMonthInfo monthInfo = GetNextOrPreviousMonth(_drawingView.CurrentMonth, next);
			_drawingView.CurrentMonth = monthInfo;
			_drawingView.UpdateSnapshot();
			_drawingView.Render(false);
			CPTheme theme = CurrentTheme;
			_animationPhase = next ? CPCompactMonthViewAnimation.InitializeForNextMonth : CPCompactMonthViewAnimation.InitializeForPreviousMonth;
			this.TriggerSizeChanged();

			// Runs for twice the theme's animation time; the completion handler resets the phase,
			// hides the copy, lays out again and then fires MonthChanged.
			this.Animate(theme.AnimationDuration * 2, () => {
				_animationPhase = next ? CPCompactMonthViewAnimation.NextMonth : CPCompactMonthViewAnimation.PreviousMonth;
				this.TriggerSizeChanged();
			}, (bool completed) => {
				_animationPhase = CPCompactMonthViewAnimation.NotAnimating;
				_drawingViewForAnimation.IsHidden = true;
				_drawingView.IsHidden = false;
				this.TriggerSizeChanged();
				_drawingView.Render(false);
				if (_drawingView.MonthChanged != null) {
					_drawingView.MonthChanged();
				}
			});
        }

        /// <summary>
        /// Mirror of Next: previous month with animation, previous year or previous decade.
        /// </summary>
        void Prev() {
            CPCompactMonthViewSnapshot info = _drawingView.ResolveDrawingInfo() as CPCompactMonthViewSnapshot;

            if(info.DisplayMode==CPMonthViewDisplayMode.Day){
                this.NextOrPreviousMonth(false);
            }else if(info.DisplayMode==CPMonthViewDisplayMode.Month){
                _drawingView.PreviousYear();
                this.UpdateView();
            }else if (info.DisplayMode==CPMonthViewDisplayMode.Year){
                _drawingView.PreviousDecade();
                this.UpdateView();
            }
        }

        /// <summary>
        /// The Today button is hidden when the buttons are turned off or the shown month already
        /// contains today.
        /// </summary>
        void MonthChanged() {
            _todayButton.IsHidden = !_showTodayAndClearButtons || _drawingView.Snapshot.IsTodayMonth;
            UpdateYearMonthText();
        }

        /// <summary>
        /// Sets the title for the mode: "month year" in day mode, the year in month mode, and a
        /// 12-year span in year mode. For example, year 2027 gives floor(202.7)*10 = 2020, shown as
        /// "2020 - 2031".
        /// </summary>
        void UpdateYearMonthText() {
            CPCompactMonthViewSnapshot info = _drawingView.ResolveDrawingInfo() as CPCompactMonthViewSnapshot;
         
            if(info.DisplayMode==CPMonthViewDisplayMode.Day){
                _yearMonthButton.SetText(_drawingView.CurrentMonth.MonthAndYearString);
            }else if(info.DisplayMode==CPMonthViewDisplayMode.Month){
                _yearMonthButton.SetText(_drawingView.CurrentMonth.Year.ToString());
            }else if (info.DisplayMode==CPMonthViewDisplayMode.Year){
                int startYearNumber = (int)(Math.Floor(info.Year / 10.0) * 10);
                int endYearNumber = startYearNumber + 11;
                _yearMonthButton.SetText(startYearNumber.ToString() + " - " + endYearNumber.ToString());
            }

            this.LayoutYearMonthButton();
        }

        void Today() {
            SetMonth(DateUtility.Now(), true);
        }

        /// <summary>
        /// Clears both ends of the selection on the drawing view without calling any handler.
        /// </summary>
        public void Clear() {
            _drawingView.FirstSelectedDate = null;
            _drawingView.LastSelectedDate = null;
            this.UpdateView();
        }

        /// <summary>
        /// The popup is closed only when a DateCleared handler is set and has run.
        /// </summary>
        void ClearDateRange() {
            this.Clear();
            if (this.DateCleared != null) {
                this.DateCleared();
                this.ClosePopup();
            }
        }

        void ClosePopup()
        {
            if(_popupId != null)
            {
                CPPopupManager.Manager(this.ContextId).ClosePopup(_popupId, true);
            }
        }

        /// <summary>
        /// Shows the month that contains date, optionally animated, and updates the Today button,
        /// title and drawing. The selection is not changed.
        /// </summary>
        public void SetMonth(DateTime date, bool animate) {
            DateTime now = date;
            _drawingView.SetMonth(DateUtility.GetMonthForDate(now), DateUtility.GetYearForDate(now), animate);
            this.MonthChanged();
            this.Update();
        }

        /// <summary>
        /// Marks date as the first selected date and moves to its month. It animates only when the
        /// view already has a nonzero size, i.e. it has been laid out.
        /// </summary>
        public void SelectDate(CPDateTime date) {
            _drawingView.FirstSelectedDate = date;
            _drawingView.SetMonth(date.Month, date.Year, (this.CurrentHeight > 0 && this.CurrentWidth > 0));
            this.Update();
        }

        public void SelectDateTime(DateTime date) {
            CPDateTime cpDate = CPDateTime.CreateFromDateTime(date, true, true);
            this.SelectDate(cpDate);
        }

        /// <summary>
        /// Unlike SelectDate, this does not call Update, so the new range is drawn on the next
        /// refresh.
        /// </summary>
        public void SelectDateRange(CPDateTime from, CPDateTime to, bool navigate) {
            _drawingView.FirstSelectedDate = from;
            _drawingView.LastSelectedDate = to;
            if (navigate) {
                _drawingView.SetMonth(from.Month, from.Year, (this.CurrentHeight > 0 && this.CurrentWidth > 0));
            }            
        }

        /// <summary>
        /// Writes the value to both the drawing view and its current snapshot as first and last
        /// date, with no redraw.
        /// </summary>
        public void SetFirstAndLastSelectedDates(CPDateTime value) {
            _drawingView.FirstSelectedDate = value;
            _drawingView.Snapshot.FirstSelectedDate = value;
            _drawingView.LastSelectedDate = value;
            _drawingView.Snapshot.LastSelectedDate = value;
        }
        
        internal void UpdateView() {
            MonthChanged();
            UpdateYearMonthText();
            Update();
        }

        /// <summary>
        /// Does nothing until the control has a nonzero size; otherwise it lays out again, rebuilds
        /// the snapshot and redraws.
        /// </summary>
        private void Update() {
            if (this.CurrentWidth != 0 && this.CurrentHeight != 0) {
                this.SizeChanged(this.CurrentWidth, this.CurrentHeight);
                _drawingView.UpdateSnapshot();
                _drawingView.Render(false);
            }
        }

        /// <summary>
        /// In day mode it records the pressed cell, or a negative hit-test result, so the snapshot
        /// can draw the pressed state. It redraws only when a cell was hit.
        /// </summary>
        private void OnPointerDown(double x, double y) {
            if(_drawingView.Snapshot.DisplayMode==CPMonthViewDisplayMode.Day){
			    int day = _drawingView.Snapshot.HitTestForDay((float)x, (float)y, true);
                _drawingView.Snapshot.PressedDay = day;
			    if (day >= 0) {
			    	Update();
                }
            }
        }

        /// <summary>
        /// Clears the pressed cell to -1 and redraws only if a cell was pressed; the selection
        /// itself is handled in Clicked.
        /// </summary>
        private void OnPointerUp(double x, double y) {
            if(_drawingView.Snapshot.DisplayMode==CPMonthViewDisplayMode.Day){
				int day = _drawingView.Snapshot.PressedDay;
				_drawingView.Snapshot.PressedDay = -1;
                if (day >= 0) {
                    Update();
                }
            }
        }

        /// <summary>
        /// Redraws only when the hovered cell changes. A cell counts as hoverable, with the
        /// clickable cursor, only when it was hit and, if it is inside Dates, its date is within
        /// the min/max range and not disabled; otherwise HoverDay becomes -1. In month and year
        /// modes the cursor is always clickable.
        /// </summary>
        private void Moved(double x, double y) {
            if(_drawingView.Snapshot.DisplayMode==CPMonthViewDisplayMode.Day){
			    int hoverDay = _drawingView.Snapshot.HitTestForDay((float)x, (float)y, true);
                if (hoverDay != _drawingView.Snapshot.HoverDay) {

                    bool tb = (hoverDay >= 0);
                    if (hoverDay >= 0 && hoverDay < _drawingView.Snapshot.Dates.Count) {
                        CPDateTime d = (CPDateTime)_drawingView.Snapshot.Dates[hoverDay];
                        if (_drawingView.Snapshot.IsOutsideMinMaxRange(d) || _drawingView.Snapshot.IsDisabledDate(d)) {
                            tb = false;
                        }
                    }
                    if (tb) {
                        _hitTestView.SetCursor(CPCursors.Clickable);
                    }
                    else {
                        _hitTestView.SetCursor(CPCursors.Default);
                    }
                    _drawingView.Snapshot.HoverDay = tb ? hoverDay : -1;
				    Update();
                }
            }
            else{
                _hitTestView.SetCursor(CPCursors.Clickable);
            }
        }

        /// <summary>
        /// Day mode: a single-date handler gets the date as both ends and closes the popup. In
        /// range mode the click sets the start or the end according to IsSelectingStartDate, fills
        /// an empty opposite end with the same date, and lets VerifyDateRange order the pair before
        /// reporting it. Month or year mode: the hit cell drills down one level.
        /// </summary>
        private void Clicked(double x, double y) {
            if(_drawingView.Snapshot.DisplayMode==CPMonthViewDisplayMode.Day){
                CPDateTime date = _drawingView.Snapshot.HitTestForDate((float)x, (float)y);

                if (date == null) {
                    return;
                } else if (this.DateSelected != null) {
                    _drawingView.FirstSelectedDate = date;
                    _drawingView.LastSelectedDate = date;
                    this.Update();
                    this.DateSelected(date);
                    this.ClosePopup();
                } else if (this.DateRangeSelected != null) {
                    if (this.IsSelectingStartDate) {
                        _drawingView.FirstSelectedDate = date;
                        if (!CPDateRangePicker.HasValue(_drawingView.LastSelectedDate)) {
                            _drawingView.LastSelectedDate = date;
                        }
                    } else {
                        _drawingView.LastSelectedDate = date;
                        if (!CPDateRangePicker.HasValue(_drawingView.FirstSelectedDate)) {
                            _drawingView.FirstSelectedDate = date;
                        }
                    }
                    VerifyDateRange();
                    this.Update();
                    this.DateRangeSelected(_drawingView.FirstSelectedDate, _drawingView.LastSelectedDate);
                    this.ClosePopup();
                }
            }
            else{
			    // Outside day mode the hit cell picks a month or a year, and -1 means no cell.
			    int day = _drawingView.Snapshot.HitTestForDay((float)x, (float)y, false);
                if (day != -1) {
                    if(_drawingView.Snapshot.DisplayMode==CPMonthViewDisplayMode.Month){
                        _drawingView.Snapshot.DisplayMode=CPMonthViewDisplayMode.Day;
                        // In month mode the hit value is used directly as the month number.
                        _drawingView.SetMonth(day, _drawingView.CurrentMonth.Year, false);
                        UpdateView();
                    }else if (_drawingView.Snapshot.DisplayMode==CPMonthViewDisplayMode.Year){

                       // For example, snapshot year 2027 and cell 3 give 2020 + 3 - 1 = 2022,
                       // which then opens in month mode.
                       int minYear = (int)(Math.Floor(_drawingView.Snapshot.Year/10.0)*10);
                        _drawingView.Snapshot.DisplayMode=CPMonthViewDisplayMode.Month;
                        _drawingView.SetMonth(_drawingView.CurrentMonth.Month, minYear+day-1, false);                       
                        UpdateView();
                    }
                }
            }
        }

        /// <summary>
        /// Scale hs of 0 or 1 clears the icon and drop-down overrides to -1 and passes -1 as the
        /// font override. Other values scale icon sizes by hs and cap the font at the body size.
        /// For example, body size 14 and hs 0.75 give min(14, 0.75*1.3*14 = 13.65) = 13.
        /// </summary>
        private void AdjustButtonScale(CPIconButton button, double hs) {
            if (button != null) {
                CPIconLabelButton ib = null;
                if (button is CPIconLabelButton) {
                    ib = (CPIconLabelButton)button;
                }
                int maxFontSize = -1;
                if (hs != 0.0d && hs != 1.0d) {
                    int neutralFontSize = this.CurrentTheme.FontSizeBody;
                    maxFontSize = (int)Math.Min(neutralFontSize, hs * FontSizeScaleOffset * neutralFontSize);
                    button.OverrideIconSize = (double)(hs * (double)button.SizingGuide.IconSize);
                    button.OverrideDropDownSize = (double)(hs * (double)button.SizingGuide.DropDownSize);
                }
                else {
                    button.OverrideIconSize = -1.0d;
                    button.OverrideDropDownSize = -1.0d;
                }
                if (ib != null) {
                    ib.SetOverrideFontSize((int)maxFontSize);
                }
                button.OverrideScale = hs;
            }
        }

        /// <summary>
        /// Lays out for size w by h. If h is below GetCalculatedHeight, everything is scaled by hs
        /// = h / calculated; e.g. 300 of 400 gives 0.75. A bottom strip of the scaled button height
        /// is taken off for Clear/Today when shown. The drawing views are placed by animation
        /// phase, the arrows are centered on the title, and the bottom buttons are pinned left and
        /// right.
        /// </summary>
        public override void SizeChanged(double w, double h) {
            CPTheme theme = Theme;

            // The snapshot padding is used to position items relative to one another that are not children of this class
            double p = (double)NativeUIUtility.Utility().Densify((int)_drawingView.Snapshot.Padding);

            // The horizontal padding is used use to position items that are children (the next and the previous button)
            double hp = _horizontalPadding;

            // When the available height is below the calculated height, everything is scaled down to fit.
            double hs = 1;
            double defaultMinLaunchHeight = this.GetCalculatedHeight();
            if (h < defaultMinLaunchHeight) {
                hs = h / (double)defaultMinLaunchHeight;
            }

            // we also need to scale fonts for buttons that have text
            this.AdjustButtonScale(_todayButton, hs);
            this.AdjustButtonScale(_clearButton, hs);
            this.AdjustButtonScale(_yearMonthButton, hs);
            this.AdjustButtonScale(_nextButton, hs);
            this.AdjustButtonScale(_prevButton, hs);

            _drawingView.HeightScale = hs;
            _drawingViewForAnimation.HeightScale = hs;

            // The bottom button height is the theme's medium hit size minus the snapshot padding,
            // times hs; the drawing area height h2 is h minus this when the buttons are shown.
            double buttonSize = (double)(hs * ((double)theme.MediumHitSize - p));
            double h2 = h;
            bool showTodayClearButtons = _showTodayAndClearButtons;
            if (showTodayClearButtons) {
                h2 -= buttonSize;
            }

			if (_animationPhase != CPCompactMonthViewAnimation.NotAnimating) {
				bool next = _animationPhase == CPCompactMonthViewAnimation.InitializeForNextMonth || _animationPhase == CPCompactMonthViewAnimation.NextMonth;
                switch (_animationPhase) {
                    case CPCompactMonthViewAnimation.InitializeForNextMonth:
                    case CPCompactMonthViewAnimation.InitializeForPreviousMonth: {
                        double otherX = (next ? w : (w * -1));
					    MeasureView(_drawingView, otherX, 0, w, h2);
					    _drawingViewForAnimation.IsHidden = false;
					    MeasureView(_drawingViewForAnimation, 0, 0, w, h2);
                        break;
                    }
                    case CPCompactMonthViewAnimation.NextMonth:
                    case CPCompactMonthViewAnimation.PreviousMonth: {        
					    MeasureView(_drawingView, 0, 0, w, h2);
					    double otherX = (next ? (w * -1) : w);
					    MeasureView(_drawingViewForAnimation, otherX, 0, w, h2);
                        break;
                    }
                }
            }
			else {
				_drawingViewForAnimation.IsHidden = true;
				MeasureView(_drawingView, 0, 0, w, h2);
			}

			// The base layout runs after the drawing views are placed and before the overlay and
			// buttons are positioned.
			base.SizeChanged(w, h);
            
            // render next / prev buttons

            double buttonHeight = (double)(_nextButton.GetCalculatedHeight() * hs);
            double top = (double)(hs * (theme.Padding10));
            // The hit-test view covers the same area as the drawing views, so the bottom buttons
            // still get their own clicks.
            MeasureView(_hitTestView, 0, 0, w, h2);

            // render these at the vertical center of the year / month button
            double yearMonthTitleHeight = (double)(hs * _drawingView.YearMonthButtonHeight);

            double vCenter = ((double)top + (double)(yearMonthTitleHeight / 2.0));
            double vOffset = (double)(buttonHeight / 2);
            // Moves the arrow buttons up by half their height from the title's midline so they are
            // centered on it.
            top = (vCenter - vOffset);

            MeasureView(_nextButton, w - buttonHeight - hp, top, buttonHeight, buttonHeight);
            MeasureView(_prevButton, hp, top, buttonHeight, buttonHeight);

            LayoutYearMonthButton();

            // the year month title button
            top += (double)(yearMonthTitleHeight);

            // the clear and today buttons at the bottom              
            top += (double)(hs * (theme.Padding20));

            // The Clear button is shown only when a DateCleared handler exists, and the Today
            // button only when the shown month is not today's month.
            _clearButton.IsHidden = false;
            _todayButton.IsHidden = false;
            if (showTodayClearButtons) {
                if (this.DateCleared == null) {
                    _clearButton.IsHidden = true;
                }
                else {
                    _clearButton.IsHidden = false;
                }
                _todayButton.IsHidden = (_drawingView.Snapshot.IsTodayMonth == true);
            }
            else {
                _clearButton.IsHidden = true;
                _todayButton.IsHidden = true;
            }
            _clearButton.CalculateSizeToFit();
            // Both bottom buttons start p above the drawing area's bottom and are p taller than
            // buttonSize; Clear is fitted to its text at the left inset.
            MeasureView(_clearButton, hp, h2 - p, _clearButton.GetCalculatedWidth(), (double)(buttonSize + (double)p));
            _todayButton.CalculateSizeToFit();
            double todayWidth = _todayButton.GetCalculatedWidth();
            MeasureView(_todayButton, (w - todayWidth - hp), h2 - p, todayWidth, (double)(buttonSize + (double)p));
        }

        /// <summary>
        /// In range mode only: an empty end is filled with a clone of the other end, and if both
        /// are set and the end date is earlier than the start, they are swapped. For example, a
        /// start of the 10th and an end of the 5th become the 5th to the 10th.
        /// </summary>
        void VerifyDateRange() {
            if (this.DateRangeSelected == null) {
                return;
            }
            bool firstHasValue = CPDateRangePicker.HasValue(_drawingView.FirstSelectedDate);
            bool lastHasValue = CPDateRangePicker.HasValue(_drawingView.LastSelectedDate);
            if (!firstHasValue && !lastHasValue) {
                return;
            } else if (firstHasValue && !lastHasValue) {
                _drawingView.LastSelectedDate = (CPDateTime)_drawingView.FirstSelectedDate.Clone();
                return;
            } else if (!firstHasValue && lastHasValue) {
                _drawingView.FirstSelectedDate = (CPDateTime)_drawingView.LastSelectedDate.Clone();
                return;
            } else if (_drawingView.LastSelectedDate.CompareDate(_drawingView.FirstSelectedDate) < 0) {
                CPDateTime swap = _drawingView.FirstSelectedDate;
                _drawingView.FirstSelectedDate = _drawingView.LastSelectedDate;
                _drawingView.LastSelectedDate = swap;
            }
        }

        /// <summary>
        /// Seven columns of the theme's small hit size.
        /// </summary>
        public double GetMinimumWidth() {
            return this.Theme.SmallHitSize * (double)COL_COUNT;
        }

        public override double GetCalculatedWidth() {
            double horizontalPadding = _horizontalPadding * 2;
            return (double)(this.GetMinimumWidth() + horizontalPadding);
        }


        /// <summary>
        /// Natural height from the top down: title padding, title button, gap, weekday label height
        /// measured from "W", padding, six rows of small hit size, the bottom buttons if shown, and
        /// a final small padding. SizeChanged compares the real height with this to find its scale.
        /// </summary>
        public override double GetCalculatedHeight() {
            CPTheme theme = Theme;
            double padding = theme.Padding3;
            double vPadding = theme.Padding10;
            double sicPadding = theme.Padding20;
            double height = 0;
            height += vPadding; //padding above the title
            _yearMonthButton.CalculateSizeToFit();
            height += _yearMonthButton.GetCalculatedHeight();            
            height += sicPadding; //padding between the title and the day labels
            if(_drawingView!=null){
                _drawingView.MeasureText("W",theme.DrawingRegularFont, theme.FontSizeSecondary);
                height += _drawingView.MeasuredTextHeight;
            }            
            height += vPadding; //padding between the day labels and the first event row            
            height += (double)(theme.SmallHitSize * (double)ROW_COUNT);

            if(_showTodayAndClearButtons){
                height += this.Theme.MediumHitSize;
            }
            height += padding;
            return height;
        }

        /// <summary>
        /// Centers the title button at half the control width, e.g. w 320 gives x 80 and width 160.
        /// Its top comes from the snapshot's MonthTitleTop, and its height is the measured title
        /// height times the drawing view's scale, where a scale of 0 counts as 1. It does nothing
        /// before the control has a size.
        /// </summary>
        private void LayoutYearMonthButton() {
            double w = this.CurrentWidth;
            double h = this.CurrentHeight;
            if (w > 0 && h > 0) {
                // layout the year month button
                double yearMonthTitleScale = _drawingView.HeightScale;
                if (yearMonthTitleScale == 0.0d || yearMonthTitleScale == 1.0d) {
                    yearMonthTitleScale = 1.0d;
                }
                double yearMonthTitleHeight = (double)(yearMonthTitleScale * (double)_drawingView.YearMonthButtonHeight);
                double yearMonthTitleTop = _drawingView.Snapshot.MonthTitleTop;

                _yearMonthButton.SetFont(this.Theme.RegularFont);
                _yearMonthButton.CalculateSizeToFit();
                _yearMonthButton.TriggerSizeChanged();
                double yearMonthTitleWidth = (double)(w / 2);
                MeasureView(_yearMonthButton, (double)(w / 2) - (double)(yearMonthTitleWidth / 2), (double)yearMonthTitleTop, yearMonthTitleWidth, (double)yearMonthTitleHeight);
            }
        }

        internal static CPMonthInfo GetNextOrPreviousMonth(CPMonthInfo currentMonth, bool next) {
            return GetNextOrPreviousMonth(currentMonth.Month, currentMonth.Year, next);
        }

        /// <summary>
        /// Wraps at year ends: December plus one becomes month 13, then January of the next year;
        /// January minus one becomes month 0, then December of the year before.
        /// </summary>
        internal static CPMonthInfo GetNextOrPreviousMonth(int month, int year, bool next) {
            month = next ? month + 1 : month - 1;
            if (next) {
                if (month == 13) {
                    month = 1;
                    year++;
                }
            }
            else if (month == 0) {
                month = 12;
                year--;
            }

			return NativeDateUtility.ResolveMonthInfo(month, year);
        }

        /// <summary>
        /// Any non-empty id subscribes to that popup's close so _popupId is reset; a null or empty
        /// id is only stored.
        /// </summary>
        public void SetPopupId(string popupId) {
            _popupId = popupId;
            
            if (!CPStringUtility.IsNullOrEmpty(popupId))
            {
                CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(popupId, () => {
                    _popupId = null;
                });
            }
        }
    }
}
