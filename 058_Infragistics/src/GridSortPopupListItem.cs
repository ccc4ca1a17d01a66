/*
 * Defines a sort popup entry and the list cell that draws it. The item holds a title, font color
 * and sort state. Its cell rebuilds a disabled GridSortIconView on the left from that state, and
 * shows a check mark on the right only when the item is selected. Sizing is done on the item
 * against a shared measure label, and the list creates cells through CreateNewCell.
 */
using Infragistics.ReportPlus.DataLayer.Localization;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.UI.Theme;
using Infragistics.ReportPlus.UI.UIPath;

namespace Infragistics {
    public class GridSortPopupItem : CPPopupListItemBase {
        public string Title;
        public string FontName;
        public int FontColor;
        public GridColumnSortInfo SortingInfo;
        public int NumOfSorts;
        public bool IsClearSort;

        /// <summary>
        /// The sort font name is stored in FontName, but neither class here reads it.
        /// </summary>
        public GridSortPopupItem(string contextId, string text, string sortFontName, int sortFontColor, GridColumnSortInfo sortInfo, int numberOfSorts, bool isClear, bool selected, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemTag, actionItem) {
            Title = text;
            IsSelected = selected;
            FontName = sortFontName;
            FontColor = sortFontColor;
            SortingInfo = sortInfo;
            NumOfSorts = numberOfSorts;
            IsClearSort = isClear;
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier) {
            return new GridSortPopupViewCell(ContextId, identifier);
        }

        /// <summary>
        /// Height is fixed at MediumHitSize. Width is the title width plus two of those heights,
        /// one square each for the left sort icon and the right check mark.
        /// </summary>
        public override void CalculateSizeToFit(CPLabel measureLabel) {
            measureLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            measureLabel.SetText(Title);
            measureLabel.CalculateSizeToFit();

            CalculatedHeight = CurrentTheme.MediumHitSize;
            CalculatedWidth = measureLabel.GetCalculatedWidth() + CalculatedHeight * 2;
        }

       
        /// <summary>
        /// The same identifier is shared by every sort item and is the value passed into
        /// CreateNewCell.
        /// </summary>
        public override string CellIdentifier {
            get { return "sort"; }
        }
    }

    /// <summary>
    /// A cell can be reused across items, so every item-specific view is set in ProcessItem, not in
    /// the constructor.
    /// </summary>
    public class GridSortPopupViewCell : CPPopupListViewCellBase {
        private GridSortIconView _sortIcon;
        private PathIconView _selectedIcon;

        public GridSortPopupViewCell(string contextId, string identifier) : base(contextId, identifier) {
            // The check mark is built once in the accent color; ProcessItem only toggles whether
            // it is shown.
            _selectedIcon = new PathIconView(ContextId);
            _selectedIcon.SetIcon(UIPathIcons.Icons().GetCheckedIcon(ContextId));
            _selectedIcon.OutlineOnly = false;
            _selectedIcon.IconColor = ColorUtility.ConvertToNative(CurrentTheme.AccentColor.Color);
            AddSubview(_selectedIcon);
        }

        /// <summary>
        /// Both flags are true, so layout calls LayoutLeftContentArea and LayoutRightContentArea
        /// for this cell.
        /// </summary>
        public override bool HasRightContent {
            get { return true; }
        }

        public override bool HasLeftContent {
            get { return true; }
        }

        protected override void ProcessItem(CPPopupListItemBase item) {
            base.ProcessItem(item);

            GridSortPopupItem data = (GridSortPopupItem) item;

            // The sort icon is rebuilt from each item's data, because a reused cell may have shown
            // a different sort item before.
            if (_sortIcon != null){
                RemoveSubview(_sortIcon);
            }
            // Passing true for the popup flag already disables the icon in its constructor; the
            // later Disable() call repeats that.
            _sortIcon = new GridSortIconView(ContextId, data.FontColor, data.SortingInfo, data.NumOfSorts, true, data.IsClearSort);
            AddSubview(_sortIcon);

            _sortIcon.Disable();

            // Selection is shown only by this check mark, which is why SupportsSelectedView
            // returns false.
            _selectedIcon.IsHidden = !data.IsSelected;

            TextLabel.SetText(data.Title);
            TextLabel.SetTextAlignment(System.Windows.TextAlignment.Left);
        }

        protected override bool SupportsSelectedView {
            get { return false; }
        }

        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide) {
            // If LayoutIcon returns false, the base class lays out the area instead; the right
            // side does the same.
            if (!LayoutIcon(_sortIcon, 0, index, x, guide)) {
                base.LayoutLeftContentArea(index, x, guide);
            }
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide) {
            if (!LayoutIcon(_selectedIcon, 0, index, x, guide)) {
                base.LayoutRightContentArea(index, x, guide);
            }
        }

        protected override bool HandlesUIInteraction() {
            return true;
        }
    }
}
