/*
 * Implements the selector screen as a header view holding one dynamic-column grid of icon cells,
 * plus a popup list of provider types under the header button. The presenter sets LabelForItem,
 * IconForItem and ItemClicked, which the grid's cell setup and click callbacks call for each
 * entry. SetItems replaces the grid's rows and reloads it. LoadSubviews creates the grid and its
 * helper, so it has to run before SetItems or layout.
 */
using System;
using System.Collections;
using Infragistics.Reveal;

namespace Infragistics
{
    public class DataSourceSelectorView : RPHeaderViewControllerBase, IDataSourceSelectorView, CPGridViewCellSetupDelegate
    {
        public StringForObjectBlock LabelForItem { private get; set; }
        public ObjectForObjectBlock IconForItem { private get; set; }
        public ObjectBlock ItemClicked { private get; set; }
        public ExecutionBlock WhenUnload { private get; set; }


        CPEmptyStateView _emptyState;
        CPDynamicColumnGridView _gridView;
        CPGridViewSingleFieldDynamicColumnDataSourceHelper _dsh;


        public DataSourceSelectorView(string contextId) : base(contextId)
        {
        }

        public void ShowDataSourceTypeSelector(System.Collections.Generic.List<DataSourceUIDescriptor> allTypes,
            StringForObjectBlock getLabelBlock,
            ObjectForObjectBlock getIconBlock,
            ObjectBlock selectedBlock)
        {
            // Captured by each item's closure and filled in only after ShowList returns, so the
            // close call uses the id of the popup holding the item.
            String popupId = null;

            var popupListItems = new CPList();

            foreach (DataSourceUIDescriptor ds in allTypes)
            {
                var item = new CPPopupListItem(ContextId, (PathIcon)getIconBlock(ds), getLabelBlock(ds),
                    ds,
                    (o) =>
                    {
                        CPPopupManager.Manager(ContextId).ClosePopup(popupId, false);
                        selectedBlock(o);
                        return true;
                    });
                popupListItems.Add(item);
            }
            popupId = CPPopupManager.ShowList(HeaderButton, HeaderButton, popupListItems, CPPopupPosition.Below);
        }

        /// <summary>
        /// Copies the items into a new CPList, then reloads the grid; the helper is set to sort
        /// sections ascending.
        /// </summary>
        public void SetItems(IEnumerable items)
        {
            CPList newItems = new CPList();
            foreach (var i in items)
            {
                newItems.Add(i);
            }
            _dsh.Data = newItems;
            _gridView.Grid.ReloadData();
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();

            TitleIcon = EMIcons.Icons().GetWidgetIcon();

            _emptyState = new CPEmptyStateView(ContextId, null, null, EMIcons.Icons().GetEmptyDataSourceIcon(), 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataSourcesSDK));
            _emptyState.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            // Draws the empty-state icon at 0.9 of its normal size.
            _emptyState.IconScale = 0.9;
            InnerView.AddSubview(_emptyState);

            // Cells come from CreateCell with this view as the setup delegate, so CellDataSet and
            // CellClicked below are called for them.
            _dsh = new CPGridViewSingleFieldDynamicColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, this, (identifier) => { return CreateCell(identifier); }));
			_dsh.SectionSortType = CPSectionSortType.Ascending;
            _dsh.RowHeight = CurrentTheme.ExtraLargeHitSize;

            _gridView = new CPDynamicColumnGridView(_dsh);
            _gridView.IsModal = true;
            _gridView.CustomSideMargin = 1;
            InnerView.AddSubview(_gridView);
        }


        CPGridViewItemIconCell CreateCell(string identifier)
        {
            return new CPGridViewItemIconCell(ContextId, CPTheme.ItemGuideStyleExtraLarge, identifier);
        }

        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);
            // The empty state view is hidden on every layout, and only the grid is sized, filling
            // InnerView.
            _emptyState.IsHidden = true;
            InnerView.MeasureView(_gridView, 0, 0, InnerView.CurrentWidth, InnerView.CurrentHeight);
        }

        public override void Unload()
        {
            base.Unload();
            // WhenUnload runs after the base unload and must be set beforehand.
            WhenUnload();
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            ItemClicked(cell.Data);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // Null means a cell offers no overflow items.
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cellBase)
        {
            // Every cell is a CPGridViewItemIconCell from CreateCell, and the icon is cast to
            // PathIcon, so IconForItem must return a PathIcon or null.
            var cell = (CPGridViewItemIconCell)cellBase;
            var data = cell.Data;
            cell.TextLabel.SetText (LabelForItem(data));
            cell.SetIcon((PathIcon)IconForItem(data));
        }

        protected override bool HasTitleIcon
        {
            get
            {
                return true;
            }
        }
    }
}
