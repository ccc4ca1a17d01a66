/*
 * Lets the user pick a start date and a due date on one calendar. Two mode selectors choose which
 * end is being edited, and OnModeChanged rewires the compact month view's callback each time the
 * mode switches. The chosen dates live in _startDate and _dueDate; the handlers update these first
 * and then push them to the selectors and the calendar. When clear or apply text is given, a
 * button area is built and results reach the caller through apply or popup close; without one,
 * each change invokes the action at once. Layout puts the two selectors in a row, centers the
 * calendar below them and pins the buttons to the bottom.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class CPDateRangePicker : CPViewBase
    {
        private CPDateRangePickerModeSelectorView _modeSelectorStartDate;
        private CPDateRangePickerModeSelectorView _modeSelectorDueDate;
        /// <summary>
        /// The selector that is active now. Only OnModeChanged sets it. OnDateSelected and
        /// OnDateSelectionChanged dereference it, so it must be assigned (by UpdateToDefaultMode in
        /// the constructor) before any calendar callback fires.
        /// </summary>
        private CPDateRangePickerModeSelectorView _currentMode;
        private CPCompactMonthView _calendar;
        /// <summary>
        /// Null when neither clear text nor apply text was given. The handlers test it to decide
        /// whether to invoke the action immediately instead of waiting for apply.
        /// </summary>
        private CPButtonAreaView _buttonArea;
        private CPDateTime _startDate;
        private CPDateTime _dueDate;
        /// <summary>
        /// Receives (start, due). Either argument is null when that end is unset.
        /// </summary>
        private DoubleCPDateTimeBlock _action;

        /// <summary>
        /// Chooses which selector UpdateToDefaultMode activates, both at construction and after
        /// Clear.
        /// </summary>
        private bool _startDateSelectedFirst;
        /// <summary>
        /// Popup to close on apply. While it is null, apply invokes the action but never closes a
        /// popup.
        /// </summary>
        private string _popupId;

        // Flag for tracking the scenario where ShouldCloseWhenApplyClicked is false, which means that the
        // popup will not automatically close. Both the apply button and the popup close notification
        // (subscribed via SubscribeToBeNotifiedWhenPopupCloses) call OnApplyButtonClicked, so this flag
        // ensures that only one of both close actions is handled.
        private bool _closeHandled;

        /// <summary>
        /// Order matters here. The selector callbacks refer to _calendar and _buttonArea, which are
        /// assigned later; they work only because none runs before the constructor finishes. The
        /// dates are stored and shown before UpdateToDefaultMode, which needs them for the calendar
        /// bounds and which sets _currentMode.
        /// </summary>
        public CPDateRangePicker(string contextId, string startDateLabelText, string dueDateLabelText, string pickDateLabelText, string clearButtonText, string applyButtonText, string todayButtonText, CPDateTime startDate, CPDateTime dueDate, bool startDateSelectedFirst, PathIcon clearButtonIcon, DoubleCPDateTimeBlock action)
            : base(contextId)
        {
            _action = action;

            _modeSelectorStartDate = new CPDateRangePickerModeSelectorView(ContextId, CPDateRangePickerModeSelectorView.STARTDATE_IDENTIFIER, startDateLabelText, pickDateLabelText,
                new ExecutionBlock(() =>
                {
                    OnModeChanged(_modeSelectorStartDate, _modeSelectorDueDate);
                }),
                new ExecutionBlock(() =>
                {
                    // Clearing the start date leaves the calendar showing only the due date. If
                    // the start selector is active, the due date becomes the upper bound and start
                    // mode is reapplied. Otherwise the bounds are dropped and due mode is
                    // reapplied. Either way, OnModeChanged picks the callback that fits a range
                    // with only one end.
                    _startDate = null;
                    _modeSelectorStartDate.Clear();
                    _calendar.SetFirstAndLastSelectedDates(_dueDate);

                    if (_modeSelectorStartDate.IsSelected)
                    {
                        _calendar.SetMinMaxRange(null, _dueDate);    // null clears min/max
                        OnModeChanged(_modeSelectorStartDate, _modeSelectorDueDate);
                    }
                    else
                    {
                        _calendar.SetMinMaxRange(null, null);    // null clears min/max
                        OnModeChanged(_modeSelectorDueDate, _modeSelectorStartDate);
                    }

                    // Without a button area there is no apply step, so the cleared value is
                    // reported right away.
                    if (_buttonArea == null)
                    {
                        ExecuteAction(_startDate, _dueDate);
                    }
                }),
                clearButtonIcon);

            AddSubview(_modeSelectorStartDate);


            _modeSelectorDueDate = new CPDateRangePickerModeSelectorView(ContextId, CPDateRangePickerModeSelectorView.DUEDATE_IDENTIFIER, dueDateLabelText, pickDateLabelText,
                new ExecutionBlock(() =>
                {
                    OnModeChanged(_modeSelectorDueDate, _modeSelectorStartDate);
                }),
                new ExecutionBlock(() =>
                {
                    // Mirror of the start-date clear. The start date stays shown and, while the
                    // due selector is active, serves as the lower bound.
                    _dueDate = null;
                    _modeSelectorDueDate.Clear();
                    _calendar.SetFirstAndLastSelectedDates(_startDate);

                    if (_modeSelectorDueDate.IsSelected)
                    {
                        _calendar.SetMinMaxRange(_startDate, null); // null clears min/max
                        OnModeChanged(_modeSelectorDueDate, _modeSelectorStartDate);
                    }
                    else
                    {
                        _calendar.SetMinMaxRange(null, null);    // null clears min/max
                        OnModeChanged(_modeSelectorStartDate, _modeSelectorDueDate);
                    }

                    if (_buttonArea == null)
                    {
                        ExecuteAction(_startDate, _dueDate);
                    }
                }),
                clearButtonIcon);

            AddSubview(_modeSelectorDueDate);

            _calendar = new CPCompactMonthView(ContextId, true, false);
            _calendar.SetTodayText(todayButtonText);
            AddSubview(_calendar);

            // The button area exists if either text is non-null. InitializeButtonArea adds a
            // button only for each non-null text, so the area may hold just one button.
            if (clearButtonText != null || applyButtonText != null)
            {
                _buttonArea = new CPButtonAreaView(ContextId);
                AddSubview(_buttonArea);
                InitializeButtonArea(_buttonArea, clearButtonText, applyButtonText);
            }

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            _startDate = startDate;
            _dueDate = dueDate;

            InitializeCalendar(_startDate, _dueDate);

            // Must be set before UpdateToDefaultMode reads it.
            _startDateSelectedFirst = startDateSelectedFirst;

            UpdateToDefaultMode();
        }

        /// <summary>
        /// When true and a popup id is set, OnApplyButtonClicked also closes the popup after
        /// invoking the action.
        /// </summary>
        public bool ShouldCloseWhenApplyClicked { get; set; }

        /// <summary>
        /// Each non-empty id adds a subscription with the popup manager, so closing that popup runs
        /// the same path as the apply button.
        /// </summary>
        public void SetPopupId(string value)
        {
            _popupId = value;

            // This is happening when the Popup closes so we call the ApplyClicked method.
            if (!CPStringUtility.IsNullOrEmpty(value))
            {
                CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(value, new ExecutionBlock(() =>
                {
                    OnApplyButtonClicked();
                }));
            }
        }

        /// <summary>
        /// Both dates null clears the calendar, both set selects the range, and only one set
        /// selects just that date.
        /// </summary>
        private void InitializeCalendar(CPDateTime startDate, CPDateTime dueDate)
        {
            if (startDate == null && dueDate == null)
            {
                _calendar.Clear();
            }
            else if (HasValue(startDate) && HasValue(dueDate))
            {
                _calendar.SelectDateRange(startDate, dueDate, true);
            }
            else if (HasValue(startDate))
            {
                _calendar.SelectDate(startDate);
            }
            else if (HasValue(dueDate))
            {
                _calendar.SelectDate(dueDate);
            }
        }

        /// <summary>
        /// Returns the horizontal inset for the content. It is Padding20 when the full ideal width
        /// fits; otherwise it is half of what remains beside the calendar's minimum width, never
        /// negative. For example, width 300 with a minimum calendar width of 280 gives 10, and
        /// width 260 gives 0.
        /// </summary>
        private double ResolvePadding(double width)
        {
            CalculateSizeToFit();
            double idealWidth = GetCalculatedWidth();
            // if sufficient space (none is being taken off the side of the calendar)...return a standard horz padding
            if (width >= idealWidth)
            {
                return Theme.Padding20;
            }

            // else return the resulting horz padding after some is taken off the sides
            double minimumCalendarWidth = _calendar.GetMinimumWidth();
            double newPadding = Math.Max((width - minimumCalendarWidth) / 2.0, 0);
            return newPadding;
        }

        /// <summary>
        /// Keeps each selector at its ideal width when both selectors, the two outer paddings and a
        /// Padding10 gap fit. Otherwise it splits the remaining width in half, but not below
        /// MediumHitSize. For example, ideal 150, padding 20 and a gap of 10 need 350; at width 300
        /// each selector gets (300 - 40 - 10) / 2 = 125.
        /// </summary>
        private double ResolveModeSelectorWidth(double width, double idealModeSelectorWidth, double horzPadding)
        {
            double padding = Theme.Padding10;
            // this is the width required for the two mode selectors to not be squeezed at all
            double idealWidth = idealModeSelectorWidth * 2 + horzPadding * 2 + padding;

            // we have enough room for the side by side mode selectors and horz paddings
            if (width >= idealWidth)
            {
                return idealModeSelectorWidth;
            }

            // else we need to expand to fill the available width
            double availableWidthForViews = width - horzPadding * 2 - padding;

            // new width must be at least as small as the smallest control size that will be imposed by mode selector internals
            double newWidth = Math.Max(Theme.MediumHitSize, (availableWidthForViews / 2));

            return newWidth;
        }

        /// <summary>
        /// scale is below 1 only when the natural height exceeds h (natural 500 in h 400 gives
        /// 0.8). It shrinks just the vertical paddings. Selector heights stay unscaled, and the
        /// calendar absorbs the rest of the shortfall through its height cap.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double calculatedHeight = GetCalculatedHeight();
            double scale = 1.0, layoutYPos;

            if (calculatedHeight > h)
            {
                scale = h / calculatedHeight;
            }

            CPTheme theme = Theme;

            double horzPadding = ResolvePadding(w);

            double x = horzPadding;
            double y = (scale * theme.Padding10);

            double modeControlsAvailableWidth = w - (horzPadding * 2);

            double modeSelectorSize = _modeSelectorStartDate.GetCalculatedHeight();
            double modeSelectorWidth = ResolveModeSelectorWidth(w, _modeSelectorStartDate.GetCalculatedWidth(), horzPadding);

            // startDate
            MeasureView(_modeSelectorStartDate, x, y, modeSelectorWidth, modeSelectorSize);

            // dueDate

            layoutYPos = y;

            double buttonAreaHeight = 0;
            if (_buttonArea != null)
            {
                buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
            }

            // The due selector is right-aligned, so both selectors share the same outer inset and
            // any spare width lies between them.
            double timeSelectorXPos = w - modeSelectorWidth - horzPadding;
            MeasureView(_modeSelectorDueDate, timeSelectorXPos, layoutYPos, modeSelectorWidth, modeSelectorSize);

            layoutYPos = y + modeSelectorSize + (scale * theme.Padding10);

            // calendar
            _calendar.CalculateSizeToFit();
            double monthViewHeight = _calendar.GetCalculatedHeight();
            double monthViewWidth = _calendar.GetCalculatedWidth();

            // grows if width less than control width. No shrinking.
            monthViewWidth = Math.Max(monthViewWidth, modeControlsAvailableWidth);

            // Restrict height to whats actually available
            monthViewHeight = Math.Min(monthViewHeight, h - (layoutYPos + buttonAreaHeight));

            // Centers the calendar. When it is wider than w, elemX goes negative and the calendar
            // extends past both edges equally.
            double elemX = (w / 2) - (monthViewWidth / 2);

            MeasureView(_calendar, elemX, layoutYPos, monthViewWidth, monthViewHeight);

            // The button area is pinned to the bottom edge at full width, whatever the calendar's
            // height.
            layoutYPos = h - buttonAreaHeight;
            // the buttons
            if (_buttonArea != null)
            {
                MeasureView(_buttonArea, 0, layoutYPos, w, buttonAreaHeight);
            }
        }

        /// <summary>
        /// Returns the wider of the selector row (Padding20 + start + Padding10 + due + Padding20)
        /// and the calendar. Each child is sized first so its calculated width is current.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            CPTheme r = Theme;

            _modeSelectorStartDate.CalculateSizeToFit();
            _modeSelectorDueDate.CalculateSizeToFit();

            _calendar.CalculateSizeToFit();

            double width = Math.Max(r.Padding20 + _modeSelectorStartDate.GetCalculatedWidth() + r.Padding10 + _modeSelectorDueDate.GetCalculatedWidth() + r.Padding20, _calendar.GetCalculatedWidth());
            return width;
        }

        /// <summary>
        /// Stacks Padding10, one selector height (the start one, since both share a row),
        /// Padding10, the calendar and the button area. The button area is measured against
        /// GetCalculatedWidth, which sizes the children again.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            CPTheme r = Theme;

            _modeSelectorStartDate.CalculateSizeToFit();
            _modeSelectorDueDate.CalculateSizeToFit();

            _calendar.CalculateSizeToFit();

            double buttonAreaHeight = 0;
            if (_buttonArea != null)
            {
                _buttonArea.CalculateSizeToFit();
                buttonAreaHeight = _buttonArea.GetCalculatedHeight(GetCalculatedWidth());
            }

            double height = r.Padding10 + _modeSelectorStartDate.GetCalculatedHeight() + r.Padding10 + _calendar.GetCalculatedHeight() + buttonAreaHeight;
            return height;
        }

        private void InitializeButtonArea(CPButtonAreaView buttonArea, string clearButtonText, string applyButtonText)
        {
            if (clearButtonText != null)
            {
                // Both buttons go in the center group: clear first, then apply.
                _buttonArea.AddCenterButton(null, clearButtonText,
                    new PointExecutionBlock((double x, double y) =>
                    {
                        OnClearButtonClicked();
                    }), CPIconButtonStyle.Bordered);
            }

            if (applyButtonText != null)
            {
                _buttonArea.AddCenterButton(null, applyButtonText,
                    new PointExecutionBlock((double x, double y) =>
                    {
                        OnApplyButtonClicked();
                    }), CPIconButtonStyle.Accent);
            }
        }

        /// <summary>
        /// Resets the calendar and both dates, then pushes the nulls through
        /// OnDateSelectionChanged, which also reports them when there is no button area. It
        /// finishes with UpdateToDefaultMode, because OnDateSelectionChanged may have switched to
        /// due mode.
        /// </summary>
        public void Clear()
        {
            _calendar.Clear();

            _startDate = null;
            _modeSelectorStartDate.Clear();

            _dueDate = null;
            _modeSelectorDueDate.Clear();

            OnDateSelectionChanged();
            UpdateToDefaultMode();
        }

        private void UpdateToDefaultMode()
        {
            if (_startDateSelectedFirst)
            {
                OnModeChanged(_modeSelectorStartDate, _modeSelectorDueDate);
            }
            else
            {
                OnModeChanged(_modeSelectorDueDate, _modeSelectorStartDate);
            }
        }

        // event handlers
        private void OnClearButtonClicked()
        {
            Clear();
        }

        /// <summary>
        /// Acts at most once per instance. The first call, from the button or from the popup-close
        /// subscription, sets _closeHandled, and nothing in this class resets it. While _action is
        /// null it does nothing and leaves the flag unset.
        /// </summary>
        private void OnApplyButtonClicked()
        {
            if (!_closeHandled && _action != null)
            {
                _closeHandled = true;
                ExecuteAction(_startDate, _dueDate);
                if (ShouldCloseWhenApplyClicked && _popupId != null)
                {
                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);
                }
            }
        }

        private void ExecuteAction(CPDateTime startDate, CPDateTime endDate)
        {
            DoubleCPDateTimeBlock target = _action;
            if (target != null)
            {
                target.Invoke(startDate, endDate);
            }
        }

        /// <summary>
        /// Range callback from the calendar; either end may arrive as null.
        /// </summary>
        private void OnDateRangeSelected(CPDateTime start, CPDateTime end)
        {
            _startDate = start;
            _dueDate = end;
            OnDateSelectionChanged();
        }

        /// <summary>
        /// Single-date callback. It writes to whichever end _currentMode names.
        /// </summary>
        private void OnDateSelected(CPDateTime date)
        {
            if (_currentMode.IsStartDate)
            {
                _startDate = date;
            }
            else
            {
                _dueDate = date;
            }
            OnDateSelectionChanged();
        }

        /// <summary>
        /// After a start date is chosen, focus moves to the due selector so the next pick sets the
        /// other end. In due mode it stays, so the due date can be changed repeatedly.
        /// </summary>
        private void OnDateSelectionChanged()
        {
            _modeSelectorStartDate.SetDate(_startDate);
            _modeSelectorDueDate.SetDate(_dueDate);

            if (_currentMode.IsStartDate)
            {
                OnModeChanged(_modeSelectorDueDate, _modeSelectorStartDate);
            }

            if (_buttonArea == null)
            {
                ExecuteAction(_startDate, _dueDate);
            }
        }

        /// <summary>
        /// Applies a mode. The calendar learns which end it is setting and is bounded by the other
        /// end, so the start date cannot pass the due date. Both selectors are restyled with their
        /// own dates, the view is refreshed, and then one calendar callback is replaced.
        /// </summary>
        private void OnModeChanged(CPDateRangePickerModeSelectorView selectedMode, CPDateRangePickerModeSelectorView deselectedMode)
        {
            bool isStart = selectedMode.IsStartDate;
            _calendar.SetSelectionMode(isStart);

            if (isStart)
            {
                _calendar.SetMinMaxRange(null, _dueDate);    // null clears min/max
            }
            else
            {
                _calendar.SetMinMaxRange(_startDate, null);    // null clears min/max
            }

            selectedMode.SetSelectedState(true, (isStart ? _startDate : _dueDate));
            deselectedMode.SetSelectedState(false, (isStart ? _dueDate : _startDate));

            _currentMode = selectedMode;

            //set selected 
            _calendar.UpdateView();

            // If the opposite end already has a date, picks are reported as a range through
            // DateRangeSelected. Otherwise the calendar reports single dates through DateSelected.
            // A null from the calendar passes through as null.
            if ((isStart && HasValue(_dueDate)) || (!isStart && HasValue(_startDate)))
            {
                _calendar.DateRangeSelected = new DoubleCPDateTimeBlock((CPDateTime start, CPDateTime due) =>
                {
                    CPDateTime daysStart = null;
                    CPDateTime daysEnd = null;

                    if (start != null)
                        daysStart = start;
                    if (due != null)
                        daysEnd = due;

                    OnDateRangeSelected(daysStart, daysEnd);
                });
            }
            else
            {
                _calendar.DateSelected = new CPDateTimeBlock((CPDateTime date) =>
                {
                    CPDateTime daysDueDate = null;
                    if (date != null)
                    {
                        daysDueDate = date;
                    }
                    OnDateSelected(daysDueDate);
                });
            }
        }

        /// <summary>
        /// Null test shared with the mode selector view.
        /// </summary>
        internal static bool HasValue(CPDateTime date) { return date != null; }
        internal static DateTime GetValue(CPDateTime date) { return date.RawDate; }

        /// <summary>
        /// Alias for CurrentTheme.
        /// </summary>
        private CPTheme Theme
        {
            get { return CurrentTheme; }
        }
    }
}
