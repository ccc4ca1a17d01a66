/*
 * A multi-line CPTextView whose text box wraps, accepts Enter as a newline and aligns its content
 * to the top. Both the hint label and the text box are placed TextBoxPadding from the top,
 * ignoring the given y.
 */
using System.Windows.Media.Animation;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics
{
	public class CPMultilineTextView : CPTextView
	{
		public CPMultilineTextView(string contextId) : base(contextId)
		{
			
		}
		protected override void SetupTextBoxProperties()
		{
			base.SetupTextBoxProperties();
			TextBox tb = (TextBox)_field;
			tb.TextWrapping = TextWrapping.Wrap;
			tb.AcceptsReturn = true;
			tb.VerticalContentAlignment = VerticalAlignment.Top;
		}
		public override double GetCalculatedHeight()
		{
			// Uses the field's last desired height plus padding above and below. For example, 60
			// with a padding of 4 gives 68.
			return _field.DesiredSize.Height + TextBoxPadding * 2;
		}
		protected override void LayoutHintText(CPLabel label, double x, double y, double w, double h)
		{
			label.CalculateSizeToFit(w);
			double hh = label.GetCalculatedHeight();
			MeasureView(label, x, TextBoxPadding, w, hh);
		}
		protected override void LayoutTextBox(Control textbox, double x, double y, double w, double h)
		{
			MeasureView(textbox, x, TextBoxPadding, w, h - TextBoxPadding * 2);
		}
	}
}
