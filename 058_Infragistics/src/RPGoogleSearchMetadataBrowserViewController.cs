using System;

using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{ 

    /// <summary>
    /// Metadata browser of a Google Search data source
    /// </summary>
    public class RPGoogleSearchMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {

        /// <summary>
        /// Selected metadata item
        /// </summary>
        private MetadataItem _selectedMetadataItem;

        /// <summary>
        /// Intializes an instance of <see cref="RPGoogleSearchMetadataBrowserViewController"/> with the specified data client factory, context id, resource source, metadataItem, is editing,
        /// data source item selected block, and change data source clicked block.
        /// </summary>
        /// <param name="dataClientFactory"></param>
        /// <param name="contextId"></param>
        /// <param name="resourceSource"></param>
        /// <param name="metadataItem"></param>
        /// <param name="isEditing"></param>
        /// <param name="dataSourceItemSelected"></param>
        /// <param name="changeDataSourceClicked"></param>
        public RPGoogleSearchMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource resourceSource, 
            MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked) : 
            base (dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
        }
   
        /// <summary>
        /// Opens the Help
        /// </summary>
        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.GoogleSearch);
        }


        /// <summary>
        /// Meta-data item selected
        /// </summary>
        public MetadataItem SelectedMetadataItem
        {
            get
            {
                return _selectedMetadataItem;
            }
            set
            {
                _selectedMetadataItem = value;
                
                if (_selectedMetadataItem == null) {
                    DisableDone();
                } else {
                    EnableDone();
                }
            }
        }

        /// <summary>
        /// Setup Data
        /// </summary>
        public override string ScreenTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData);
            }
        }

        /// <summary>
        /// Select a table to visualize
        /// </summary>
        public override string PreviewTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectTableForVis);
            }
        }

        /// <summary>
        /// Table icon
        /// </summary>
        public override PathIcon PreviewTitleIcon
        {
            get {
                return EMIcons.Icons().GetGoogleSearchSiteIcon();
            }
        }

        /// <summary>
        /// Tabular Spec is not supported with this provider
        /// </summary>
        /// <returns></returns>
        protected override TabularDataSpec GetDataSpec()
        {
            return null;
        }

        /// <summary>
        /// Get the metadata browser data source helper with the appropriate metadata item and datasource
        /// </summary>
        /// <returns></returns>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            return new GoogleSearchMetadataBrowserDSH(
                new CPGridViewColumnDefinition(ContextId, this, (string identifier) =>
                {
                    return CreateCell(identifier);
                }),
                MetadataItem, ResourceSource, null, _changeDataSourceClicked, MetadataFilteredBlock);
        }
        

        /// <summary>
        /// Gets the current selected <see cref="BaseDataSourceItem"/> from this metadata browser or previous selected metadata item
        /// </summary>
        /// <returns></returns>
        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Needs a selection; the site URL is then written onto the shared data source item,
            // which changes that item itself.
            BaseDataSourceItem item = SelectedMetadataItem.DataSourceItem;

            // A selection without a site URL returns the item unchanged.
            string siteUrl = (string) SelectedMetadataItem.Properties.GetObjectValue(GoogleSearchProviderModel.SITE_URL_PROPERTY);
            if (siteUrl != null)
            {
                GoogleSearchProviderModel.SetSiteUrl(item, siteUrl);
            }
            return item;
        }
              
        /// <summary>
        /// Creates a cell based on the identifier
        /// </summary>
        /// <param name="identifier"></param>
        /// <returns></returns>
        private CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPGridViewRadioButtonCell(ContextId, identifier);
        }

        /// <summary>
        /// Called when a cell is clicked
        /// </summary>
        /// <param name="cell"></param>
        public void CellClicked(CPGridViewCellBase cell)
        {
            MetadataItem metadataItem = (MetadataItem) cell.Data;
            if (SelectedMetadataItem != metadataItem) {
                SelectedMetadataItem = metadataItem;
            }
        }

        /// <summary>
        /// Cell data was set
        /// </summary>
        /// <param name="c"></param>
        public void CellDataSet(CPGridViewCellBase c)
        {
            MetadataItem metadataItem = (MetadataItem)c.Data;
            RPGridViewRadioButtonCell cell = (RPGridViewRadioButtonCell) c;

            // Uses the base class's selection check; it is not overridden here.
            bool selected = IsMetadataItemSelected(metadataItem);
            
            // if I don't have selected item and one was selected before return it
            if (SelectedMetadataItem == null && selected) {
                SelectedMetadataItem = metadataItem;
            }

            cell.TextLabel.SetText(metadataItem.DisplayName);
            cell.SetSelected(selected, false);
            cell.SetIconOutline(false);
            cell.SetIcon(PreviewTitleIcon);

            if (metadataItem != null) {
                UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", metadataItem.DisplayName);
            }
            
            cell.SetOverflowVisiblity(false);
        }

        /// <summary>
        /// Resolves overflow items (not implemented)
        /// </summary>
        /// <param name="cell"></param>
        /// <returns></returns>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

     
        /// <summary>
        /// Load the initial data
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            // Loads on ViewDidLoad, while the Google Ads browser waits for ViewDidAppear.
            LoadData();
        }

        /// <summary>
        /// Load the data from the provider
        /// </summary>
        public void LoadData()
        {
            // The recursive call below runs this branch at most once, because the item is assigned
            // before the call.
            if (MetadataItem.DataSourceItem != null)
            {
                MetadataItem.ItemType = GoogleSearchProviderModel.GoogleSearchSiteItemType;
                // This request is not stored, so it cannot be cancelled, and its callbacks run
                // whatever state the view is in.
                MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, new ObjectBlock((object o) =>
                    {
                        SetData((CPList)o);
                    }), new ObjectBlock((object error) =>
                    {
                        StopAndPopUpErrorObject(error);
                    }));
            }
            else
            {
                // create an empty data source item - causing the plugin to load the sites.
                MetadataItem.DataSourceItem = new DataSourceItem();
                LoadData();
            }
        }


        /// <summary>
        /// Handle an error when loading
        /// </summary>
        /// <param name="error"></param>
        private void StopAndPopUpErrorObject(object error)
        {
            StopAndPopUpError((Infragistics.ReportPlus.DataLayer.ReportPlusError)error);
        }

        /// <summary>
        /// Set the loaded items
        /// </summary>
        /// <param name="items"></param>
        public void SetData(CPList items)
        {
            // An empty list shows an alert whose OK pops this screen; the empty grid is still
            // bound below, behind the alert.
            if (items.Count == 0) {
                CPPopupManager.AlertRich(View, NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoXFound), "%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlViews)), "", null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (new ObjectBlock((obj) =>
                {
                    NavigationController.PopViewController(false);
                })));
            }
            _dsh.InvalidateData();
            // The current filter is applied before binding, so reloaded data keeps the search
            // text.
            _dsh.Data = ApplyItemsFilter(items);
            _grid.SetDataSource(_dsh);
            _grid.UpdateData(true);
        }
    }

}
