/*
 * Shows a paging bar under a grid: a label and button for picking items per page, and start,
 * previous, next and end buttons around a "page of page" label. Callers seed it through InitPaging
 * with a row count; that computes TotalPages and the zero-based PageStartIndex and PageEndIndex
 * range, then refreshes the buttons and labels. Button clicks go through Navigate, and page-size
 * picks go through ApplyPageSize. Both recompute the same index properties and report to
 * PagingDelegate, which is where the grid learns which rows to show. Layout in SizeChanged pins
 * the navigation group to the right edge and hides the items-per-page controls when they would
 * overlap it.
 */
using System;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.UI.Theme;
using Infragistics.ReportPlus.UI.UIPath;
using Infragistics.WPF.MVVM;

namespace Infragistics {
    public class GridPagingView : CPViewBase {
        public bool IsInEditView { get; set; }

        /// <summary>
        /// Row count that all page math works from; it is set by InitPaging and reused by
        /// ApplyPageSize and Navigate.
        /// </summary>
        public int TotalItems;
        public int CurrentPage { get; set; }
        public int PageSize { get; set; }
        public int PageStartIndex { get; set; }
        public int PageEndIndex { get; set; }
        public int TotalPages { get; set; }

        public IGridPagingDelegate PagingDelegate { get; set; }

        private CPIconLabelButton _startButton;
        private CPIconLabelButton _previousButton;
        private CPIconLabelButton _nextButton;
        private CPIconLabelButton _endButton;

        private CPIconLabelButton _itemsPerPageButton;
        private CPLabel _itemsPerPage;

        private CPLabel _pageOfPage;

        private CPView _topBorder;
        /// <summary>
        /// Last page size chosen outside edit view that is not one of the preset sizes. It stays in
        /// the popup list after the user switches back to a preset; 0 means none has been seen.
        /// </summary>
        private int _customPageSize;

        public GridPagingView(string contextId) : base(contextId) {
            _customPageSize = 0;
            TotalItems = 0;
            // PageSize must be set before SetupGridPagingUI, because that method writes it into
            // the items-per-page button text.
            PageSize = 50;
            SetupGridPagingUI(contextId);
        }

        private void SetupGridPagingUI(string contextId) {
            int fontSize = CurrentTheme.FontSizeSecondary;
            _topBorder = new CPView(contextId);
            ((System.Windows.Controls.NativePanel)_topBorder).SetBackgroundColor(CurrentTheme.DividerColor.Native);
            AddSubview(_topBorder);
            _itemsPerPage = new CPLabel(contextId);
            _itemsPerPage.SetFont(fontSize, CurrentTheme.RegularFont);
            _itemsPerPage.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ItemsPerPage));
            AddSubview(_itemsPerPage);

