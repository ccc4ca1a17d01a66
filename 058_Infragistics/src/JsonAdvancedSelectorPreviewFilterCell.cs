/*
 * Shows one applied row filter as a chip with its title and a close icon. A click anywhere on the
 * cell reports the filter's depth through the block given at construction, and the owner does the
 * removal. The width comes from the label's natural width plus fixed guide paddings and the icon
 * size. It is cached by CalculateSizeToFit and returned by GetCalculatedWidth.
 */
namespace Infragistics
{

	public class JsonAdvancedSelectorPreviewFilterCell : CPGridViewItemCell
    {

        public JsonAdvancedSelectorPreviewFilterCell(string contextId, IntBlock depthRemovedBlock) : base(contextId, CPTheme.ItemGuideStyleSmall, "jsonFilterCell") { 

            _depthRemovedBlock = depthRemovedBlock;

            ClipToBounds = true;
            SetCornerRadius(CurrentTheme.ItemCornerRadius);

            _iconView = new PathIconView(ContextId);
            _iconView.SetIcon(EMIcons.Icons().GetCloseIcon());
            _iconView.SetIntColor(CurrentTheme.ForegroundColor.Color);
            _iconView.OutlineOnly = false;
            AddSubview(_iconView);
        }

        /// <summary>
        /// The whole cell counts as the hit target, not just the close icon.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            RemoveFilter();
        }

        void RemoveFilter()
        {
            // Depends on DataSet having run, because _filter is only assigned there.
            _depthRemovedBlock.Invoke(_filter.Depth);

        }

        protected override void DataSet()
        {
            base.DataSet();

            // Data must be a JsonAdvancedFilter; any other type fails this cast.
            _filter = (JsonAdvancedFilter)Data;

            TextLabel.SetText(_filter.Title);

        }

        public override bool HasRightContent => true;

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide) {
            base.LayoutRightContentArea(index, x, guide);
            LayoutIcon(_iconView, 0, 0, x, guide);
        }

        public override void CalculateSizeToFit() {
            base.CalculateSizeToFit();

            TextLabel.CalculateSize(-1);

            // Width is the text width plus the indent, both edge paddings, the icon size and
            // Padding10. GetCalculatedWidth returns a stale value until this method has run.
            _calculatedW = TextLabel.GetCalculatedWidth() +
                           SizingGuide.IndentPadding +
                           SizingGuide.LeftEdgePadding * 2 +
                           SizingGuide.ButtonGuide.IconSize +
                           CurrentTheme.Padding10;

        }

        public override double GetCalculatedWidth()
        {
            return _calculatedW;
        }

        IntBlock _depthRemovedBlock;

        JsonAdvancedFilter _filter;

        PathIconView _iconView;

        double _calculatedW;
    }
}
