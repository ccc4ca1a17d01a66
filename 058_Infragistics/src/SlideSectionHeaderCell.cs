/*
 * A header row for the slide list shows a localized Slides or Pages title on the left and a count
 * label on the right. The constructor styles the cell, SetupHeader creates the count label, and
 * SetSlideCounter updates it. SetupHeader must run before SetSlideCounter or right-side layout,
 * because _slidesCountLabel only exists after it.
 */
using System.Windows.Controls;

namespace Infragistics
{
    public class SlideSectionHeaderCell : CPGridViewItemCell
    {
        private CPOverflowLabel _slidesCountLabel;
        private bool _usingSlides;

        public SlideSectionHeaderCell(string contextId, string identifier, bool usingSlides)
                : base(contextId, CPTheme.ItemGuideStyleSmall, identifier)
        {
            // The cell is disabled, and RestOpacity is set explicitly to the theme's disabled
            // opacity with IgnoreDisabledOpacity on. That value is what both layout methods pass
            // through ResolveOpacity.
            this.Disable();
            this.IgnoreDisabledOpacity = true;
            this.RestOpacity = CurrentTheme.DisabledOpacity;

            this.Font = CurrentTheme.BoldFont;
            this.OverrideFontSize = (float)CurrentTheme.FontSizeBody;
            this.SetCornerRadius(0);
            this.SupportsInteractionOpacity = false;

            // _usingSlides picks the title key in SetupHeader: Slides when true, Pages when false.
            _usingSlides = usingSlides;
        }

        public void SetupHeader()
        {
            this.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            this.TextLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);

            this.TextLabel.SetText(NativeEMLocalizeUtil.Localize(_usingSlides ? EMLocalizationKeys.Slides : EMLocalizationKeys.Pages));

            this.TextLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);

            // The count label uses the secondary font size in the regular weight, next to the bold
            // body-size title.
            _slidesCountLabel = new CPOverflowLabel(ContextId);
            _slidesCountLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _slidesCountLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);

            this.ContentContainer.AddSubview(_slidesCountLabel);
        }

        public void SetSlideCounter(string count)
        {
            _slidesCountLabel.SetText(count);
            // New text can change the label's size, so the container is told its size changed so
            // the label can be measured again.
            ContentContainer.TriggerSizeChanged();
        }

        public override bool HasRightContent
        {
            get { return true; }
        }

        public override bool HasLeftContent
        {
            get { return true; }
        }

        /// <summary>
        /// There is no center area, so all content is split between the left title and the right
        /// count.
        /// </summary>
        public override bool HasCenterContentArea
        {
            get { return false; }
        }

        protected override double IndentPadding
        {
            get { return CurrentTheme.Padding5; }
        }

        protected override double LeftEdgePadding
        {
            get { return CurrentTheme.Padding25; }
        }

        protected override double RightEdgePadding
        {
            get { return CurrentTheme.Padding10; }
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            // The count label may use the cell width minus the measured title width. For example,
            // a width of 300 with a 90-wide title leaves 210.
            _slidesCountLabel.CalculateSize(this.CurrentWidth - this.TextLabel.GetCalculatedWidth());
            double labelW = _slidesCountLabel.GetCalculatedWidth();
            double labelH = _slidesCountLabel.GetCalculatedHeight();

            // The label is centred vertically at y = height/2 - labelH/2. For example, 40/2 - 16/2
            // = 12.
            ContentContainer.MeasureView(_slidesCountLabel, x, this.CurrentHeight / 2 - labelH / 2, labelW, labelH, this.ResolveOpacity(this.RestOpacity));
        }

        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutLeftContentArea(index, x, guide);

            // text area
            this.TextLabel.CalculateSize(CurrentWidth);
            double textW = this.TextLabel.GetCalculatedWidth();
            double textH = this.TextLabel.GetCalculatedHeight();
            // The title is measured against the full cell width and centred vertically in the same
            // way as the count label.
            ContentContainer.MeasureView(this.TextLabel, x, this.CurrentHeight / 2 - textH / 2, textW, textH, this.ResolveOpacity(this.RestOpacity));
        }

        /// <summary>
        /// This tells the base class that the header cell handles no UI interaction.
        /// </summary>
        protected override bool HandlesUIInteraction()
        {
            return false;
        }
    }
}
