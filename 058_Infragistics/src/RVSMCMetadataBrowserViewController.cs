/*
 * Lists the child objects of a Salesforce Marketing Cloud item as radio-button cells and lets the
 * user pick one. Each time the view appears, the children are fetched through MetadataClient and
 * kept in _entities, or taken from that cache when it already holds items. They are then filtered
 * and bound to the grid's data source helper. Clicking a cell, or binding a cell for an already
 * selected item, sets SelectedMetadataItem, whose setter enables or disables Done.
 * GetSelectedDataSourceItem reads that selection without a null check, so an item must have been
 * chosen.
 */
using System.Windows;

namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;

    public class RVSMCMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        CPList _entities;
        MetadataItem _selectedMetadataItem;

        #region init

        public RVSMCMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
        }

        #endregion

        public MetadataItem SelectedMetadataItem
        {
            get { return _selectedMetadataItem; }
            set
            {
                // Done follows the selection: null disables it and any item enables it.
                _selectedMetadataItem = value;
                if (_selectedMetadataItem == null)
                    DisableDone();
                else
                    EnableDone();
            }
        }

        public override string PreviewTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData); }
        }

        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataTableIcon(); }
        }

        public override string ScreenTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData); }
        }

        protected override Infragistics.ReportPlus.DashboardModel.TabularDataSpec GetDataSpec()
        {
            return null;
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            return SelectedMetadataItem.DataSourceItem;
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // Grid cells come from CreateCell as radio buttons, and MetadataFilteredBlock is
            // passed on as the search callback.
            return new RPSMCMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this, (identifier) => CreateCell(identifier)), MetadataItem, ResourceSource, MetadataFilteredBlock, _changeDataSourceClicked);
            
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPGridViewRadioButtonCell(ContextId, identifier);
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.SalesforceMarketingCloud);
        }

        #region CPGridViewCellSetupDelegate Members

        public void CellClicked(CPGridViewCellBase cell)
        {
            var item = (MetadataItem)cell.Data;
            // This is a reference comparison, so clicking the already selected cell again changes
            // nothing.
            if (SelectedMetadataItem != item)
            {
                SelectedMetadataItem = item;            
            }
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            var item = (MetadataItem)c.Data;
            var cell = (RPGridViewRadioButtonCell)c;

            bool isSelected = IsMetadataItemSelected(item);
            // Restores the selection when a cell for an already selected item is bound before any
            // click. This assigns the bound item.
            if ((SelectedMetadataItem == null) && (isSelected))
                SelectedMetadataItem = item;

            cell.TextLabel.SetText(item.DisplayName);
            // The radio mark follows IsMetadataItemSelected rather than SelectedMetadataItem.
            cell.SetSelected(isSelected);
            cell.SetIconOutline(false);
            cell.SetIcon(PreviewTitleIcon);

            if (item != null)
                UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", item.DisplayName);

            cell.SetOverflowVisiblity(false);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        #endregion

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            LoadEntities();
        }

        void LoadEntities()
        {
            ShowInitLoadingProgress();
            // Only a non-empty cache is reused. After a failed request _entities stays null, and
            // after an empty result it holds zero items, so both cases fetch again on the next
            // appearance.
            if (_entities != null && _entities.Count > 0)
            {
                DisplayEntities();
                ProgressHelper.HideProgress(View);
                return;
            }

            // The request is kept in _currentDataRequest. Both callbacks return early once
            // IsRequestCancelled is true, leaving the grid and the progress indicator untouched.
            _currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, (r) =>
            {
                if (IsRequestCancelled())
                    return;
                _entities = (CPList)r;
                DisplayEntities();
                ProgressHelper.HideProgress(View);
            }, (e) =>
            {
                if (IsRequestCancelled())
                    return;
                ProgressHelper.HideProgress(View);
            });
        }

        void DisplayEntities()
        {
            // _entities itself is never reassigned here, so every display filters again from the
            // cached list.
            _dsh.Data = ApplyItemsFilter(_entities);
            ProgressHelper.HideProgress(View);
            _grid.UpdateData(true);
        }
    }
}
