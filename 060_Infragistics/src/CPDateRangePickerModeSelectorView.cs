/*
 * Shows one end of the date range picker as a label above a bordered box. The box holds the chosen
 * date or a placeholder, plus an optional clear icon, and an accent triangle sits under it while
 * selected. The owning picker supplies the click and clear callbacks and drives state through
 * SetDate and SetSelectedState; both update the text and the clear-button visibility, then request
 * a new layout. SizeChanged reads _isSelected and _isDateSet to choose the box opacity and whether
 * the triangle shows.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class CPDateRangePickerModeSelectorView : CPInteractionView
    {
        /// <summary>
        /// The constructor's identifier is compared against these two values. Any other value makes
        /// both IsStartDate and IsDueDate false.
        /// </summary>
        public const int STARTDATE_IDENTIFIER = 0;
        public const int DUEDATE_IDENTIFIER = 1;

        private CPLabel _label;
        private CPView _button;
        private CPLabel _buttonText;
        private CPDateRangePickerModeIndicator _indicator;
        private CPIconButton _clearButton;

        private bool _isSelected;
        /// <summary>
        /// True when the shown date is non-null. It controls clear-button visibility and the box
        /// opacity while unselected.
        /// </summary>
        private bool _isDateSet;

        private ExecutionBlock _onClickHandler;
        private int _identifier;
        /// <summary>
        /// Placeholder text shown in the box when the date is null.
        /// </summary>
        private string _noValueSetText;

        public CPDateRangePickerModeSelectorView(string contextId, int identifier, string labelText, string buttonText, ExecutionBlock onClick, ExecutionBlock onClear, PathIcon clearButtonIcon)
            : base(contextId)
        {
            _identifier = identifier;
            _noValueSetText = buttonText;
            _onClickHandler = onClick;

            CPTheme theme = CurrentTheme;

            _label = new CPLabel(ContextId);
            _label.SetText(labelText);
            AddSubview(_label);

            _button = new CPView(ContextId);
            _button.SetBorderWidth(CurrentTheme.BorderWidth1);
            _button.SetCornerRadius(theme.ItemCornerRadius);
            AddSubview(_button);

            _indicator = new CPDateRangePickerModeIndicator(ContextId);
            AddSubview(_indicator);

            _buttonText = new CPLabel(ContextId);
            AddSubview(_buttonText);

            // Without an icon no clear button exists, and each later use of _clearButton checks it
            // for null.
            if (clearButtonIcon != null)
            {
                _clearButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard);
                _clearButton.SetIcon(clearButtonIcon);
                _clearButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
                {
                    if (onClear != null)
                    {
                        onClear.Invoke();
                    }
                }));
                AddSubview(_clearButton);
            }

            SupportsInteractionOpacity = true;
        }

        /// <summary>
        /// Resets only the shown date; selection state and styling are left unchanged.
        /// </summary>
        public void Clear()
        {
            SetDate(null);
        }

        // Element accessing methods
        public bool IsSelected
        {
            get { return _isSelected; }
        }

        public bool IsStartDate
        {
            get { return _identifier == STARTDATE_IDENTIFIER; }
        }

        public bool IsDueDate
        {
            get { return _identifier == DUEDATE_IDENTIFIER; }
        }

        /// <summary>
        /// Runs the base click handling first, then the owner's callback, which in the picker
        /// switches mode.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            ExecutionBlock target = _onClickHandler;
            if (target != null)
            {
                target.Invoke();
            }
        }

        /// <summary>
        /// Changes the text and the clear-button state but not the colors or the selection, unlike
        /// SetSelectedState.
        /// </summary>
        public void SetDate(CPDateTime date)
        {
            _buttonText.SetText(GetButtonText(date));
            _isDateSet = CPDateRangePicker.HasValue(date);
            EnsureClearButtonVisibility();
            TriggerSizeChanged();
        }

        /// <summary>
        /// Selected gets an accent bold label and a thick accent border. Unselected gets a
        /// rest-opacity foreground label and a thin foreground border. The date text is regular
        /// body font at rest opacity either way.
        /// </summary>
        public void SetSelectedState(bool selected, CPDateTime date)
        {
            CPTheme res = CurrentTheme;

            string resolvedText = GetButtonText(date);
            CPThemeColor foreTextColor = res.GetForegroundColorWithAlpha(res.RestOpacity);

            _buttonText.SetText(resolvedText);
            _buttonText.SetTextColor(foreTextColor.Native);
            _buttonText.SetFont(res.FontSizeBody, res.RegularFont);

            if (selected)
            {
                _label.SetTextColor(res.AccentColor.Native);
                _label.SetFont(res.FontSizeBody, res.BoldFont);
                _button.SetBorderWidth(CurrentTheme.BorderWidth2);
                _button.SetBorderColor(res.AccentColor.Native);
            }
            else
            {
                _label.SetTextColor(foreTextColor.Native);
                _label.SetFont(res.FontSizeBody, res.RegularFont);
                _button.SetBorderWidth(CurrentTheme.BorderWidth1);
                _button.SetBorderColor(res.ForegroundColor.Native);
            }

            _isSelected = selected;
            _isDateSet = CPDateRangePicker.HasValue(date);
            EnsureClearButtonVisibility();
            TriggerSizeChanged();
        }

        private void EnsureClearButtonVisibility()
        {
            if (_clearButton != null)
            {
                _clearButton.IsHidden = !_isDateSet;
            }
        }

        private string GetButtonText(CPDateTime date)
        {
            return (date != null) ? date.SimpleDateString : _noValueSetText;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            CPTheme res = CurrentTheme;

            double labelH, x, y, distanceFromTopOfBackground;


            _label.CalculateSizeToFit();
            double labelW = _label.GetCalculatedWidth();
            labelH = _label.GetCalculatedHeight();
            x = 0;
            y = 0;
            MeasureView(_label, x, y, labelW, labelH, 1.0);
            y = y + labelH + Padding;

            // The box takes the height left below the label and its gap, minus the triangle's
            // height, so the triangle fits underneath.
            double backgroundHeight = h - y - NativeUIUtility.Utility().Densify(CPDateRangePickerModeIndicator.DEFAULT_HEIGHT_NORMALIZED);

            double opacity;
            // Box opacity is full when selected, rest opacity when unselected with a date, and
            // disabled opacity when unselected and empty.
            if (_isSelected)
            {
                opacity = 1;
            }
            else
            {
                opacity = _isDateSet ? res.RestOpacity : res.DisabledOpacity;
            }

            double opacityResolved = ResolveOpacity(opacity, true);

            MeasureView(_button, x, y, w, backgroundHeight, opacityResolved);

            // indicator (only on the part of the grid to invoke the time control)
            if (_isSelected)
            {
                _indicator.IsHidden = false;

                double indicatorWidth = NativeUIUtility.Utility().Densify(CPDateRangePickerModeIndicator.DEFAULT_WIDTH_NORMALIZED);
                double indicatorHeight = NativeUIUtility.Utility().Densify(CPDateRangePickerModeIndicator.DEFAULT_HEIGHT_NORMALIZED);
                // The triangle starts one densified unit above the box bottom so it overlaps the
                // border instead of leaving a gap.
                distanceFromTopOfBackground = backgroundHeight - NativeUIUtility.Utility().Densify(1);
                double indicatorX = w / 2.0 - indicatorWidth / 2.0;
                double indicatorY = y + distanceFromTopOfBackground;

                MeasureView(_indicator, indicatorX, indicatorY, indicatorWidth, indicatorHeight);
            }
            else
            {
                _indicator.IsHidden = true;
            }

            double clearButtonSize = 0;
            double clearButtonPadding = 0;
            if (_clearButton != null)
            {
                _clearButton.CalculateSizeToFit();
                clearButtonSize = _clearButton.GetCalculatedWidth();
                clearButtonPadding = res.Padding5;
            }
            _buttonText.CalculateSizeToFit();
            // Caps the date text to the width left after the left Padding10 and the clear button
            // with its Padding5 inset, so long text cannot run under the icon.
            double buttonTextWidth = Math.Min(_buttonText.GetCalculatedWidth(), (w - res.Padding10 - clearButtonSize - clearButtonPadding));

            // Uses the label height for the text and centers it vertically in the box.
            MeasureView(_buttonText, res.Padding10, y + (backgroundHeight / 2.0 - labelH / 2.0), buttonTextWidth, labelH);

            if (_clearButton != null)
            {
                MeasureView(_clearButton, w - clearButtonSize - clearButtonPadding, y + (backgroundHeight / 2.0 - clearButtonSize / 2.0), clearButtonSize, clearButtonSize);
            }
        }

        /// <summary>
        /// The box is fixed at 40 densified units. Adding the label, the Padding gap and the
        /// triangle height means that laying out at exactly this height gives SizeChanged a
        /// backgroundHeight of 40 densified units.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            CPTheme res = CurrentTheme;

            _label.CalculateSizeToFit();
            double labelH = _label.GetCalculatedHeight();
            double backgroundHeight = NativeUIUtility.Utility().Densify(40);

            double height = labelH + backgroundHeight + (NativeUIUtility.Utility().Densify(CPDateRangePickerModeIndicator.DEFAULT_HEIGHT_NORMALIZED)) + Padding;
            return height;
        }

        public override double GetCalculatedWidth()
        {
            // Fixed width; the picker uses it as each selector's ideal width.
            return NativeUIUtility.Utility().Densify(150);
        }

        private double Padding
        {
            get { return CurrentTheme.Padding5; }
        }
    }
}
