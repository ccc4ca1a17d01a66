/*
 * Adapts the slide export screen to PowerPoint by supplying localized button and slide labels, a
 * help link, and the layout of the right side of the header. The header width and layout place the
 * branding and overflow buttons against the right edge. The overflow button opens branding
 * options. The slides header cell is built once and reused.
 */
using Infragistics.ReportPlus.DataLayer;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// View controller of the ExportPowerPoint view.
    /// </summary>
    public class RPExportPowerPointViewController : RPExportSlidesViewController
    {
        public RPExportPowerPointViewController(string contextId, ReportPlus.DataLayer.RPExportDashboardObject dashboardData, string workspaceId) : base(contextId, dashboardData, workspaceId) {}

        protected override string DoneButtonText
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportPowerPoint); }
        }

        protected override string SelectedSlideText
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Slide); }
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ExportPowerPoint);
        }

        protected override double GetRightHeaderContentWidth()
        {
            // Both buttons are sized before any width is read. The result is the branding button's
            // width unless that button is hidden, in which case it is the overflow button's width.
            _brandingButton.CalculateSizeToFit();
            _overflowButton.CalculateSizeToFit();

            if (!_brandingButton.IsHidden)
            {
                return _brandingButton.GetCalculatedWidth();
            }

            return _overflowButton.GetCalculatedWidth();
        }

        protected override void LayoutRightHeaderContent(double w, double h)
        {
            _brandingButton.CalculateSizeToFit();
            // Each button is right-aligned using its own width: with w=400, width 40 and padding
            // 10, the x position is 350.
            View.MeasureView(_brandingButton, w - _brandingButton.GetCalculatedWidth() - _mediumPadding, _titleIconY, _brandingButton.GetCalculatedWidth(), _editTitleIconSize, 1d);

            _brandingButton.SetIconColor(ColorUtility.ConvertToNative(_dashboardData.Color));

            // This uses the overflow button's last calculated width, which is sized only in
            // GetRightHeaderContentWidth.
            View.MeasureView(_overflowButton, w - _overflowButton.GetCalculatedWidth() - _mediumPadding, _titleIconY, _overflowButton.GetCalculatedWidth(), _editTitleIconSize, 1d);
        }

        protected override CPGridViewItemCell CreateSlidesHeaderCell(CPGridView grid)
        {
            // The counter text, such as "3/5", is set only when the cell is first created.
            if (_headerSlidesCell == null)
            {
                _headerSlidesCell = new SlideSectionHeaderCell(ContextId, "s", true);
                _headerSlidesCell.SetupHeader();
                _headerSlidesCell.SetSlideCounter(_includedSlides + "/" + _totalSlides);
            }

            return _headerSlidesCell;
        }

        protected override void OverflowClickAction()
        {
            ShowBrandingOptions(_overflowButton);
        }
    }
}
