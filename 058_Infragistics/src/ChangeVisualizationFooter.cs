/*
 * Popup footer holding a single button, centred in the footer, that shows the localized
 * ShowOriginal text and runs the block passed in when clicked.
 */
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class ChangeVisualizationFooter : CPPopupFooter
    {
        private CPIconLabelButton _labelButton;
        public ChangeVisualizationFooter(string contextId, PointExecutionBlock footerClickedBlock) : base(contextId)
        {
            _labelButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconButtonStylePlain);
            _labelButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowOriginal));

            AddSubview(_labelButton);

            _labelButton.AddClickHandler(footerClickedBlock);
        }

        public override void SizeChanged(double w, double h)
        {
            _labelButton.CalculateSizeToFit();
            // The button is centred both horizontally and vertically in the footer.
            MeasureView(_labelButton, (w - _labelButton.GetCalculatedWidth()) / 2, (h - _labelButton.GetCalculatedHeight()) / 2, _labelButton.GetCalculatedWidth(), _labelButton.GetCalculatedHeight());
        }

        /// <summary>
        /// The height is the button's sizing guide size. The width adds that height on each side of
        /// the button, so a button 100 wide with a size of 40 gives 180.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            return _labelButton.SizingGuide.Size;
        }
        
        public override double GetCalculatedWidth()
        {
            return (int)(_labelButton.GetCalculatedWidth() + GetCalculatedHeight() * 2);
        }

    }
}
