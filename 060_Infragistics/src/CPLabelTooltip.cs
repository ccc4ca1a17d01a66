/*
 * Lays out a tooltip with a main label in a caller-chosen font and an optional sub label in the
 * theme's secondary font, both wrapped and clipped to 11 lines. CalculateSizeToFit measures the
 * labels, narrowing either one to the theme's maximum tooltip width minus padding, and caches the
 * sizes in fields. SizeChanged places the labels from those cached sizes and runs the measurement
 * itself if it has not run yet.
 */
using System;
/**
 @class CPLabelTooltip

 A label presented for a tooltip. The main label is sizable via the given font parameter, while the sub label is locked to the theme's font setting.
 */
namespace Infragistics
{
	public class CPLabelTooltip : CPViewBase
	{
		private CPLabel _mainLabel;
		private CPLabel _subLabel;
		private double _calcH, _calcW, _mlw, _mlh, _slw, _slh, _hPadding, _vPadding;

		public CPLabelTooltip(string contextId, string mainString, string subString, CPThemeColorSet color) : base(contextId)
		{
			SetupTooltip(mainString, subString, color, CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
		}

		public CPLabelTooltip(string contextId, string mainString, string subString, CPThemeColorSet color, float fontSize, System.Windows.Media.FontFamily font) : base(contextId)
		{
			SetupTooltip(mainString, subString, color, fontSize, font);
		}

		private void SetupTooltip(string mainString, string subString, CPThemeColorSet color, float fontSize, System.Windows.Media.FontFamily font)
		{
			// A null color set falls back to the theme tooltip colors.
			if (color == null)
			{
				color = CurrentTheme.TooltipColor;
			}

			_mainLabel = new CPLabel(ContextId);
			_mainLabel.SetFont(fontSize, font);
			_mainLabel.SetText(mainString);
			_mainLabel.SetTextWrapping(true);
			_mainLabel.SetTextClipping(true);
			_mainLabel.SetNumberOfLinesToClipBy(11);
			_mainLabel.SetTextColor(color.Foreground.Native);
			AddSubview(_mainLabel);

			// The sub label exists only for a non-empty string; otherwise _subLabel stays null,
			// which sizing and layout check.
			if (subString != null && subString.Length > 0)
			{
				_subLabel = new CPLabel(ContextId);
				_subLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
				_subLabel.SetText(subString);
				_subLabel.SetTextWrapping(true);
				_subLabel.SetTextClipping(true);
				_subLabel.SetNumberOfLinesToClipBy(11);
				_subLabel.SetTextColor(color.Foreground.Native);
				AddSubview(_subLabel);
			}

			_vPadding = CurrentTheme.Padding5;
			_hPadding = CurrentTheme.Padding10;
		}

		public override void CalculateSizeToFit()
		{
            base.CalculateSizeToFit();

			double hp = _hPadding * 2;
			double maxTooltipWidth = CurrentTheme.MaxTooltipWidth - hp;
			_mainLabel.CalculateSizeToFit();
			_mlw = _mainLabel.GetCalculatedWidth();
			// A label wider than the limit is measured again at that width so it wraps onto more
			// lines.
			if (_mlw > maxTooltipWidth)
			{
				// re-calculate label size
				_mainLabel.CalculateSizeToFit(maxTooltipWidth);
				_mlw = _mainLabel.GetCalculatedWidth();
			}
			_mlh = _mainLabel.GetCalculatedHeight();

			_slw = _slh = 0;
			if (_subLabel != null)
			{
				_subLabel.CalculateSizeToFit();
				_slw = _subLabel.GetCalculatedWidth();
				if (_slw > maxTooltipWidth)
				{
					// re-calculate label size
					_subLabel.SetTextWrapping(true);
					_subLabel.CalculateSizeToFit(maxTooltipWidth);
					_slw = _subLabel.GetCalculatedWidth();
				}
				_slh = _subLabel.GetCalculatedHeight();
			}

			// Height is raised to a density-scaled 40 and capped at the theme maximum; e.g. label
			// heights 20 and 14 with padding 5 give 44 before clamping.
			_calcH = _mlh + _slh + _vPadding * 2;
			_calcH = System.Math.Max(_calcH, NativeUIUtility.Utility().Densify(40));
			_calcH = System.Math.Min(_calcH, CurrentTheme.MaxTooltipHeight);
			_calcW = System.Math.Max(_slw, _mlw) + _hPadding * 2;
		}

		public override double GetCalculatedWidth()
		{
			return _calcW;
		}

		public override double GetCalculatedHeight()
		{
			return _calcH;
		}

		public void SetText(string mainText)
		{
			_mainLabel.SetText(mainText);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			// A zero main width means no measurement has been cached yet.
			if(_mlw == 0)
			{
				CalculateSizeToFit();
			}

			double y = _vPadding;
			// When both labels fit, y centres them as a block: h 60 with heights 20 and 14 gives y
			// = 30 - 17 = 13.
			if (_mlh + _slh < h)
			{
				y = (h / 2) - ((_mlh + _slh) / 2);
			}
			double mh = h - _vPadding * 2;

			// Main label height; Valid heights = [0, height]
			double vmh = _mlh;
			// mh is the inner height; the main label gives up space for the sub label only while
			// it is the taller of the two.
			if (vmh > _slh && vmh > mh - _slh)
			{
				vmh = mh - _slh;
			}
			
			MeasureView(_mainLabel, _hPadding, y, _mlw, vmh);

			y += vmh;
			mh -= vmh;

			if (_subLabel != null)
			{
				// If the main label used all the inner height, the sub label is hidden instead of
				// getting a zero or negative height.
				if (mh > 0)
				{
					_subLabel.IsHidden = false;
					MeasureView(_subLabel, _hPadding, y, _slw, mh);
				}
				else
				{
					_subLabel.IsHidden = true;
				}
			}
		}
	}
}
