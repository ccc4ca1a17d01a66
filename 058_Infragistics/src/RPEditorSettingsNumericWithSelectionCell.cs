/*
 * Adds a small numeric box, editing DisplayNumeric, to a drop-down row whose button shows
 * DisplayString. Leaving the box or pressing Enter writes the number back and invokes
 * ItemSecondaryAction. Enable and Disable are passed on to the box. A hidden box is skipped in
 * layout and, like a disabled one, when the row takes focus.
 */
using System;

namespace Infragistics
{
    public class RPEditorSettingsNumericWithSelectionCell : RPEditorSettingsDropDownCell
    {
        CPGridViewNumericTextBoxCell _numericTextboxCell;
        public RPEditorSettingsNumericWithSelectionCell(String contextId, String identifier) : base(contextId, identifier)
        {
            _numericTextboxCell = new CPGridViewNumericTextBoxCell(ContextId, SizingGuide.Name, "numericCell", true);
            // One block handles both lost focus and Enter, so either commits the value.
            ExecutionBlock block = new ExecutionBlock(() => { TextBoxValueChanged(); });
            _numericTextboxCell.NumericTextView.RegisterLostFocus(block);
            _numericTextboxCell.NumericTextView.RegisterEnterKeyPressed(block);
            ContentContainer.AddSubview(_numericTextboxCell);
        }

        protected override void DataSet()
        {
            base.DataSet();
            CPTextViewManager.Register(_numericTextboxCell.NumericTextView, TextInputGrouping);
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
            SetButtonText(info.DisplayString);
            _numericTextboxCell.NumericTextView.SetValue(info.DisplayNumeric);
        }

        public override void Disable()
        {
            base.Disable();
            _numericTextboxCell.Disable();
        }

        public override void Enable()
        {
            base.Enable();
            _numericTextboxCell.Enable();
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            // Focus moves into the box only when it is enabled and visible; otherwise only the
            // base focus handling runs.
            if (!_numericTextboxCell.IsDisabled() && !_numericTextboxCell.IsHidden)
            {
                _numericTextboxCell.ElementGotFocus();
                _numericTextboxCell.NumericTextView.SelectAllText();
            }
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            _numericTextboxCell.ElementLostFocus();
            _numericTextboxCell.NumericTextView.LostFocus();
            _numericTextboxCell.NumericTextView.ClearFocus();
        }

        public void TextBoxValueChanged()
        {
            // Edits made while no data is bound are dropped.
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
                info.DisplayNumeric = _numericTextboxCell.NumericTextView.GetValue();
                info.ItemSecondaryAction.Invoke(info);
            }
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // The base lays out the drop-down first and returns the width it leaves; the box is
            // placed at the right end of that remainder.
            w = base.TextLabelAreaChanged(x, y, w, h);
            if (!_numericTextboxCell.IsHidden)
            {
                double boxWidth = NativeUIUtility.Utility().Densify(60);
                double boxHeight = NativeUIUtility.Utility().Densify(40);
                // Example: if the base returns 200 and the densified box width is 60, the box
                // starts at x + 140 and 200 minus 60 minus Padding10 is returned.
                double newX = x + (w - boxWidth);
                MeasureView(_numericTextboxCell, newX, (h - boxHeight) / 2, boxWidth, boxHeight, 1);
                w -= (boxWidth + CurrentTheme.Padding10);
            }
            return w;
        }

        protected override void Cleanup()
        {
            base.Cleanup();
            CPTextViewManager.UnregisterTextView(_numericTextboxCell.NumericTextView);
        }
    }
}
