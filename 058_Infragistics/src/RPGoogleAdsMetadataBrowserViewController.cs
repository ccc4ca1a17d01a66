using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{ 
    /// <summary>
    /// Metadata browser of a Google Ads data source
    /// </summary>
    public class RPGoogleAdsMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Selected group
        /// </summary>
        private string _selectedGroup;

        /// <summary>
        /// Object names of popular objects
        /// </summary>
        private static CPList _popularObjectsNames;

        /// <summary>
        /// Selected metadata item
        /// </summary>
        private MetadataItem _selectedMetadataItem;
        
        /// <summary>
        /// Create the popular objects names list
        /// </summary>
        static RPGoogleAdsMetadataBrowserViewController()
        {
            // Names are matched case-sensitively against the lower-cased item id, so each entry
            // must stay all lower case or it can never match.
            _popularObjectsNames = new CPList();
            _popularObjectsNames.Add("campaign");
            _popularObjectsNames.Add("ad_group");
            _popularObjectsNames.Add("ad_group_ad");
            _popularObjectsNames.Add("extension_feed_item");
            _popularObjectsNames.Add("keyword_view");
            _popularObjectsNames.Add("search_term_view");
            _popularObjectsNames.Add("ad_group_audience_view");
            _popularObjectsNames.Add("age_range_view");
            _popularObjectsNames.Add("gender_view");
            _popularObjectsNames.Add("location_view");
        }

        /// <summary>
        /// Initializes an instance of the <see cref="RPGoogleAdsMetadataBrowserViewController"/> class with the specified data client factory, context id, resource source, metadata item, isEditing, data source item selected block, and change data source clicked block.
        /// </summary>
        /// <param name="dataClientFactory"></param>
        /// <param name="contextId"></param>
        /// <param name="resourceSource"></param>
        /// <param name="metadataItem"></param>
        /// <param name="isEditing"></param>
        /// <param name="dataSourceItemSelected"></param>
        /// <param name="changeDataSourceClicked"></param>
        public RPGoogleAdsMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId,
            BaseDataSource resourceSource, MetadataItem metadataItem,
            bool isEditing, ObjectBlock dataSourceItemSelected,
            ExecutionBlock changeDataSourceClicked) : base(
                dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            // The starting tab follows the incoming item, so editing a resource outside the
            // popular list opens straight on the "all" tab.
            _selectedGroup = GetItemGroup(metadataItem);
            // Starts empty; LoadGroup fills it one group per request and reuses it on later tab
            // switches.
            _groups = new CPDictionary();
        }

        /// <summary>
        /// Get the group to use for this item
        /// </summary>
        /// <param name="metadataItem"></param>
        /// <returns></returns>
        private string GetItemGroup(MetadataItem metadataItem)
        {
            // Only resource items are sorted between the tabs; any other item type, such as the
            // data source root, opens on the popular tab.
            if (GoogleAdsProviderModel.GoogleAdsResourceItemType == metadataItem.ItemType)
            {
                // Lower-casing makes the lookup ignore case, so an id like "Campaign" still counts
                // as popular.
                string itemId = metadataItem.DataSourceItem.Id.ToLowerInvariant();
                if (_popularObjectsNames.Contains(itemId))
                {
                    return GoogleAdsProviderModel.GoogleAdsResourceGroupId;
                }
                else
                {
                    return GoogleAdsProviderModel.GoogleAdsAllResourceGroupId;
                }
            }
            else
            {
                return GoogleAdsProviderModel.GoogleAdsResourceGroupId;
            }
        }
        
        /// <summary>
        /// Opens the Help
        /// </summary>
        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.GoogleAds);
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
                
                // The Done button is tied to the selection: it is enabled only while an item is
                // selected.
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
                return EMIcons.Icons().GetGoogleAdsViewIcon();
            }
        }

        /// <summary>
        /// Tabular Spec is not supported with this provider
        /// </summary>
        /// <returns></returns>
        protected override TabularDataSpec GetDataSpec()
        {
            // Null tells the base browser there is no tabular spec for this provider.
            return null;
        }

        /// <summary>
        /// Get the metadata browser data source helper with the appropriate metadata item and datasource
        /// </summary>
        /// <returns></returns>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            return new GoogleAdsMetadataBrowserDSH(
                new CPGridViewColumnDefinition(ContextId, this, (string identifier) =>
                {
                    return CreateCell(identifier);
                }),
                MetadataItem, ResourceSource, new ObjectBlock((object g) =>
                {
                    // Clicking the tab that is already shown is ignored, so no second load or
                    // progress indicator starts.
                    if (_selectedGroup.Equals((string)g)) {
                        return;
                    }
                    _selectedGroup = (string)g;
                    LoadGroup(_selectedGroup);
                }), MetadataFilteredBlock, _changeDataSourceClicked);
        }

        /// <summary>
        /// Gets the current selected <see cref="BaseDataSourceItem"/> from this metadata browser or previous selected metadata item
        /// </summary>
        /// <returns></returns>
        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Throws if nothing is selected, so this must only be reached once Done is enabled,
            // which needs a selection.
            return SelectedMetadataItem.DataSourceItem;
        }

        /// <summary>
        /// Validates if the metadata items is selected
        /// </summary>
        /// <param name="metadataItem"></param>
        /// <returns></returns>
        protected override bool IsMetadataItemSelected(MetadataItem metadataItem)
        {
            // Falls back to the item the browser was opened with, so a previously chosen table
            // shows as selected before the user clicks anything.
            MetadataItem selectedMedataItem = (SelectedMetadataItem != null ? SelectedMetadataItem : MetadataItem);
            // An item with no data source item, such as a fresh connection, matches nothing, so no
            // row starts checked.
            if (selectedMedataItem.DataSourceItem == null)
            {
               return false;
            }
            // Items are compared by id, not by reference, because each load builds new
            // MetadataItem instances.
            return (metadataItem.DataSourceItem.Id == selectedMedataItem.DataSourceItem.Id);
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
            // Assigning only on change avoids re-running the Done enable logic when the same row
            // is clicked again.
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

            bool selected = IsMetadataItemSelected(metadataItem);
            
            // if I don't have selected item and one was selected before return it
            if (SelectedMetadataItem == null && selected) {
                // Adopts the originally opened item once its row is bound, which enables Done
                // without a click when editing.
                SelectedMetadataItem = MetadataItem;
            }

            cell.TextLabel.SetText(metadataItem.DisplayName);
            // Reads "attributesFrom" from the item's properties; if it is absent the label ends in
            // an empty value after the colon.
            cell.SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsShows) + ": " + metadataItem.DataSourceItem.Properties.GetObjectValue("attributesFrom"));
            cell.SetSelected(selected, false);
            cell.SetIconOutline(false);
            cell.SetIcon(PreviewTitleIcon);

            // By this point metadataItem has already been dereferenced above, so a null item would
            // have thrown before reaching here.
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
        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            // Loading starts only once the view has appeared, so the progress indicator has a view
            // to attach to.
            LoadGroup(_selectedGroup);
        }

        /// <summary>
        /// Load the data from the provider
        /// </summary>
        private void LoadGroup(string group)
        {
            ShowInitLoadingProgress();

            // A group already fetched is shown from the cache without another request; the current
            // filter is then applied to it again.
            if (NativeDictionaryUtility.ContainsKey(_groups, group))
            {
                ProgressHelper.HideProgress(View, false);
                DisplayGroup(group);

                if (_filterText != null && _filterText.Length > 0)
                {
                    FilterItems(false);
                }
            }
            else
            {
                // The item type tells the provider which list to return: popular resources or all
                // resources.
                if (group == GoogleAdsProviderModel.GoogleAdsResourceGroupId) {
                    MetadataItem.ItemType = GoogleAdsProviderModel.GoogleAdsResourceItemType;
                } else {
                    MetadataItem.ItemType = GoogleAdsProviderModel.GoogleAdsAllResourceItemType;
                }

                // The request is kept so the base class can cancel it; every callback first checks
                // IsRequestCancelled so a stale reply does not change the view.
                _currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, new ObjectBlock((object r) =>
                {
                    if (IsRequestCancelled() == false) {

                        // The group is stamped on the item only after a successful reply, so a
                        // failed load leaves the old group in place.
                        MetadataItem.GroupId = group;

                        ProcessMetadataChildren((CPList)r);

                        if (_filterText != null && _filterText.Length > 0)
                        {
                            FilterItems(false);
                        }

                    }
                }), new ObjectBlock((object e) =>
                {
                    if (IsRequestCancelled() == false) {
                        ProgressHelper.HideProgress(View, false);
                        DisplayError((Infragistics.ReportPlus.DataLayer.ReportPlusError)e);
                    }
                }));
            }
        }

        /// <summary>
        /// Process the metadata children returned from Ads
        /// </summary>
        /// <param name="items"></param>
        private void ProcessMetadataChildren(CPList items)
        {
            ProgressHelper.HideProgress(View, false);

            string sectionId = null;

            // Each child is added to the list for its own GroupId, so one reply can fill more than
            // one tab.
            for (int i = 0; i < items.Count; ++i)
            {
                DataSourceItemMetadata itemMetadata = new DataSourceItemMetadata((MetadataItem)items[i]);

                sectionId = itemMetadata.GroupId;

                CPList itemList = null;
                if (!NativeDictionaryUtility.ContainsKey (_groups, sectionId))
                {
                    itemList = new CPList();
                    _groups[sectionId] = itemList;
                } else
                {
                    itemList = (CPList) _groups[sectionId];
                }

                // If the first item's list already holds as many entries as the reply, the reply
                // is treated as a repeat and nothing is added, which prevents duplicate rows.
                if ( itemList.Count == items.Count && i == 0) {
                    break;
                }
                
                itemList.Add(itemMetadata);

            }

            // Shows _selectedGroup rather than the group that was requested, so if the user
            // switched tabs during the load, the newer tab is what appears.
            DisplayGroup(_selectedGroup);
        }


        /// <summary>
        /// Display a group
        /// </summary>
        private void DisplayGroup(string group)
        {
            GoogleAdsMetadataBrowserDSH dsh = (GoogleAdsMetadataBrowserDSH) _dsh;
            dsh.AlwaysDisplaySectionHeaders = true;
            dsh.Groups = _groups;
            dsh.SelectedGroup = _selectedGroup;
            // If the group has no entry, for example an empty reply, the grid keeps its previous
            // rows and is only refreshed.
            if (NativeDictionaryUtility.ContainsKey(_groups, group)) {
                _dsh.Data = (CPList) _groups[group];
            }

            _grid.UpdateData(true);
        }

        /// <summary>
        /// Display an error message
        /// </summary>
        /// <param name="e"></param>
        private void DisplayError(Infragistics.ReportPlus.DataLayer.ReportPlusError e)
        {
            // The error text comes from the provider as is; the alert has only an OK button and no
            // follow-up action.
            CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), e.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
        }

    }

}
