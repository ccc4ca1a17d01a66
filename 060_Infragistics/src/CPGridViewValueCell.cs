/*
 * Item cell that shows a value label at the right of its text area and leaves the remaining width
 * to the base layout. SetValue sets the label text and lays the cell out again.
 * TextLabelAreaChanged sizes the label to fit, places it at the right edge and centers it
 * vertically. It then returns the width that is left.
 */
using System.Windows;

namespace Infragistics
{
    public class CPGridViewValueCell : CPGridViewItemCell
    {
        CPLabel _valueLabel;
        public CPGridViewValueCell(string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier)
        {
            

            _valueLabel = new CPLabel(contextId);
            ContentContainer.AddSubview(_valueLabel);

        }

        protected override void ApplyFont(float fontSize, System.Windows.Media.FontFamily font)
        {
            base.ApplyFont(fontSize, font);
            // The label may not exist yet when this override runs, so the font is applied only
            // once it does.
            if (_valueLabel != null)
                _valueLabel.SetFont(fontSize, font);
        }

        public CPLabel ValueLabel
        {
            get
            {
                return _valueLabel;
            }
        }
        public void SetValue(string value)
        {
            _valueLabel.SetText(value);
            LayoutCell();
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            _valueLabel.CalculateSizeToFit();
            double calcH = _valueLabel.GetCalculatedHeight();
            double calcW = _valueLabel.GetCalculatedWidth();
            MeasureView(_valueLabel, x + w - calcW, h / 2 - calcH / 2, calcW, calcH, ResolveOpacity(RestOpacity,true));


            // Example: w=300, label width 80 and padding 10 leave 210 for the base text label.
            return w - calcW - CurrentTheme.Padding10;
        }
    }
}
