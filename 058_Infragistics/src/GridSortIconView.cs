/*
 * Button that shows one column's sort state: a close icon in clear-all mode, a faded sort icon
 * when unsorted, or an ascending or descending icon. In multi-column sorting, the icon can carry a
 * one-based order number. UpdateSortInfo rebuilds the icon, text and color from the given state,
 * and LayoutButton centers the icon, or the number and icon together.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.UI.Theme;
using Infragistics.ReportPlus.UI.UIPath;

namespace Infragistics {
    public class GridSortIconView : CPIconLabelButton {
        private GridColumnSortInfo _sortInfo;
        private int _color;
        private bool _isClearAll;
        private bool _isDisplayedInPopup;
        private int _currentNumberOfSorts;

        public GridSortIconView(string contextId, int fontColor, GridColumnSortInfo sortInfo, int numberOfSorts, bool isPopup, bool isClearIcon) : base(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon_Letter_No_Outline) {
            _isClearAll = isClearIcon;
            _color = fontColor;
            _currentNumberOfSorts = numberOfSorts;
            _isDisplayedInPopup = isPopup;

            // In clear-all mode the sort info passed in is ignored, so the first UpdateSortInfo
            // call gets null.
            if (!_isClearAll) {
                _sortInfo = sortInfo;
            }

            // In a popup the icon is shown for display only, so it starts disabled.
            if (_isDisplayedInPopup) {
                Disable();
            }

            IgnoreDisabledOpacity = true;
            UpdateSortInfo(_sortInfo, _currentNumberOfSorts, _color);
        }

        /// <summary>
        /// Keeps the last font color and changes only the sort state.
        /// </summary>
        public void UpdateSortInfo(GridColumnSortInfo sortInfo, int numberOfSorts) {
            UpdateSortInfo(sortInfo, numberOfSorts, _color);
        }

        public void UpdateSortInfo(GridColumnSortInfo sortInfo, int numberOfSorts, int fontColor) {
            _sortInfo = sortInfo;
            _currentNumberOfSorts = numberOfSorts;
            _color = fontColor;

            if (_isClearAll) {
                SetIcon(EMIcons.Icons().GetCloseIcon());
                SetText(null);
                SetColor(ColorUtility.ConvertToNative(_color));
            } else {
                if (_sortInfo == null || _sortInfo.SortType == DashboardSortingType.No_Sorting) {
                    SetIcon(EMIcons.Icons().GetSortIcon());
                    SetText(null);
                    // Unsorted columns use the font color passed through
                    // ColorUtility.TransitionAlpha with 0.3.
                    SetColor(ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(_color, 0.3f)));
                } else {
                    if (_sortInfo.SortType == DashboardSortingType.Ascending) {
                        SetIcon(EMIcons.Icons().GetSortAscIcon());
                    } else {
                        SetIcon(EMIcons.Icons().GetSortDescIcon());
                    }

                    // SortIndex is zero-based, and -1 shows no number. The first sort shows a
                    // number only when 2 or more sorts exist. SortIndex 0 with 1 sort shows none,
                    // SortIndex 0 with 2 sorts shows "1", and SortIndex 1 shows "2".
                    if (_sortInfo.SortIndex == -1 || (_sortInfo.SortIndex == 0 && _currentNumberOfSorts < 2)) {
                        SetText(null);
                    } else {
                        int index = _sortInfo.SortIndex + 1;
                        SetText(index.ToString());
                    }

                    SetColor(ColorUtility.ConvertToNative(_color));
                }
            }

            // TriggerSizeChanged re-runs layout because adding or dropping the number changes the
            // content width.
            Update();
            TriggerSizeChanged();
        }

        /// <summary>
        /// The icon is a Padding20 square. With text, the number and the icon are centered as one
        /// group, with the number on the left and the icon right after it. With w 60, icon 20 and
        /// label 12, the label sits at 14 and the icon at 26.
        /// </summary>
        protected override void LayoutButton(double w, double h) {
            double iconSize = CurrentTheme.Padding20;
            double maxWidth = iconSize;
            double startLoc = 0;

            if (HasText) {
                Label.CalculateSizeToFit();
                double labelWidth = Label.GetCalculatedWidth();
                double labelHeight = Label.GetCalculatedHeight();

                maxWidth += labelWidth;
                startLoc = (w - maxWidth) / 2;
                MeasureView(Label, startLoc, (h - labelHeight) / 2, labelWidth, labelHeight, LabelOpacity);
                startLoc += labelWidth;
            } else {
                startLoc = (w - iconSize) / 2;
            }

            MeasureView(IconToLayout, startLoc, (h - iconSize) / 2, iconSize, iconSize, IconOpacity);
        }
    }
}
