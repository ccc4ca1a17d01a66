/*
 * Shows a dashboard's description as a label of at most two wrapped lines inside an interaction
 * container, inset from the left by the theme's Padding15. SetText stores the text and requests a
 * new layout. SizeChanged then measures the label, caps the visible height at the theme's
 * VerySmallHitSize and shows the full text as a tooltip when that cap hides part of it.
 */
using Infragistics.Controls.Layouts;
using System.Windows;

namespace Infragistics
{
    public class DashboardDescriptionView : CPViewBase
    {
        private CPInteractionView _descriptionContainer;
        private CPLabel _descriptionLabel;

        public DashboardDescriptionView(string contextId) : base(contextId)
        {
            // A negative value means no override: ResolveLabelOpacity then yields full opacity 1,
            // while a value such as 0.5 is used as given.
            OverrideLabelOpacity = -1;

            _descriptionContainer = new CPInteractionView(base.ContextId);
            _descriptionContainer.SetCursor(CPCursors.Arrow);

            this.AddSubview(_descriptionContainer);

            int fontSize = base.CurrentTheme.FontSizeBody;

            _descriptionLabel = new CPLabel(base.ContextId);
            _descriptionLabel.SetFont(fontSize, base.CurrentTheme.RegularFont);
            _descriptionLabel.SetNumberOfLinesToClipBy(2);
            _descriptionLabel.SetTextClipping(true);
            _descriptionLabel.SetTextWrapping(true);

            _descriptionContainer.AddSubview(_descriptionLabel);
        }

        public void SetText(string text)
        {
            _descriptionLabel.SetText(text);
            base.TriggerSizeChanged();
        }

        public void CalculateSizeToFit(double w)
        {
            double padding = base.CurrentTheme.Padding15;
            // Available width excludes padding on both sides and is clamped at zero; with w 20 and
            // padding 15 the label is measured at 0 rather than -10.
            _descriptionLabel.CalculateSizeToFit(System.Math.Max(0, w - padding * 2));
        }

        public override double GetCalculatedHeight()
        {
            // Reports the label's full measured height, not the capped height used for layout.
            return _descriptionLabel.GetCalculatedHeight();
        }

        public double OverrideLabelOpacity { get; set; }

        private double ResolveLabelOpacity()
        {
            return OverrideLabelOpacity < 0 ? 1 : OverrideLabelOpacity;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double padding = base.CurrentTheme.Padding15;
            _descriptionLabel.CalculateSizeToFit(System.Math.Max(0, w - padding * 2));

            // The label must be measured first so its height and width are current; if it measures
            // 40 high and VerySmallHitSize is 20, the visible height is 20 and the tooltip branch
            // below fires.
            double smallHeight = System.Math.Min(_descriptionLabel.GetCalculatedHeight(), base.CurrentTheme.VerySmallHitSize);

            //the container should only be the size of the label
            this.MeasureView(_descriptionContainer, padding, 0, _descriptionLabel.GetCalculatedWidth(), smallHeight);
            _descriptionContainer.MeasureView(_descriptionLabel, 0, 0, _descriptionLabel.GetCalculatedWidth(), smallHeight, ResolveLabelOpacity());

            if (smallHeight < _descriptionLabel.GetCalculatedHeight())
            {
                _descriptionContainer.SetTooltip(_descriptionLabel.GetText());
            }
            else
            {
                _descriptionContainer.SetTooltip(null);
            }
        }
    }
}
