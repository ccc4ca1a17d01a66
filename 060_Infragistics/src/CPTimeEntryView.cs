/*
 * Lays out a single-row time picker: a fixed title on the left, then hour and minute boxes and an
 * AM/PM button packed against the right edge. The value lives in _time together with the _pm flag.
 * Edits in either box, or a pick from the AM/PM popup, all go through UpdateTime, which rebuilds
 * _time from the box texts and the flag, keeps its date part, and passes the result to the
 * timeChanged callback. Focus changes in either box are forwarded through ViewGotFocus and
 * ViewLostFocus.
 */
using System.Windows;

namespace Infragistics
{
    public class CPTimeEntryView : CPViewBase
    {
        CPNumericTextView _hourBox;
        CPNumericTextView _minuteBox;
        CPView _hourBorder;
        CPView _minuteBorder;
        CPIconLabelButton _amPm;
        CPLabel _timeSeparator;
        CPIconLabelButton _title;
        /// <summary>
        /// Optional hooks raised when either box gains or loses focus; both boxes share them, so a
        /// handler cannot tell which box fired.
        /// </summary>
        public ExecutionBlock ViewGotFocus;
        public ExecutionBlock ViewLostFocus;
        ObjectBlock _timeChanged;

        public CPTimeEntryView(string contextId, PathIcon icon, string title, System.DateTime time, ObjectBlock timeChanged)
            : base(contextId)
        {
            _time = time;
            // _pm must be set before any UpdateTime call, because UpdateTime adds 12 to the hour
            // whenever it is true.
            _pm = DateUtility.GetHourForDate(_time) >= 12;
            _timeChanged = timeChanged;

            _title = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleLarge, CPIconButtonStyle.Minimal);
            _title.SetIcon(icon);
            _title.SetText(title);
            // The title is a label only: it is disabled, and IgnoreDisabledOpacity keeps it from
            // being drawn faded; Enable and Disable never touch it.
            _title.Disable();
            _title.IgnoreDisabledOpacity = true;
            AddSubview(_title);

            _hourBorder = new CPView(ContextId);
            _hourBorder.SetBorderWidth(CurrentTheme.BorderWidth1);
            _hourBorder.SetBorderColor(CurrentTheme.DividerColor.Native);
            AddSubview(_hourBorder);

            _hourBox = new CPNumericTextView(ContextId, false);
            _hourBox.SetTextAlignment(TextAlignment.Center);
            _hourBox.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _hourBox.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _hourBox.SetKeyboardType(KeyboardType.Numeric);
            _hourBox.AllowNegatives = false;
            _hourBox.MinValue = 1;
            _hourBox.MaxValue = 12;
            _hourBox.SetValue(DateUtility.GetHourAmPm(_time));
            _hourBox.RegisterGotFocus(new ExecutionBlock(delegate
            {
                _hourBox.SelectAllText();
                if (ViewGotFocus != null)
                    ViewGotFocus();
            }));
            _hourBox.RegisterLostFocus(new ExecutionBlock(delegate
            {
                if (ViewLostFocus != null)
                    ViewLostFocus();
            }));
            // Every text change recomputes _time and fires the callback.
            _hourBox.RegisterTextChanged(new ExecutionBlock(delegate
            {
                UpdateTime();
            }));
            AddSubview(_hourBox);

            _minuteBorder = new CPView(ContextId);
            _minuteBorder.SetBorderWidth(CurrentTheme.BorderWidth1);
            _minuteBorder.SetBorderColor(CurrentTheme.DividerColor.Native);
            AddSubview(_minuteBorder);

