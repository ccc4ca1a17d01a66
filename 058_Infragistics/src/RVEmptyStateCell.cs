/*
 * Grid cell that fills its area with an empty-state view (icon, main text, subtext) plus a
 * localized "show me how" link. While the link is enabled, clicking it runs ShowMeHowAction when
 * one is set. Otherwise it opens the overflow popup of the section header cell in the same
 * section. HideShowMeLabel and UnhideShowMeLabel keep the click flag and the view's label in step.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Model;

namespace Infragistics
{
    public class RVEmptyStateCell : CPGridViewCellBase
    {
        protected CPEmptyStateView _emptyView;
        private bool _supportsShowMeLabel;

        /// <summary>
        /// Optional; when null, a click falls back to the section header's popup.
        /// </summary>
        public ExecutionBlock ShowMeHowAction;

        public RVEmptyStateCell(string contextId, string identifier) : base(contextId, identifier)
        {

            _supportsShowMeLabel = true;

            _emptyView = new CPEmptyStateView(ContextId, () => {
                Clicked();
            }, Infragistics.ReportPlus.Resources.NativeEMLocalizeUtil.Localize(Infragistics.ReportPlus.Resources.EMLocalizationKeys.ShowMeHow));
            AddSubview(_emptyView);
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
        }

        void Clicked()
        {
            // When the link has been hidden, clicks do nothing, even though the empty view still
            // reports them.
            if (_supportsShowMeLabel)
            {
                if (ShowMeHowAction != null)
                {
                    ShowMeHowAction.Invoke();
                }
                else
                {
                    // Fetches column 0 of this section's header row and casts it to an overflow
                    // cell, so that header has to be one.
                    var cell = (CPGridViewItemOverflowCell)GridView.CellAtPath(new CPCellPath(CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX, Path.SectionIndex, 0));
                    cell.ShowPopup(cell.OverFlowButton);
                }
            }
        }

        public void SetEmptyState(PathIcon icon, string main, string sub)
        {
            _emptyView.UpdateEmptyState(icon, main, sub);
        }

        public void HideShowMeLabel()
        {
            _supportsShowMeLabel = false;
            _emptyView.HideShowMeLabel();
        }

        public void UnhideShowMeLabel()
        {
            _supportsShowMeLabel = true;
            _emptyView.UnhideShowMeLabel();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            var opacity = ResolveOpacity();

            // The empty view covers the whole cell at the cell's resolved opacity.
            MeasureView(_emptyView, 0, 0, w, h, opacity);

        }

        protected override bool HandlesUIInteraction()
        {
            return false;
        }

        public static double PreferredSize(string contextId)
        {
            // Preferred size is five large hit sizes; a hit size of 44 gives 220.
            return ThemeManager.Theme(contextId).LargeHitSize * 5;
        }
    }
}
