/*
 * Popup footer holding a single text input cell created with the "footer" identifier. Its height
 * is fixed at the theme's small hit size, its width follows the input cell, and each resize
 * stretches the input over the whole footer.
 */
using System.Windows;

namespace Infragistics
{
	public class CPPopupListFooterWithTextInput : CPPopupFooter
	{
		private CPPopupTextInputCell _textInput;

		public CPPopupListFooterWithTextInput(string contextId, string text, string hintText, string buttonText, ObjectBlock buttonClicked) : base(contextId)
		{
			_textInput = new CPPopupTextInputCell(contextId, text, hintText, buttonText, buttonClicked, "footer");
			AddSubview(_textInput);
		}

		public override double GetCalculatedHeight()
		{
			return CurrentTheme.SmallHitSize;
		}

		public override double GetCalculatedWidth()
		{
			return _textInput.GetCalculatedWidth();
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			MeasureView(_textInput, 0, 0, w, h, 1.0);
		}
	}
}
