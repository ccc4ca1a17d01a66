/*
 * Renders one grid column header: the caption in an animated label, borders chosen from where the
 * column sits among the fixed-left, scrolling and fixed-right columns, and, when sorting is
 * allowed, a sort icon that opens a popup of sort choices. Setup stores the theme, column index
 * and sort state that the layout, popup and sort members read, so it must run first.
 * UpdateSortInfo can refresh only the sort state later. A chosen popup item hands its tag string
 * to HandleSortChanged, which passes it with the column index to Delegate. A click on the cell
 * itself asks GridView to resize this column.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class GridVisualizationHeaderCell : CPGridViewItemCellBase
    {
        /// <summary>
        /// Assigned in Setup before UpdateSortInfo runs, because creating and updating the sort
        /// icon reads its ForegroundColor.
        /// </summary>
        DashboardTheme _theme;
        readonly CPViewBase _topBorder;
        readonly CPViewBase _bottomBorder;
        GridSortIconView _sortIcon;
        /// <summary>
        /// Both fixed-side flags come only from the identifier string given to the constructor.
        /// </summary>
        private bool _isFixedLeftHeaderCell;
        bool _isFixedRightHeaderCell;

        string _headerText;

        int _columnIndex;

        /// <summary>
        /// Count of sorts active across the grid; it is passed to every popup item and to the sort
        /// icon.
        /// </summary>
        int _currentNumberOfSorts;
        /// <summary>
        /// Null when this column is not sorted; sortActive and the checked state of the popup items
        /// depend on that.
        /// </summary>
        GridColumnSortInfo _sortInfo;

        bool _allowSort;
        bool _allowMultiSort;

        readonly AnimatedLabel _animatedLabel;
        readonly bool _isInEditorView;
        [Weak]
        public GridVisualizationCellDelegate Delegate;

        protected override CPList ResolvePopupItems()
        {

            var popupItems = new CPList();

            string fontName = CurrentTheme.RegularFontName;
            int fontColor = CurrentTheme.ForegroundColor.Color;

            bool sortActive = null != _sortInfo;

            // Without multi-sort the index stays 0, so any new sort takes the single first slot.
            int sortIndex = 0;

            if (_allowMultiSort)
            {
                // A sorted column keeps its own index. An unsorted column gets -1 in the editor
                // view, or else the next free slot. For example, with 2 sorts already active the
                // new sort gets index 2.
                if (sortActive)
                {
                    sortIndex = _sortInfo.SortIndex;
                } 
                else  if (_isInEditorView)
                {
                    sortIndex = -1;
                }
                else
                {
                    sortIndex = _currentNumberOfSorts;
                }
            }

            GridColumnSortInfo column = new GridColumnSortInfo(DashboardSortingType.Ascending,
                                      sortIndex,
                                      _columnIndex,
                                      "");

            // The eighth argument is true only for the item that matches the column's current sort
            // direction.
            popupItems.Add(new GridSortPopupItem(ContextId,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Asc),
                                                 fontName,
                                                 fontColor,
                                                 column,
                                                 _currentNumberOfSorts,
                                                 false,
                                                 _sortInfo != null && _sortInfo.SortType == DashboardSortingType.Ascending,
                                                 "Ascending",
                                                 tag => HandleSortChanged((string)tag)));


            column = new GridColumnSortInfo(DashboardSortingType.Descending,
                                                 sortIndex,
                                                 _columnIndex,
                                                 "");

            popupItems.Add(new GridSortPopupItem(ContextId,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Desc),
                                                 fontName,
                                                 fontColor,
                                                 column,
                                                 _currentNumberOfSorts,
                                                 false,
                                                 (_sortInfo != null && _sortInfo.SortType == DashboardSortingType.Descending),
                                                 "Descending",
                                                 tag => HandleSortChanged((string)tag)));


            // The None entry uses index -1. This same object is also handed to the Clear all entry
            // below.
            column = new GridColumnSortInfo(DashboardSortingType.None,
                                      -1,
                                      _columnIndex,
                                      "");

            // None is offered only when this column is currently sorted.
            if (sortActive)
            {
                popupItems.Add(new GridSortPopupItem(ContextId,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None),
                                 fontName,
                                 fontColor,
                                 column,
                                 _currentNumberOfSorts,
                                 false,
                                 false,
                                 "None",
                                 tag => HandleSortChanged((string)tag)));
            }


            // Clear all appears when more than one sort exists, or when exactly one exists and it
            // is not this column at index 0. One sort on another column shows it. One sort on this
            // column at index 0 hides it, since None already covers that case.
            if (_currentNumberOfSorts == 1 && (_sortInfo == null || _sortInfo.SortIndex != 0) || _currentNumberOfSorts > 1)
            {
                popupItems.Add(new GridSortPopupItem(ContextId,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ClearAll),
                                 fontName,
                                 fontColor,
                                 column,
                                 _currentNumberOfSorts,
                                 true,
                                 false,
                                     "Clear all",
                                 tag => HandleSortChanged((string)tag)));
            }


            return popupItems;
        }

        protected override string ResolvePopupTitle()
        {
            // The title is the localized Sort word followed by the header text, for example "Sort
            // Region".
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Sort) + " " + _headerText;
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            GridView.ResizeColumnAtIndex(_columnIndex);
        }

        /// <summary>
        /// Borders and label are added here in that order. The sort icon is added later, on the
        /// first UpdateSortInfo call, so it sits above them.
        /// </summary>
        public GridVisualizationHeaderCell(string contextId, string identifier, bool isInEditorView) : base(contextId, GridVisualization.HeaderGuideItemName, identifier)
        {
            _isInEditorView = isInEditorView;
            _isFixedLeftHeaderCell = identifier == "fixedLeftHeaderCell";
            _isFixedRightHeaderCell = identifier == "fixedRightHeaderCell";
            SupportsInteractionOpacity = false;
            IgnoreDisabledOpacity = true;
            SetCornerRadius(0.0);
            _topBorder = new CPViewBase(ContextId);
            AddSubview(_topBorder);

            _bottomBorder = new CPViewBase(ContextId);
            AddSubview(_bottomBorder);



            _animatedLabel = new AnimatedLabel(ContextId);
            AddSubview(_animatedLabel);
        }

        /// <summary>
        /// Left empty so that hover and press cause no visual state change on the header.
        /// </summary>
        protected override void UpdateInteractionStates(bool over, bool mouseDown)
        {
        }

        public void Setup(DashboardTheme theme, int columnIndex, string headerText, TextAlignment headerTextAlignment, GridColumnSortInfo sortInfo, int numberOfSorts, int numberOfFixedLeftColumns, int numberOfColumns, int numberOfFixedRightColumns, bool allowSort, bool allowMultiSort)
        {
            _headerText = headerText;
            _sortInfo = sortInfo;
            _currentNumberOfSorts = numberOfSorts;
            _allowSort = allowSort;
            // Multi-sort is honoured only when sorting itself is allowed.
            _allowMultiSort = allowSort && allowMultiSort;
            _theme = theme;
            _columnIndex = columnIndex;

            // Fixed-right header cells skip this, so Setup never creates a sort icon for them.
            if (!_isFixedRightHeaderCell)
            {
                UpdateSortInfo(_sortInfo, _currentNumberOfSorts, _allowSort, _allowMultiSort);
            }


            SetText(headerText);

            UIUtility.SetAccessibilityName(this, $"headerCell_{headerText ?? ""}");

            SetBackgroundColor(ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor));
            _animatedLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.BoldFont);
            _animatedLabel.SetTextAlignment(headerTextAlignment);
            _animatedLabel.SetTextColor(ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(_theme.ForegroundColor, DashboardTheme.OPACITY_80)));
            _animatedLabel.SetBackgroundColor(ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor));

            _topBorder.SetBackgroundColor(GridVisualization.GetExternalBorderColor(_theme));
            _bottomBorder.SetBackgroundColor(GridVisualization.GetFixedBorderColor(_theme));

            // A left border is drawn on the first fixed-left header, on column 0 when there are no
            // fixed-left columns, and on every fixed-right header. Fixed-right headers use the
            // fixed color; the others use the external color.
            bool attachFixedLeftBorder = (_columnIndex == 0 &&
                    (_isFixedLeftHeaderCell || numberOfFixedLeftColumns == 0))
                || _isFixedRightHeaderCell;

            if (attachFixedLeftBorder)
            {
                ShowLeftBorder(_isFixedRightHeaderCell ? GridVisualization.GetFixedBorderColorInt(_theme) : GridVisualization.GetExternalBorderColorInt(_theme), false);
            }
            else
            {
                ShowLeftBorder(GridVisualization.CellNoBorderColorInt, false);
            }

            // The last fixed-left column is the one whose index + 1 equals the fixed-left count.
            // With 2 fixed-left columns, that is index 1.
            bool lastColumnInFixedLeft = _columnIndex + 1 == numberOfFixedLeftColumns && _isFixedLeftHeaderCell;

            // The scrolling check subtracts the fixed-left count from the index. With 2 fixed-left
            // columns and numberOfColumns 5, index 6 gives 4 = 5 - 1. That takes the external
            // color only when there are no fixed-right columns. The last fixed-left column takes
            // the fixed color instead.
            if (lastColumnInFixedLeft || ((_columnIndex - numberOfFixedLeftColumns == numberOfColumns - 1 && numberOfFixedRightColumns == 0)|| _isFixedRightHeaderCell))
            {
                ShowRightBorder(lastColumnInFixedLeft ? GridVisualization.GetFixedBorderColorInt(_theme) : GridVisualization.GetExternalBorderColorInt(_theme), false);
            }
            else
            {
                // Reaching the no-border branch needs an index at the last scrolling position
                // while fixed-right columns exist. Every other column gets the vertical separator.
                if (_columnIndex - numberOfFixedLeftColumns != numberOfColumns - 1)
                {
                    ShowRightBorder(GridVisualization.GetVerticalSeparatorColorInt(_theme), false);
                }
                else
                {
                    ShowRightBorder(GridVisualization.CellNoBorderColorInt, false);
                }
            }
        }

        public void UpdateSortInfo(GridColumnSortInfo sortInfo, int numberOfSorts, bool allowSort, bool allowMultiSort)
        {
            _sortInfo = sortInfo;
            _currentNumberOfSorts = numberOfSorts;
            _allowSort = allowSort;
            _allowMultiSort = allowSort && allowMultiSort;

            // The icon is created once and then only updated on later calls.
            if (null == _sortIcon)
            {
                _sortIcon = new GridSortIconView(ContextId, _theme.ForegroundColor, _sortInfo, _currentNumberOfSorts, false, false);
                UIUtility.SetAccessibilityName(_sortIcon, $"headerCellSort_{_headerText ?? ""}");
                AddSubview(_sortIcon);
            }

            _sortIcon.UpdateSortInfo(_sortInfo, _currentNumberOfSorts, _theme.ForegroundColor);

            _sortIcon.AddClickHandler((x, y) => ShowPopup(_sortIcon));
            // The icon stays in the view tree when sorting is disallowed; it is only hidden.
            _sortIcon.IsHidden = !_allowSort;
        }

        /// <summary>
        /// Returns true whether or not a Delegate is set.
        /// </summary>
        private bool HandleSortChanged(string action)
        {
            if (Delegate != null)
            {
                Delegate.ColumnSortingChanged(action, _columnIndex);
            }

            return true;
        }

        public void SetText(string text)
        {
            _headerText = text;
            _animatedLabel.SetText(_headerText);
        }

        /// <summary>
        /// Reserving right content only when sorting is allowed lets LayoutRightContentArea
        /// position the sort icon.
        /// </summary>
        public override bool HasRightContent
        {
            get { return _allowSort; }
        }

        public override bool HasCenterContentArea
        {
            get { return true; }
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            LayoutButton(_sortIcon, true, true, x, guide);
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            base.LayoutCenterContentArea(x, w, h, guide);
            double borderWidth = GridVisualization.GetBorderWidth();
            // The label is inset vertically by one border width at top and bottom so it does not
            // cover the top and bottom border strips.
            MeasureView(_animatedLabel, x, borderWidth, w, h - borderWidth * 2);
        }

        public override void SizeChanged(double w, double h)
        {
            double externalBorderWidth = GridVisualization.GetBorderWidth();

            // Top and bottom borders are full-width strips one border width tall, sized before the
            // base class lays out the content areas.
            MeasureView(_topBorder, 0, 0, w, externalBorderWidth);
            MeasureView(_bottomBorder, 0, h - externalBorderWidth, w, externalBorderWidth);

            base.SizeChanged(w, h);
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }
    }
}
