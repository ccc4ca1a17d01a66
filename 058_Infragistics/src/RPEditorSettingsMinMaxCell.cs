/*
 * Shows two labelled numeric boxes, one row above the other, that edit MinValue and MaxValue of
 * the bound RPEditorSettingsInfo. DataSet copies both values, hint texts and rich tooltips into
 * the boxes. When either box loses focus, ValueChanged reads both boxes back into the info and
 * invokes its ItemClickedAction. The _minHasFocus flag is written by the focus callbacks,
 * ElementGotFocus and the Tab commands, and read by GetSupportedKeyCommands, which offers a
 * forward move from min to max or a back move from max to min. TextLabelAreaChanged right-aligns
 * both rows and returns the width left for the text label.
 */
using System;
using System.Windows.Input;

namespace Infragistics
{
    public class RPEditorSettingsMinMaxCell : RPEditorSettingsBaseCell
    {


        CPLabel _minLabel;
        CPLabel _maxLabel;

        CPGridViewNumericTextBoxCell _minTextView;
        CPGridViewNumericTextBoxCell _maxTextView;
        /// <summary>
        /// True while the min box is treated as the active one; it decides which single Tab command
        /// GetSupportedKeyCommands adds.
        /// </summary>
        Boolean _minHasFocus;
        public RPEditorSettingsMinMaxCell(String contextId, String identifier) : base(contextId, identifier)
        {
            _minLabel = new CPLabel(ContextId);
            _minLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Min));
            _minLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            ContentContainer.AddSubview(_minLabel);
            _minTextView = new CPGridViewNumericTextBoxCell(ContextId, SizingGuide.Name, "minCell", true);
            // The flag passed to the shared handlers tells them which box raised the event: true
            // for min, false for max.
            _minTextView.NumericTextView.RegisterGotFocus(new ExecutionBlock(() => { TextBoxGotFocus(true); }));
            _minTextView.NumericTextView.RegisterLostFocus(new ExecutionBlock(() => { TextBoxLostFocus(true); }));
            ContentContainer.AddSubview(_minTextView);

