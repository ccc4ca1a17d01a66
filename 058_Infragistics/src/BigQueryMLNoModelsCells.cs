/*
 * A grid cell shown when no models are available: it puts a localized message in its own text
 * label and adds a text-style button beside it that opens an external help page on creating a
 * model. The base cell reports the text label's area through TextLabelAreaChanged, where the
 * button is sized and placed to the right of the label.
 */
namespace Infragistics
{
    public class BigQueryMLNoModelsCells : CPGridViewItemCell
    {
        CPIconLabelButton _learnHowLabel;

        public BigQueryMLNoModelsCells(string contextId, string sizingGuide) : base(contextId, sizingGuide, "noModelsCell")
        {
            this.DisableBackgroundHighlights = true;

            _learnHowLabel = new CPIconLabelButton(this.ContextId, sizingGuide, CPIconButtonStyle.Text);
            _learnHowLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryLearnCreateModel));
            _learnHowLabel.SetOverrideFontSize((float)this.SizingGuide.FontSize);
            // The click coordinates are ignored; every click opens the same fixed page through the
            // platform URL utility.
            _learnHowLabel.AddClickHandler(delegate (double x, double y)
            {
                NativeUIUtility.Utility().OpenUrl("https://cloud.google.com/bigquery-ml/docs/bigqueryml-web-ui-start#step_two_create_your_model");
            });

            this.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryNoModelsAvailable));
            this.ContentContainer.AddSubview(_learnHowLabel);
        }

        /// <summary>
        /// Places the button just right of the label, vertically centered on the label's height,
        /// and returns the width left for the label. Example: w 300, label 200, padding 8 and
        /// button 120 give 328 &gt; 300, so the button shrinks to 92 and 200 is returned.
        /// </summary>
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // add learn how button to the right of the text label

            double padding = this.CurrentTheme.Padding3;

            _learnHowLabel.CalculateSizeToFit();

            double textLabelWidth = this.TextLabel.GetCalculatedWidth();
            double textLabelHeight = this.TextLabel.GetCalculatedHeight();

            double learnHowLabelWidth = _learnHowLabel.GetCalculatedWidth();
            double learnHowLabelHeight = textLabelHeight;
            double learnHowLabelY = (h - textLabelHeight) / 2d;

            if (textLabelWidth + padding + learnHowLabelWidth > w)
            {
                learnHowLabelWidth = w - textLabelWidth - padding;
            }

            this.ContentContainer.MeasureView(_learnHowLabel, x + textLabelWidth + padding, learnHowLabelY,
                learnHowLabelWidth, learnHowLabelHeight, this.ResolveOpacity(this.RestOpacity, true));

            return w - padding - learnHowLabelWidth;
        }
    }
}
