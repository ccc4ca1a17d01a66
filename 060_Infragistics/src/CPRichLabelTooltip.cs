/**
 @class CPRichLabelTooltip

 A label with an inline color and intent that presented as a tooltip.
 */
namespace Infragistics
{
	/// <summary>
	/// Tooltip around one InteractiveLabel, padded by theme Padding10 horizontally and Padding5
	/// vertically. CalculateSizeToFit caches the sizes that the GetCalculated accessors and
	/// SizeChanged use.
	/// </summary>
	public class CPRichLabelTooltip : CPViewBase
	{
		private InteractiveLabel _ttInteractiveLabel;

		private double _calcH, _calcW, _mlw, _mlh, _hPadding, _vPadding;

		public CPRichLabelTooltip(string contextId, string richText, CPList richTriggers) : base(contextId)
		{
			SetBackgroundColor(CurrentTheme.ForegroundColor.Native);

			_ttInteractiveLabel = new InteractiveLabel(ContextId);
			// Regular and bold font names are both given, and the tooltip foreground serves as
			// both label colors.
			_ttInteractiveLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFontName, CurrentTheme.BoldFontName);
			_ttInteractiveLabel.SetText(richText, richTriggers);
			_ttInteractiveLabel.SetColors(CurrentTheme.TooltipColor.Foreground.Color, CurrentTheme.TooltipColor.Foreground.Color);
			AddSubview(_ttInteractiveLabel);
			
			_vPadding = CurrentTheme.Padding5;
			_hPadding = CurrentTheme.Padding10;
		}
		
		public override void CalculateSizeToFit()
		{
            base.CalculateSizeToFit();
            double hp = _hPadding * 2;
			double maxTooltipWidth = CurrentTheme.MaxTooltipWidth - hp;
			_ttInteractiveLabel.CalculateSizeToFit();
			_mlw = _ttInteractiveLabel.GetCalculatedWidth();
			// Wrapping is switched on only when the unwrapped width exceeds the theme maximum
			// minus both paddings; the label is then measured again at that width.
			if (_mlw > maxTooltipWidth)
			{
				_ttInteractiveLabel.SetTextWrapping(true);

				// re-calculate label size
				_ttInteractiveLabel.CalculateSizeToFit(maxTooltipWidth);
				_mlw = _ttInteractiveLabel.GetCalculatedWidth();
			}
            _mlh = _ttInteractiveLabel.GetCalculatedHeight();
			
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

			// A zero _mlw means no measurement yet, so layout runs it first.
			if (_mlw == 0)
			{
				CalculateSizeToFit();
			}

			MeasureView(_ttInteractiveLabel, _hPadding, _vPadding, _mlw, _mlh);
		}
	}
}
