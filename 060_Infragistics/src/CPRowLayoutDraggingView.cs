/*
 * Builds a themed, shadowed, rounded card holding one single-line, clipped title label, then on
 * each size change re-fits that label and centres it vertically within horizontal padding.
 */
using System;
namespace Infragistics
{
    /// <summary>
    /// The view that gets shown under the users finger when a CPRowLayoutItemInfo starts being dragged.
    /// </summary>
    public class CPRowLayoutDraggingView : CPView
    {
        public CPRowLayoutDraggingView(String contextId, String title) : base(contextId)
        {
            CPTheme theme = CurrentTheme;

            SetBackgroundColor(theme.ItemBackgroundColor.Native);
            theme.ApplyLevel2Shadow(this);
            SetCornerRadius(theme.ItemCornerRadius);

            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetTextWrapping(false);
            _titleLabel.SetTextClipping(true);
            _titleLabel.SetFont(theme.FontSizeBody, theme.MediumFont);
            _titleLabel.SetText(title);
            AddSubview(_titleLabel);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            CPTheme theme = CurrentTheme;

            double padding = theme.Padding10;
            // The label's size must be calculated before GetCalculatedHeight is read, or the
            // height would be stale.
            _titleLabel.CalculateSizeToFit();
            double contentHeight = _titleLabel.GetCalculatedHeight();
            double contentWidth = w - (padding * 2);

            // Label is inset by padding on both sides and centred vertically; for example, h=50
            // and contentHeight=20 give y = 25 - 10 = 15.
            MeasureView(_titleLabel, padding, (h/2) - (contentHeight/2), contentWidth, contentHeight);
        }

        private CPLabel _titleLabel;
    }
}
