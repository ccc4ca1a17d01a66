/*
 * Switch row that adds a subtitle, an optional right-hand value label placed just left of the
 * switch, and dimming driven by the info's DisableTextView. DataSet sets texts, colors and
 * opacity. TextLabelAreaChanged then places the switch at the far right, puts the label before it
 * when present, and returns the width left for the main text.
 */
using System;
using Infragistics.Reveal.Framework;

namespace Infragistics
{
    public class RPEditorSettingsExtendedSwitchCell : RPEditorSettingsSwitchCell
    {
		#region Constructors
		public RPEditorSettingsExtendedSwitchCell(String contextId, String identifier)
            : base(contextId, identifier)
        {
			_rightLabel = new CPLabel(this.ContextId);
			_rightLabel.SetFont((Single)this.CurrentTheme.FontSizeSecondary, this.CurrentTheme.RegularFont);
			// The label stays hidden until a bind provides a non-blank value.
			_rightLabel.IsHidden = true;
			this.ContentContainer.AddSubview(_rightLabel);
        }

		#endregion Constructors

		#region Private Methods

		#endregion Private Methods

		#region RPEditorSettingsBaseCell

		protected override void DataSet()
		{
			base.DataSet();

			RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;

			this.SubTextLabel.SetText(info.DisplaySubString);

			// A single opacity value drives the text colors, the icon opacity and whether hover or
			// press opacity applies.
			double alpha = info.DisableTextView ? CurrentTheme.DisabledOpacity : CurrentTheme.RestOpacity;

			if (info.DisableTextView)
			{
				// The 0 to 1 opacity is scaled to a 0 to 255 alpha channel, so for example 0.5
				// gives (int)127.5 = 127.
				this.TextLabel.SetTextColor(ColorUtility.ApplyAlphaToNativeColor((int)(alpha * 255), this.CurrentTheme.ForegroundColor.Native));
				this.SubTextLabel.SetTextColor(ColorUtility.ApplyAlphaToNativeColor((int)(alpha * 255), this.CurrentTheme.ForegroundColor.Native));
			}
			else
			{
				this.TextLabel.SetTextColor(this.CurrentTheme.ForegroundColor.Native);
				this.SubTextLabel.SetTextColor(this.CurrentTheme.ForegroundColor.Native);
			}

			this.IconRestOpacity = alpha;

			// Disabled-looking rows do not change opacity on hover or press.
			this.SupportsInteractionOpacity = !info.DisableTextView;

			_rightLabel.SetText(info.DisplayStringValue);
			// A blank value hides the label, so layout reserves no space for it.
			_rightLabel.IsHidden = CPStringUtility.IsBlank(info.DisplayStringValue);
		}

		#region Sizing

		protected override double TextLabelAreaChanged( double x, double y, double w, double h)
        {
            double switchWidth = _switch.GetCalculatedWidth();

            // The switch is laid out as a square, switchWidth on each side, at the right edge and
            // vertically centred in the given height.
            this.ContentContainer.MeasureView(_switch, x + w - switchWidth, (h / 2 - switchWidth / 2), switchWidth, switchWidth, 1);

            double rightTextWidth = 0;
            if (!_rightLabel.IsHidden)
            {
                // The label may use the width remaining after the switch.
                _rightLabel.CalculateSizeToFit(w - switchWidth);

                double myWidth = _rightLabel.GetCalculatedWidth();
                double myHeight = _rightLabel.GetCalculatedHeight();

                // The label sits one padding gap left of the switch. For example, with w=300, a
                // switch width of 40, a label width of 60 and padding 10, rightTextWidth is 70,
                // the label starts at x+190, and 190 is returned for the main text.
                rightTextWidth = myWidth + this.CurrentTheme.Padding10;
                this.ContentContainer.MeasureView(_rightLabel, x + w - switchWidth - rightTextWidth, h / 2 - myHeight / 2, myWidth, myHeight);
            }

            return w - (switchWidth + rightTextWidth);
        }

		#endregion Sizing

		#endregion RPEditorSettingsBaseCell

		#region Private Data

		CPLabel _rightLabel;

		#endregion Private Data
	}
}
