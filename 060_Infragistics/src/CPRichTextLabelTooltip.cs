/**
 @class CPRichTextLabelTooltip

 A label with an inline color and intent that presented as a tooltip.
 */
namespace Infragistics
{
	/// <summary>
	/// Tooltip that converts text plus rich text blocks into a RichTextDocument and shows it in a
	/// CPRichTextLabel, with theme padding around it.
	/// </summary>
	public class CPRichTextLabelTooltip : CPViewBase
	{
		private CPRichTextLabel _ttLabel;
        /// <summary>
        /// A positive value replaces the theme's max tooltip width; zero or a negative value keeps
        /// the theme value.
        /// </summary>
        public double MaxTooltipWidthOverride;
		private double _calcH, _calcW, _mlw, _mlh, _hPadding, _vPadding;

		public CPRichTextLabelTooltip(string contextId, string richText, CPList richTextBlocks) : base(contextId)
		{
			SetBackgroundColor(CurrentTheme.ForegroundColor.Native);

			// The editor document is converted into the display document that the label renders.
			RichTextEditorDocument ed = RichTextEditorDocument.FromTextAndBlocks(richText, richTextBlocks);
			RichTextDocument d = RichTextDocumentUtilities.FromEditorDocument(ContextId, ed, null);

			_ttLabel = new CPRichTextLabel(ContextId, false);
			_ttLabel.SetTextColor(CurrentTheme.TooltipColor.Foreground.Native);
			_ttLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			_ttLabel.Document = d;
			AddSubview(_ttLabel);
			
			_vPadding = CurrentTheme.Padding5;
			_hPadding = CurrentTheme.Padding10;
		}
		
		public override void CalculateSizeToFit()
		{
            base.CalculateSizeToFit();
            double hp = _hPadding * 2;
            double maxTooltipWidth = (this.MaxTooltipWidthOverride > 0 ? this.MaxTooltipWidthOverride : CurrentTheme.MaxTooltipWidth) - hp;
			// The label is always measured against the limit; e.g. an override of 300 with padding
			// 10 gives 280.
			_ttLabel.CalculateSizeToFit(maxTooltipWidth);
			_mlw = _ttLabel.GetCalculatedWidth();
			
			_mlh = _ttLabel.GetCalculatedHeight();
			
			_calcH = _mlh + _vPadding * 2;
			_calcW = _mlw + _hPadding * 2;
		}

		public override double GetCalculatedWidth()
		{
			return _calcW;
		}

		public override double GetCalculatedHeight()
		{
			return _calcH;
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			// Zero width means measurement has not run yet.
			if (_mlw == 0)
			{
				CalculateSizeToFit();
			}

			MeasureView(_ttLabel, _hPadding, _vPadding, _mlw, _mlh);
        }
    }
}