            _minuteBox = new CPNumericTextView(ContextId, false);
            _minuteBox.SetTextAlignment(TextAlignment.Center);
            _minuteBox.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _minuteBox.SetFont(CurrentTheme.FontSizeH4, CurrentTheme.RegularFont);
            _minuteBox.SetKeyboardType(KeyboardType.Numeric);
            _minuteBox.AllowNegatives = false;
            _minuteBox.MinValue = 0;
            _minuteBox.MaxValue = 59;
            _minuteBox.MinNumberOfDigits = 2;
            _minuteBox.MaxNumberOfDigits = 2;
            _minuteBox.SetValue(DateUtility.GetMinuteForDate(_time));
            _minuteBox.RegisterGotFocus(new ExecutionBlock(delegate
            {
                _minuteBox.SelectAllText();
                if (ViewGotFocus != null)
                    ViewGotFocus();
            }));
            _minuteBox.RegisterLostFocus(new ExecutionBlock(delegate
            {
                if (ViewLostFocus != null)
                    ViewLostFocus();
            }));
            _minuteBox.RegisterTextChanged(new ExecutionBlock(delegate
            {
                UpdateTime();
            }));
            AddSubview(_minuteBox);

            // Both boxes join the same group name; Unload removes the group by this context id and
            // name, so the two strings must match.
            CPTextViewManager.Register(_hourBox, "CPTimeEntryView");
            CPTextViewManager.Register(_minuteBox, "CPTimeEntryView");

            _timeSeparator = new CPLabel(ContextId);
            _timeSeparator.SetText(":");
            _timeSeparator.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _timeSeparator.SetFont(CurrentTheme.FontSizeH4, CurrentTheme.RegularFont);
            AddSubview(_timeSeparator);

            _amPm = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard, true);
            _amPm.SetText((DateUtility.GetHourForDate(_time) < 12) ? "AM   " : "PM   ");
            _amPm.SetColor(CurrentTheme.ForegroundColor.Native);
            _amPm.AddClickHandler(new PointExecutionBlock(delegate (double x, double y)
            {
                CPList items = new CPList();
                // If _time holds noon while _pm is false, it is shifted back 12 hours to midnight
                // so that the AM entry below comes up checked, matching the flag.
                if (DateUtility.GetHourForDate(_time) == 12 && !_pm)
                    _time = DateUtility.AddToDate(_time, 0, 0, 0, -12, 0);

                // Picking AM when _time is at or after noon moves it back 12 hours, which stays on
                // the same day, clears _pm and recomputes; picking the already-checked period
                // changes nothing. Both handlers return true.
                items.Add(new CPPopupListItem(ContextId, null, 0, "AM", DateUtility.GetHourForDate(_time) < 12, null, new CancellableObjectBlock((object obj) =>
                {
                    if (DateUtility.GetHourForDate(_time) >= 12)
                    {
                        _time = DateUtility.AddToDate(_time, 0, 0, 0, -12, 0);
                        _amPm.SetText("AM   ");
                        _pm = false;
                        UpdateTime();
                    }
                    return true;
                })));
                // Mirror of the AM item: from a morning hour it adds 12 hours, sets _pm and
                // recomputes, so an hour box of 9 with 30 minutes becomes 21:30.
                items.Add(new CPPopupListItem(ContextId, null, 0, "PM", DateUtility.GetHourForDate(_time) >= 12, null, new CancellableObjectBlock((object obj) =>
                {
                    if (DateUtility.GetHourForDate(_time) < 12)
                    {
                        _time = DateUtility.AddToDate(_time, 0, 0, 0, 12, 0);
                        _amPm.SetText("PM   ");
                        _pm = true;
                        UpdateTime();
                    }
                    return true;
                })));

                CPPopupManager.ShowList(_amPm, _amPm, items, CPPopupPosition.Auto, null, -1, -1, null);
            }));
            AddSubview(_amPm);

            // _minSize, the AM/PM button's sizing-guide size, is the side of each square box and
            // the row height used throughout the layout.
            _minSize = _amPm.SizingGuide.Size;

