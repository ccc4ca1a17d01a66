/*
 * Shows a centered title over a subtitle. The constructor creates both labels wrapping and
 * center-aligned, and SizeChanged picks fonts by width and stacks the labels in the middle of the
 * view.
 */
using System;
using System.Linq;
using System.Windows;

namespace Infragistics
{
    public class RVDisplayMessageView : CPViewBase
    {

        private CPLabel _majorLabel;
        private CPLabel _minorLabel;

        public RVDisplayMessageView(string contextId, string mainTitle, string subTitle) : base(contextId)
        {
            _majorLabel = new CPLabel(this.ContextId);
            _majorLabel.SetTextWrapping(true);
            _majorLabel.SetTextAlignment(TextAlignment.Center);
            _majorLabel.SetText(mainTitle);
            this.AddSubview(_majorLabel);
            _minorLabel = new CPLabel(this.ContextId);
            _minorLabel.SetTextAlignment(TextAlignment.Center);
            _minorLabel.SetTextWrapping(true);
            _minorLabel.SetText(subTitle);
            this.AddSubview(_minorLabel);
        }

        /// <summary>
        /// Fonts are set before sizing because the calculated label sizes depend on them.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            if (!this.CurrentTheme.IsLargeArea(w))
            {
                _majorLabel.SetFont((float)CurrentTheme.FontSizeH3, CurrentTheme.MediumFont);
            }
            else
            {
                _majorLabel.SetFont((float)CurrentTheme.FontSizeH2, CurrentTheme.BoldFont);
            }
            _minorLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            double padding = this.CurrentTheme.Padding3;
            double betweenPadding = this.CurrentTheme.Padding10;
            double calculatedPadding = this.CurrentTheme.Padding40;
            // Both labels wrap within the width minus Padding40 on each side; a view narrower than
            // twice that padding clamps to zero.
            double availableWidth = System.Math.Max(0, w - (calculatedPadding * 2));
            _majorLabel.CalculateSizeToFit(availableWidth);
            double majorLabelWidth = _majorLabel.GetCalculatedWidth();
            double majorLabelHeight = _majorLabel.GetCalculatedHeight();
            _minorLabel.CalculateSizeToFit(availableWidth);
            double minorLabelWidth = _minorLabel.GetCalculatedWidth();
            double minorLabelHeight = _minorLabel.GetCalculatedHeight();
            // Example: if the label heights are 30 and 20, Padding3 is 3 and Padding10 is 10, the
            // container is 63, so at h = 263 the title starts at y = 100 and the subtitle at 133.
            // Padding10 only enlarges the block being centered; the labels sit just Padding3
            // apart.
            double containerHeight = majorLabelHeight + padding + minorLabelHeight + betweenPadding;
            double currentY = (h / 2) - (containerHeight / 2);
            // Each label is centered horizontally on its own calculated width.
            this.MeasureView(_majorLabel, w / 2 - majorLabelWidth / 2, currentY, majorLabelWidth, majorLabelHeight, CurrentTheme.RestOpacity);
            currentY += majorLabelHeight + padding;;
            this.MeasureView(_minorLabel, w / 2 - minorLabelWidth / 2, currentY, minorLabelWidth, minorLabelHeight, CurrentTheme.RestOpacity);
        }
    }
}
