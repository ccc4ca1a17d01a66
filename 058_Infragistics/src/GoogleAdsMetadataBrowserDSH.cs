using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{

    /// <summary>
    /// Data source helper
    /// </summary>
    public class GoogleAdsMetadataBrowserDSH : RPTabbedMetadataBrowserDSH
    {
        
        /// <summary>
        /// Initialize an instance of the <see cref="GoogleAdsMetadataBrowserDSH"/> class with the specified column definition, metadata item, datasource item, 
        /// group changed, search changed, and change data source clicked
        /// </summary>
        /// <param name="columnDefinition"></param>
        /// <param name="metadataItem"></param>
        /// <param name="resourceSource"></param>
        /// <param name="groupChanged"></param>
        /// <param name="searchChanged"></param>
        /// <param name="changeDataSourceClicked"></param>
        public GoogleAdsMetadataBrowserDSH (CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem,
            BaseDataSource resourceSource, ObjectBlock groupChanged, ObjectBlock searchChanged, 
            ExecutionBlock changeDataSourceClicked) : 
            base(columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
        {
        }

        /// <summary>
        /// Gets the dictionary of groups to display in the tabs
        /// </summary>
        /// <returns></returns>
        protected override CPDictionary GetDisplayGroups() 
        {
            CPDictionary displayGroups = new CPDictionary();
            // Keys must match the group ids used by the view controller's _groups, or a tab will
            // never find its data.
            displayGroups [GoogleAdsProviderModel.GoogleAdsResourceGroupId] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsPopularResources);
            displayGroups [GoogleAdsProviderModel.GoogleAdsAllResourceGroupId] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAdsAllResources);
            return displayGroups;
        }

        /// <summary>
        /// Gets the ordered keys (a list strings of id's of each group to display in order) to loop throw for the provided <see cref="CPDictionary"/> param. The grid view will use this to loop through the sections.
        /// </summary>
        /// <param name="groups"></param>
        /// <returns></returns>
        protected override CPList GetOrderedKeys(CPDictionary groups) {
            // The tab order is fixed here, popular first and then all, whatever order the
            // dictionary uses.
            CPList keys = new CPList();
            keys.Add(GoogleAdsProviderModel.GoogleAdsResourceGroupId);
            keys.Add(GoogleAdsProviderModel.GoogleAdsAllResourceGroupId);
                        
            return keys;
        }

        /// <summary>
        /// Gets the top of the metadata browser
        /// </summary>
        /// <returns></returns>
        protected override string GetSetupDescription()
        {
            // Returns a localization key, not text; GetMetadataBrowserCell localizes it.
            return EMLocalizationKeys.SetupData;
        }

        /// <summary>
        /// Gets the metadata cell that describes the current data source
        /// </summary>
        /// <returns></returns>
        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            // Uses the data source's "DisplayName" property, which may be null if it was never
            // set.
            string connectionDescription = (string) _metadataItem.DataSource.Properties.GetObjectValue("DisplayName");
            return new MetadataBrowserCellBase(ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(GetSetupDescription()), 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis), connectionDescription, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource), 
                _resourceSource.Provider, _resourceSource.Provider, null, _metadataItem, _resourceSource, null);
        }

    }
    
}