            // Aligns _time with the displayed values right away, which also invokes timeChanged
            // once during construction.
            UpdateTime();
        }

        public CPViewBase GetHourBox()
        {
            return _hourBox;
        }

        public CPViewBase GetMinuteBox()
        {
            return _minuteBox;
        }

        public CPIconLabelButton GetAMPM()
        {
            return _amPm;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double xMargin = 0;
            double rightMargin = CurrentTheme.Padding5;
            double border = CurrentTheme.Padding10;
            double yMargin = (h / 2.0) - (_minSize / 2);

            _title.CalculateSizeToFit();
            double titleW = _title.GetCalculatedWidth();
            double titleH = _title.GetCalculatedHeight();
            MeasureView(_title, xMargin, yMargin, titleW, _minSize);

            _amPm.CalculateSizeToFit();
            double amPmW = _amPm.GetCalculatedWidth();
            double amPmH = _amPm.GetCalculatedHeight();

            _timeSeparator.CalculateSizeToFit();
            double timeSepW = _timeSeparator.GetCalculatedWidth();
            double timeSepH = _timeSeparator.GetCalculatedHeight();

            // Everything except the title is packed from the right: the AM/PM button, a gap of
            // border, then three _minSize slots. With w 300, amPmW 60, border 10 and _minSize 40,
            // the hour box spans 110 to 150.
            double hourStart = w - xMargin - amPmW - border - (3 * _minSize);
            // Each border frame is inset by half of border on every side, so it is border smaller
            // than the box it surrounds.
            MeasureView(_hourBorder, hourStart + (border / 2.0), yMargin + (border / 2.0), _minSize - border, _minSize - border);
            MeasureView(_hourBox, hourStart, yMargin, _minSize, _minSize);

            // Each step advances by _minSize minus border; in the example the separator is centred
            // at 160 and the minute box spans 170 to 210, leaving 30 before the AM/PM button at
            // 240.
            hourStart = hourStart + _minSize - border;
            MeasureView(_timeSeparator, hourStart + (_minSize / 2.0) - (timeSepW / 2.0), (h / 2.0) - (timeSepH / 2.0), timeSepW, timeSepH);

            hourStart = hourStart + _minSize - border;
            MeasureView(_minuteBorder, hourStart + (border / 2.0), yMargin + (border / 2.0), _minSize - border, _minSize - border);
            MeasureView(_minuteBox, hourStart, (h / 2.0) - (_minSize / 2.0), _minSize, _minSize);

            MeasureView(_amPm, w - xMargin - amPmW, yMargin, amPmW, _minSize);
        }

        public override void Unload()
        {
            base.Unload();
            // Removes the text-view group that both boxes joined in the constructor.
            CPTextViewManager.UnregisterGroup(ContextId, "CPTimeEntryView");
        }

        public override void Enable()
        {
            base.Enable();
            _hourBox.Enable();
            _minuteBox.Enable();
            _amPm.Enable();
        }

        public override void Disable()
        {
            base.Disable();
            _hourBox.Disable();
            _minuteBox.Disable();
            _amPm.Disable();
        }

        /// <summary>
        /// Height is always _minSize and width takes whatever limit is given; the getters return 0
        /// until this has run.
        /// </summary>
        public virtual void CalculateSizeToFit(double limitWidth)
        {
            _calcH = _minSize;
            _calcW = limitWidth;
        }

        public override double GetCalculatedWidth()
        {
            return _calcW;
        }

        public override double GetCalculatedHeight()
        {
            return _calcH;
        }

        private void UpdateTime()
        {
            int hour = NativeStringUtility.ConvertToInt(_hourBox.GetText());
            int minute = NativeStringUtility.ConvertToInt(_minuteBox.GetText());

            // Converts the 12-hour box value to 24-hour: 12 becomes 0, then _pm adds 12, so 12 AM
            // is hour 0, 12 PM is 12 and 3 PM is 15.
            if (hour == 12)
                hour = 0;
            if (_pm)
                hour += 12;

            int year = DateUtility.GetYearForDate(_time);
            int month = DateUtility.GetMonthForDate(_time);
            int day = DateUtility.GetDayForDate(_time);
            // Only year, month and day are kept from the previous _time; the time of day comes
            // entirely from the boxes and _pm.
            _time = DateUtility.CreateDate(month, day, year, hour, minute);

            if (_timeChanged != null)
                _timeChanged(_time);
        }

        public System.DateTime GetTime()
        {
            return _time;
        }

        double _calcW;
        double _calcH;
        double _minSize;
        bool _pm;
        System.DateTime _time;

    }
}
