/*
 * Shows a settings row with one numeric box that edits DisplayNumeric of the bound
 * RPEditorSettingsInfo. DataSet fills the box from the info and applies text and hint colors,
 * using the theme colors when a color is 0. Leaving the box or pressing Enter writes the value
 * back and invokes ItemClickedAction. Focusing or clicking the cell focuses the box and selects
 * its text, and TextLabelAreaChanged right-aligns the box.
 */
using System;

namespace Infragistics
{
    public class RPEditorSettingsNumericCell : RPEditorSettingsBaseCell
    {

        CPGridViewNumericTextBoxCell _numericTextbox;

        public RPEditorSettingsNumericCell(String contextId, String identifier) : base(contextId, identifier)
        {
            _numericTextbox = new CPGridViewNumericTextBoxCell(ContextId, SizingGuide.Name, "x", true);
            // One block serves both events, so Enter commits the value without the user having to
            // leave the box.
            ExecutionBlock block = new ExecutionBlock(() => { TextBoxValueChanged(); });
            _numericTextbox.NumericTextView.RegisterLostFocus(block);
            _numericTextbox.NumericTextView.RegisterEnterKeyPressed(block);
            ContentContainer.AddSubview(_numericTextbox);
            this.Disable();
            this.IgnoreDisabledOpacity = true;
        }

        void TextBoxValueChanged()
        {
            // Edits made while no data is bound are not written anywhere.
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;
                info.DisplayNumeric = _numericTextbox.NumericTextView.GetValue();

                info.ItemClickedAction.Invoke(info);
            }
        }


        protected override void DataSet()
        {
            base.DataSet();
            // Joins TextInputGrouping on each bind; Cleanup unregisters the same view.
            CPTextViewManager.Register(_numericTextbox.NumericTextView, TextInputGrouping);
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
            _numericTextbox.NumericTextView.SetValue(info.DisplayNumeric);
            _numericTextbox.NumericTextView.SetHintText(info.DisplayHint);

            // A color of 0 counts as unset and falls back to the theme color, for both text and
            // hint.
            if (info.DisplayStringColor != 0)
                _numericTextbox.NumericTextView.SetTextColor(NativeColorUtility.ConvertIntToNativeColor(info.DisplayStringColor));
            else
                _numericTextbox.NumericTextView.SetTextColor(CurrentTheme.ForegroundColor.Native);
            if (info.DisplayHintColor != 0)
                _numericTextbox.NumericTextView.SetHintTextColor(NativeColorUtility.ConvertIntToNativeColor(info.DisplayHintColor));
            else
                _numericTextbox.NumericTextView.SetHintTextColor(CurrentTheme.HintTextColor.Native);

            // The border width only changes when HideBorder is set.
            if (info.HideBorder)
                _numericTextbox.SetBorderWidth(0);

            UIUtility.SetAccessibilityName(_numericTextbox, "textbox_EditorSettings_", info.DisplayNameLocalizationKey, "_text");
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            _numericTextbox.NumericTextView.SetFocus();
            _numericTextbox.NumericTextView.SelectAllText();
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            _numericTextbox.NumericTextView.LostFocus();
            _numericTextbox.NumericTextView.ClearFocus();
        }
        protected override void HandleClick(double x, double y)
        {
            _numericTextbox.NumericTextView.SetFocus();
            _numericTextbox.NumericTextView.SelectAllText();
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            double boxWidth = NativeUIUtility.Utility().Densify(110);
            double boxHeight = NativeUIUtility.Utility().Densify(40);
            double padding = CurrentTheme.Padding5;
            // The box ends Padding5 short of the right edge and is centered vertically.
            MeasureView(_numericTextbox, (x + w) - boxWidth - padding, (h - boxHeight) / 2, boxWidth, boxHeight, 1);
            // Example: with w 300, a densified box width of 110, Padding5 of 5 and Padding10 of
            // 10, the label keeps 175.
            return w - boxWidth - padding - CurrentTheme.Padding10;
        }
        protected override void Cleanup()
        {
            base.Cleanup();
            CPTextViewManager.UnregisterTextView(_numericTextbox.NumericTextView);
        }
    }
}
