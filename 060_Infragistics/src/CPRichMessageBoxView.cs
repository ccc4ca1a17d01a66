/*
 * Swaps the message box's plain question label for a read-only text view that can take rich
 * formatting blocks. The base constructor calls CreateQuestionLabel, so this override builds
 * _richQuestionLabel before this class's constructor body runs. The base sizing and layout then
 * reach the view through the two other overrides.
 */
using System.Windows;

namespace Infragistics
{
	public class CPRichMessageBoxView : CPMessageBoxView
	{
		private CPMessageTextView _richQuestionLabel;
		
		public CPRichMessageBoxView (string contextId, CPViewBase view, string title, PathIcon titleIcon, string question, CPList questionFormattingBlocks, string confirmText, string cancelText, System.Windows.Media.Color confirmColor, ExecutionBlock confirm, ExecutionBlock cancel, ExecutionBlock close) : base(contextId, view, title, titleIcon, question, confirmText, cancelText, confirmColor, confirm, cancel, close)
		{
			// Null or empty blocks leave only the plain text set in CreateQuestionLabel.
			if (questionFormattingBlocks != null && questionFormattingBlocks.Count > 0) {
				_richQuestionLabel.SetRichTextFormattingBlocks(questionFormattingBlocks);
			}
		}

		/// <summary>
		/// Runs inside the base constructor, so it can't use anything this class's constructor
		/// sets.
		/// </summary>
		protected override void CreateQuestionLabel(string text)
		{
			_richQuestionLabel = new CPMessageTextView (this.ContextId);
			_richQuestionLabel.SetTextColor (this.CurrentTheme.ForegroundColor.Native);
			_richQuestionLabel.TurnOffAutoCapitalization ();
			_richQuestionLabel.SetReadOnly (true);
			_richQuestionLabel.SetTextAlignment (TextAlignment.Center);
			_richQuestionLabel.SetFont (this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
			_richQuestionLabel.SetText (text);
			_richQuestionLabel.Name = UIUtility.GetValidAccessibilityName ("message_RichQuestionLabel_", text);
			
			AddSubview (_richQuestionLabel);
		}

		protected override double GetQuestionLabelCalculatedHeight(double width)
		{
			_richQuestionLabel.CalculateSizeToFit (width);
			return _richQuestionLabel.GetCalculatedHeight ();
		}

		protected override System.Windows.UIElement GetQuestionLabelView ()
		{
			return _richQuestionLabel;
		}
	}
}
