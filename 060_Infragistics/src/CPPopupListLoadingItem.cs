/*
 * A placeholder popup-list row that shows a spinning progress view. The item's height is the
 * standard row height and its width is twice that. The cell is disabled but keeps full opacity.
 * The progress view starts in SetItem and stops in Cleanup, so it spins only while the cell is
 * bound to an item.
 */
namespace Infragistics
{
    // ScreenTag: dropdownGlobals
    public class CPPopupListLoadingItem : CPPopupListItemBase
    {
        public CPPopupListLoadingItem(string contextId) : base (contextId, null, null)
        {
        }

        public override string CellIdentifier {
            get
            {
                return "LoadingItem";
            }
        }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            CalculatedHeight = CurrentTheme.PopupListSizingGuide.Height;
            // Example: a row height of 32 gives a width of 64.
            CalculatedWidth = CalculatedHeight * 2;
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            return new CPPopupListLoadingCell(ContextId, identifier);
        }
    }

    public class CPPopupListLoadingCell : CPPopupListViewCellBase
    {
        ProgressView _progress;

        public CPPopupListLoadingCell(string contextId, string identifier) : base(contextId, identifier)
        {
            Disable();
            IgnoreDisabledOpacity = true;

            _progress = new ProgressView(ContextId, true);

            ContentContainer.AddSubview(_progress);

            SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);
        }

        protected override void Cleanup()
        {
            base.Cleanup();
            _progress.Stop();
        }

        public override void SetItem(CPPopupListItemBase item)
        {
            // Started on every bind, which pairs with the Stop in Cleanup when the cell is
            // recycled.
            _progress.Start();
            base.SetItem(item);
        }

        public override bool HasTextArea
        {
            get
            {
                return true;
            }
        }

        protected override bool SupportsLeftEdgeIndentPadding {
            get {
                return false;
            }
        }

        protected override bool SupportsEdgePadding {
            get {
                return false;
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            // The progress view is a square with side h − Padding10, centered in the area.
            // Example: h 32 and Padding10 10 give side 22, at x + w/2 − 11 and y 5.
            double sw = h - CurrentTheme.Padding10;
            ContentContainer.MeasureView(_progress, x + w / 2 - sw / 2, h / 2 - sw / 2, sw, sw);
            base.LayoutCenterContentArea(x, w, h, guide);
        }
    }
}