            _itemsPerPageButton = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon_And_Letter, true);
            _itemsPerPageButton.SetFont(CurrentTheme.RegularFont);
            _itemsPerPageButton.SetOverrideFontSize(fontSize);
            _itemsPerPageButton.SetText(PageSize.ToString());
            ((InteractivePanel)_itemsPerPageButton).AddClickHandler((x, y) => {
                ItemsPerPageClicked();
            });
            UIUtility.SetAccessibilityName(_itemsPerPageButton, "button_WidgetHeader_PagingItemsPerPage");
            AddSubview(_itemsPerPageButton);

            _startButton = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon_And_Letter);
            _startButton.SetIcon(UIPathIcons.Icons().GetDoubleChevronLeftIconIcon());
            ((InteractivePanel)_startButton).AddClickHandler((x, y) => {
                Navigate(GridPagingNavigationDirection.START);
            });
            UIUtility.SetAccessibilityName(_startButton, "button_WidgetHeader_PagingStart");
            AddSubview(_startButton);

            _previousButton = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon_And_Letter);
            _previousButton.SetIcon(UIPathIcons.Icons().GetChevronLeftIcon());
            ((InteractivePanel)_previousButton).AddClickHandler((x, y) => {
                Navigate(GridPagingNavigationDirection.PREVIOUS);
            });
            UIUtility.SetAccessibilityName(_previousButton, "button_WidgetHeader_PagingPrevious");
            AddSubview(_previousButton);

            _pageOfPage = new CPLabel(contextId);
            _pageOfPage.SetFont(fontSize, CurrentTheme.RegularFont);
            UIUtility.SetAccessibilityName(_pageOfPage, "label_WidgetHeader_PageOfPage");
            AddSubview(_pageOfPage);

            _nextButton = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon_And_Letter);
            _nextButton.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
            ((InteractivePanel)_nextButton).AddClickHandler((x, y) => {
                Navigate(GridPagingNavigationDirection.NEXT);
            });
            UIUtility.SetAccessibilityName(_nextButton, "button_WidgetHeader_PagingNext");
            AddSubview(_nextButton);

            _endButton = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon_And_Letter);
            _endButton.SetIcon(UIPathIcons.Icons().GetDoubleChevronRightIcon());
            ((InteractivePanel)_endButton).AddClickHandler((x, y) => {
                Navigate(GridPagingNavigationDirection.END);
            });
            UIUtility.SetAccessibilityName(_endButton, "button_WidgetHeader_PagingEnd");
            AddSubview(_endButton);
        }

        /// <summary>
        /// Builds and shows the page-size popup. Each entry's action parses its own text back into
        /// ApplyPageSize.
        /// </summary>
        private void ItemsPerPageClicked() {
            CancellableObjectBlock action = (o) => {
                ApplyPageSize((string)o);
                return true;
            };

            CPList list = new CPList();

            int[] pageSizeItems = { 5, 10, 15, 25, 50, 100, 500 };

            // Set when PageSize equals one of the preset entries, whatever the value.
            bool customSizeIsAPowerOfTen = false;

            for (int j = 0; j < pageSizeItems.Length; j++) {
                if (PageSize == pageSizeItems[j]) {
                    customSizeIsAPowerOfTen = true;
                    break;
                }
            }

            // Outside edit view, a non-preset PageSize is remembered as the custom size. In edit
            // view the stored custom size is left alone.
            if ((customSizeIsAPowerOfTen == false) && (IsInEditView == false)) {
                _customPageSize = PageSize;
            }
            // Trace with presets: PageSize 30 outside edit view gives custom 30, and the else
            // branch adds 30, giving 5,10,15,25,30,50,100,500. If the user then picks 50, custom
            // is still 30, so this branch keeps 30 in the list. In edit view only a non-preset
            // PageSize itself is added.
            if ((IsInEditView == false) && (_customPageSize > 0) && (PageSize != _customPageSize)) {
                pageSizeItems = AddCustomPageSize(pageSizeItems, _customPageSize);
            } else if (customSizeIsAPowerOfTen == false) {
                pageSizeItems = AddCustomPageSize(pageSizeItems, PageSize);
            }

            for (int i = 0; i < pageSizeItems.Length; i++) {
                list.Add(CreatePopupItem(pageSizeItems[i].ToString(), action));
            }

            CPPopupManager.ShowList(_itemsPerPageButton, _itemsPerPageButton, list);
        }

        /// <summary>
        /// Returns a new array one longer than the input, with the extra size appended and then
        /// sorted ascending. The input array is not changed.
        /// </summary>
        private static int[] AddCustomPageSize(int[] pageSizeItems, int customPageSize) {
            int[] list = new int[pageSizeItems.Length + 1];
            CopyPageSizeItemsToArray(pageSizeItems, list);
            list[list.Length - 1] = customPageSize;
            pageSizeItems = list;
            SortPageSizeItems(pageSizeItems);
            return pageSizeItems;
        }

        private static void CopyPageSizeItemsToArray(int[] sourceList, int[] targetList) {
            for (int i = 0; i < sourceList.Length; i++) {
                targetList[i] = sourceList[i];
            }
        }

        /// <summary>
        /// Bubble sort in place: passes repeat until one makes no swap. For the seven or eight
        /// entries here, that is only a few passes.
        /// </summary>
        private static void SortPageSizeItems(int[] list) {
            bool changed = true;
            while (changed == true) {
                changed = false;
                for (int i = 0; i < (list.Length - 1); i++) {
                    if (list[i] > list[i + 1]) {
                        int tempVal = list[i];
                        list[i] = list[i + 1];
                        list[i + 1] = tempVal;
                        changed = true;
                    }
                }
            }
        }
        private CPPopupListItem CreatePopupItem(string itemsPerPage, CancellableObjectBlock action) {
            // An entry shows as selected when its text equals the current PageSize as a string;
            // the same text doubles as the entry's tag.
            return new CPPopupListItem(ContextId, null, 0, itemsPerPage, itemsPerPage == PageSize.ToString(), itemsPerPage, action);
        }

        /// <summary>
        /// The string comes from the popup entry text. It is parsed as a double and truncated to
        /// int. InitPaging then recomputes TotalPages for the new size, and START resets to page 1.
        /// The delegate hears about the navigation before it hears about the size change.
        /// </summary>
        private void ApplyPageSize(string pageSize) {
            PageSize = (int)NativeDataLayerUtility.ToDouble(pageSize);
            InitPaging(TotalItems);
            Navigate(GridPagingNavigationDirection.START);

            if (PagingDelegate != null) {
                PagingDelegate.HandlePageSizeChange(PageSize);
            }
        }

        /// <summary>
        /// Moves CurrentPage within 1..TotalPages, then recomputes the index range, buttons and
        /// label before telling the delegate. With TotalPages 0, NEXT and END give page 0, and
        /// CalculatePageIndexes then sets both indexes to 0.
        /// </summary>
        private void Navigate(GridPagingNavigationDirection direction) {
            switch (direction) {
                case GridPagingNavigationDirection.START:
                    CurrentPage = 1;
                    break;

                case GridPagingNavigationDirection.PREVIOUS:
                    CurrentPage = Math.Max(1, CurrentPage - 1);
                    break;

                case GridPagingNavigationDirection.NEXT:
                    CurrentPage = Math.Min(TotalPages, CurrentPage + 1);
                    break;

                case GridPagingNavigationDirection.END:
                    CurrentPage = TotalPages;
                    break;
            }

            CalculatePageIndexes(TotalItems, PageSize, CurrentPage);
            UpdateNavigationButtonStates();
            UpdatePageLabelText();

            if (PagingDelegate != null) {
                PagingDelegate.HandlePageNavigation(direction, PageStartIndex, PageEndIndex);
            }
        }

        /// <summary>
        /// Enables all four buttons, then disables by position. When CurrentPage is 1 and
        /// TotalPages is 1 (or 0), both checks hit and every button ends up disabled.
        /// </summary>
        private void UpdateNavigationButtonStates() {
            _startButton.Enable();
            _previousButton.Enable();
            _nextButton.Enable();
            _endButton.Enable();

            if (CurrentPage <= 1) {
                _startButton.Disable();
                _previousButton.Disable();
            } 

            if (CurrentPage >= TotalPages) {
                _nextButton.Disable();
                _endButton.Disable();
            }
        }

        private void UpdatePageLabelText() {
            // Produces text such as "3 <localized word> 7". TriggerSizeChanged re-runs layout
            // because the label width changes with the digits.
            _pageOfPage.SetText(CurrentPage + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PageOfPage) + " " + TotalPages);
            TriggerSizeChanged();
        }

        private void UpdatePerPageText()
        {
            _itemsPerPageButton.SetText(PageSize.ToString());
            TriggerSizeChanged();
        }

        /// <summary>
        /// Redraws the labels and button states from the current properties without recomputing
        /// pages or indexes.
        /// </summary>
        public void RefreshLabels()
        {
            UpdatePerPageText();
            UpdatePageLabelText();
            UpdateNavigationButtonStates();
        }

        private void ApplyThemeStyling() {
            _itemsPerPage.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _itemsPerPageButton.SetFont(CurrentTheme.RegularFont);
            _itemsPerPageButton.SetOverrideFontSize(CurrentTheme.FontSizeSecondary);
            _pageOfPage.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
        }

        #region Init Methods

        /// <summary>
        /// Theme fonts are applied first, so a theme change takes effect on every re-init.
        /// CurrentPage is reset to 1 only when there are rows; with 0 rows it keeps its earlier
        /// value.
        /// </summary>
        public void InitPaging(int totalRows) {
            ApplyThemeStyling();
            TotalItems = totalRows;

            if (totalRows > 0) {
                CurrentPage = 1;
            }

            CalculateTotalPages(TotalItems, PageSize);
            CalculatePageIndexes(TotalItems, PageSize, CurrentPage);
            UpdateNavigationButtonStates();
            UpdatePerPageText();
            UpdatePageLabelText();
        }

        /// <summary>
        /// Ceiling division: 120 rows at 50 per page gives 2 full pages plus a remainder of 20, so
        /// 3. On non-positive input it returns 0 without writing TotalPages, so the property keeps
        /// its previous value.
        /// </summary>
        public int CalculateTotalPages(int totalRows, int pageSize) {
            if (totalRows <= 0 || pageSize <= 0) {
                return 0;
            }

            int totalPages = totalRows / pageSize;

            if ((totalRows % pageSize) > 0) {
                ++totalPages;
            }

            TotalPages = totalPages;
            return totalPages;
        }

        /// <summary>
        /// Pure calculation that touches no state. 120 rows at 50 per page: pages 1–2 give 50, page
        /// 3 gives 120 % 50 = 20, and page 4 gives 0. With 100 rows, the last page's remainder is
        /// 0, so it returns the full 50.
        /// </summary>
        public int CalculateItemsOnCurrentPage(int totalRows, int pageSize, int currentPage) {
            if (totalRows <= 0 || pageSize <= 0 || currentPage <= 0) {
                return 0;
            }

            int numberOfPages = totalRows / pageSize;

            if ((totalRows % pageSize) > 0) {
                ++numberOfPages;
            }

            if (currentPage == numberOfPages) {
                int lastPageSize = totalRows % pageSize;

                if (lastPageSize <= 0) {
                    return pageSize;
                } else {
                    return lastPageSize;
                }
            } else if (currentPage < numberOfPages) {
                return pageSize;
            }

            return 0;
        }

        /// <summary>
        /// Zero-based, inclusive range. 120 rows, size 50, page 3: the start is 100, and the end of
        /// 149 is clamped to 119. If any input is non-positive, both indexes are set to 0.
        /// </summary>
        public void CalculatePageIndexes(int totalRows, int pageSize, int currentPage) {
            if (totalRows <= 0 || pageSize <= 0 || currentPage <= 0) {
                PageStartIndex = 0;
                PageEndIndex = 0;
                return;
            }

            PageStartIndex = (currentPage - 1) * pageSize;
            PageEndIndex = PageStartIndex + pageSize - 1;

            if (PageEndIndex > totalRows - 1) {
                PageEndIndex = totalRows - 1;
            }
        }

        /// <summary>
        /// Reports the page label's fitted height. It fits the label first, so the value reflects
        /// the current text and font.
        /// </summary>
        public double GetComponentHeight() {
            _pageOfPage.CalculateSizeToFit();

            return _pageOfPage.GetCalculatedHeight();
        }
        #endregion

        #region Layout Methods
        /// <summary>
        /// Every child is fitted before any positions are computed, because the right-to-left
        /// placement below needs all widths.
        /// </summary>
        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);
            _itemsPerPageButton.CalculateSizeToFit();
            _itemsPerPage.CalculateSizeToFit();
            _startButton.CalculateSizeToFit();
            _previousButton.CalculateSizeToFit();
            _nextButton.CalculateSizeToFit();
            _endButton.CalculateSizeToFit();
            _pageOfPage.CalculateSizeToFit();


            // maxRightX walks leftward: end button, next, page label, previous, start, with
            // Padding3 before each. The two offsets center buttons and labels vertically in height
            // h.
            double maxRightX = w - _endButton.GetCalculatedWidth() - CurrentTheme.Padding3;
            double xButtonLocation = (h - _endButton.GetCalculatedHeight()) / 2;
            double xPageLocation = (h - _pageOfPage.GetCalculatedHeight()) / 2;
            MeasureView(_topBorder, 0, 0, w, NativeUIUtility.Utility().Densify(2));
            MeasureView(_endButton, maxRightX, xButtonLocation, _endButton.GetCalculatedWidth(), _endButton.GetCalculatedHeight());
            maxRightX -= _nextButton.GetCalculatedWidth() + CurrentTheme.Padding3;
            MeasureView(_nextButton, maxRightX, xButtonLocation, _nextButton.GetCalculatedWidth(), _nextButton.GetCalculatedHeight());
            maxRightX -= _pageOfPage.GetCalculatedWidth() + CurrentTheme.Padding3;
            MeasureView(_pageOfPage, maxRightX, xPageLocation, _pageOfPage.GetCalculatedWidth(), _pageOfPage.GetCalculatedHeight());
            maxRightX -= _previousButton.GetCalculatedWidth() + CurrentTheme.Padding3;
            MeasureView(_previousButton, maxRightX, xButtonLocation, _previousButton.GetCalculatedWidth(), _previousButton.GetCalculatedHeight());
            maxRightX -= _startButton.GetCalculatedWidth() + CurrentTheme.Padding3;
            MeasureView(_startButton, maxRightX, xButtonLocation, _startButton.GetCalculatedWidth(), _startButton.GetCalculatedHeight());
            // The right edge the items-per-page label and button would reach when laid out from
            // the left padding. They are shown only if that edge stays left of the start button's
            // x; otherwise both are hidden rather than overlapped.
            double xItemLocation = CurrentTheme.Padding3 + _itemsPerPage.GetCalculatedWidth() + CurrentTheme.Padding3 + _itemsPerPageButton.GetCalculatedWidth();
            if (xItemLocation < maxRightX) {
                _itemsPerPage.IsHidden = false;
                _itemsPerPageButton.IsHidden = false;
                MeasureView(_itemsPerPage, CurrentTheme.Padding3, xPageLocation, _itemsPerPage.GetCalculatedWidth(), _itemsPerPage.GetCalculatedHeight());
                MeasureView(_itemsPerPageButton, CurrentTheme.Padding3 + _itemsPerPage.GetCalculatedWidth() + CurrentTheme.Padding3, xButtonLocation, _itemsPerPageButton.GetCalculatedWidth(), _itemsPerPageButton.GetCalculatedHeight());
            } else {
                _itemsPerPage.IsHidden = true;
                _itemsPerPageButton.IsHidden = true;
            }
        }
        #endregion
    }
}