            _maxLabel = new CPLabel(ContextId);
            _maxLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Max));
            _maxLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            ContentContainer.AddSubview(_maxLabel);
            _maxTextView = new CPGridViewNumericTextBoxCell(ContextId, SizingGuide.Name, "maxCell", true);
            _maxTextView.NumericTextView.RegisterGotFocus(new ExecutionBlock(() => { TextBoxGotFocus(false); }));
            _maxTextView.NumericTextView.RegisterLostFocus(new ExecutionBlock(() => { TextBoxLostFocus(false); }));
            ContentContainer.AddSubview(_maxTextView);
            this.Disable();
        }


        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            // Focusing the cell always enters through the min box and resets the flag, so the next
            // command query offers the forward move.
            _minTextView.ElementGotFocus();
            _minTextView.NumericTextView.SelectAllText();
            _minHasFocus = true;
        }

        public override void ElementLostFocus()
        {
            // Both boxes are blurred and their tooltips hidden, whichever one was active, before
            // native focus is cleared.
            base.ElementLostFocus();
            _minTextView.ElementLostFocus();
            _minTextView.HideTooltip();
            _minTextView.NumericTextView.LostFocus();

            _maxTextView.ElementLostFocus();
            _maxTextView.HideTooltip();
            _maxTextView.NumericTextView.LostFocus();
            NativeUIUtility.Utility().ClearFocus();
        }

        public override CPList GetSupportedKeyCommands()
        {
            CPList commands = base.GetSupportedKeyCommands();

            // Only one of the two commands is present at a time, chosen by _minHasFocus at the
            // moment of the call.
            if (_minHasFocus)
            {
                commands.Add(new CPKeyCommand(new CPKeyCombo("Move Focus Forward", Key.Tab, false, false, false), new CPKeyboardCommandBlock(
                    (k) =>
                {
                    _minTextView.ElementLostFocus();
                    _maxTextView.ElementGotFocus();
                    _maxTextView.NumericTextView.SelectAllText();
                    // Clearing the flag makes the next query offer the back move instead.
                    _minHasFocus = false;
                })));
            }
            else
            {
                commands.Add(new CPKeyCommand(new CPKeyCombo("Move Focus Back", Key.Tab, false, true, false), new CPKeyboardCommandBlock(
                    (k) =>
                    {
                        _maxTextView.ElementLostFocus();
                        _minTextView.ElementGotFocus();
                        _minTextView.NumericTextView.SelectAllText();
                        _minHasFocus = true;
                    })));
            }
            return commands;
        }

        void TextBoxGotFocus(bool isMin)
        {
            // Clicking straight into the max box sets the flag to false, so Tab direction follows
            // the box the user actually chose.
            _minHasFocus = isMin;
            if (isMin)
            {
                _minTextView.ShowTooltip();
            }

            else
                _maxTextView.ShowTooltip();
        }

        void TextBoxLostFocus(bool isMin)
        {
            // Both boxes are written back on every commit, even when only one was edited, and the
            // value is committed before the tooltip is hidden.
            ValueChanged();
            if (isMin)
            {
                _minTextView.HideTooltip();
            }
            else
                _maxTextView.HideTooltip();
        }

        void ValueChanged()
        {
            // Does nothing while no data is bound.
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
                info.MinValue = _minTextView.NumericTextView.GetValue();
                info.MaxValue = _maxTextView.NumericTextView.GetValue();
                info.ItemClickedAction.Invoke(info);
            }
        }

        /// <summary>
        /// Splits the height into two equal rows and centers each label and box vertically in its
        /// row; rows are placed from 0, not from y. Each row is right-aligned so its box ends
        /// leftPad short of the right edge. Example: if the min label measures 30 wide, Padding15
        /// is 15, Padding10 is 10 and the densified box width is 110, minWidth is 165, so the label
        /// starts at x + w - 165 and the box at x + w - 120.
        /// </summary>
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            double boxWidth = NativeUIUtility.Utility().Densify(110);
            double sectionHeight = h / 2;
            double boxHeight = NativeUIUtility.Utility().Densify(40);
            double padding = CurrentTheme.Padding15;
            double leftPad = CurrentTheme.Padding10;

            _minLabel.CalculateSizeToFit();
            double height = _minLabel.GetCalculatedHeight();
            double width = _minLabel.GetCalculatedWidth();
            double minWidth = leftPad + width + padding + boxWidth;

            double newX = x + (w - minWidth);
            double newY = 0;
            ContentContainer.MeasureView(_minLabel, newX, newY + (sectionHeight / 2) - height / 2, width, height, ResolveOpacity(RestOpacity, false));
            newX += width + padding;
            ContentContainer.MeasureView(_minTextView, newX, newY + (sectionHeight / 2) - boxHeight / 2, boxWidth, boxHeight, ResolveOpacity(1, false));

            newY += sectionHeight;
            _maxLabel.CalculateSizeToFit();
            height = _maxLabel.GetCalculatedHeight();
            width = _maxLabel.GetCalculatedWidth();
            double maxWidth = leftPad + width + padding + boxWidth;

            newX = x + (w - maxWidth);
            ContentContainer.MeasureView(_maxLabel, newX, newY + (sectionHeight / 2) - height / 2, width, height, ResolveOpacity(RestOpacity, false));
            newX += width + padding;
            ContentContainer.MeasureView(_maxTextView, newX, newY + (sectionHeight / 2) - boxHeight / 2, boxWidth, boxHeight, ResolveOpacity(1, false));
            // The wider row sets the space taken, so the text label overlaps neither row.
            return w - Math.Max(minWidth, maxWidth);

        }

        protected override void DataSet()
        {
            base.DataSet();
            // Both text views join TextInputGrouping on each bind; Cleanup removes them again.
            CPTextViewManager.Register(_minTextView.NumericTextView, TextInputGrouping);
            CPTextViewManager.Register(_maxTextView.NumericTextView, TextInputGrouping);
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
            _minTextView.NumericTextView.SetValue(info.MinValue);
            _minTextView.NumericTextView.SetHintText(info.MinHintText);

            _minTextView.SetRichTooltip(info.MinRichTooltip, info.MinRichTooltipTriggers);

            _maxTextView.NumericTextView.SetValue(info.MaxValue);
            _maxTextView.NumericTextView.SetHintText(info.MaxHintText);
            _maxTextView.SetRichTooltip(info.MaxRichTooltip, info.MaxRichTooltipTriggers);
        }


        protected override void Cleanup()
        {
            base.Cleanup();
            CPTextViewManager.UnregisterTextView(_minTextView.NumericTextView);
            CPTextViewManager.UnregisterTextView(_maxTextView.NumericTextView);
        }


        protected override void ItemDisabledStateSet(bool disabled)
        {

            if (disabled)
            {
                // IgnoreDisabledOpacity is true only while the boxes are enabled.
                this.IgnoreDisabledOpacity = false;
                _minTextView.Disable();
                _maxTextView.Disable();
            }
            else
            {
                this.IgnoreDisabledOpacity = true;
                _minTextView.Enable();
                _maxTextView.Enable();
            }
        }
    }
}
