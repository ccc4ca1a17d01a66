/*
 * Grid cell that hosts one numeric text view filling its whole area. The constructor builds that
 * view, keeps it from taking focus on its own, and applies theme colors, right alignment, border
 * and corner radius before EnsureFont. The overrides below pass enable, disable, font and size
 * changes on to the inner view. When the cell itself gains focus, it hands focus to the inner
 * view.
 */
using System.Windows.Controls;

namespace Infragistics
{
    public class CPGridViewNumericTextBoxCell : CPGridViewItemCell
    {
        CPNumericTextView _numericTextBox;
        public CPGridViewNumericTextBoxCell(string contextId, string sizingGuide, string identifier, bool isDecimal) : base(contextId, sizingGuide, identifier)
        {
            _numericTextBox = new CPNumericTextView(ContextId, isDecimal);
            // The inner view does not take focus by itself; ElementGotFocus below moves focus into
            // it when the cell is focused.
            _numericTextBox.IsFocusable = false;
            AddSubview(_numericTextBox);
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _numericTextBox.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _numericTextBox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
            _numericTextBox.SetTextAlignment(System.Windows.TextAlignment.Right);
            SetBorderWidth(CurrentTheme.BorderWidth1);
            SetCornerRadius(CurrentTheme.ItemCornerRadius);
            SetBorderColor(CurrentTheme.DividerColor.Native);
            EnsureFont();
        }
        public CPNumericTextView NumericTextView
        {
            get { return _numericTextBox; }
        }

        public override void Disable()
        {
            base.Disable();
            _numericTextBox.Disable();
        }

        public override void Enable()
        {
            base.Enable();
            _numericTextBox.Enable();
        }

        public override bool HasCenterContentArea
        {
            get
            {
                return true;
            }
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            NumericTextView.SetFocus();
        }

        protected override void ApplyFont(float fontSize, System.Windows.Media.FontFamily font)
        {
            base.ApplyFont(fontSize, font);
            _numericTextBox.SetFont(fontSize, font);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The text view covers the full cell, from origin 0,0 to the new width and height.
            MeasureView(_numericTextBox, 0, 0, w, h);
        }
    }
}
