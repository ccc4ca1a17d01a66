/*
 * Customizes the tabbed metadata browser with two tabs, common entities and all entities, each
 * keyed by a localization key. One override maps each key to its localized caption, and the other
 * fixes the order in which the two keys appear.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.NativeUI.PluginSDK;

namespace Infragistics
{
    public class QuickBooksMetadataBrowserDSH: RPTabbedMetadataBrowserDSH
    {
        public QuickBooksMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ObjectBlock groupChanged, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked)
            : base(columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
        {
        }

        /// <summary>
        /// The keys stay unlocalized because they are the same keys the view controller uses for
        /// its groups dictionary and for switching groups. Only the values shown to the user are
        /// translated.
        /// </summary>
        protected override CPDictionary GetDisplayGroups()
        {
            CPDictionary displayGroups = new CPDictionary();
            displayGroups[EMLocalizationKeys.QuickBooksCommonEntities] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuickBooksCommonEntities);
            displayGroups[EMLocalizationKeys.QuickBooksAllEntities] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuickBooksAllEntities);
            return displayGroups;
        }

        /// <summary>
        /// The groups argument is not consulted, so the returned list always puts common entities
        /// before all entities.
        /// </summary>
        protected override CPList GetOrderedKeys(CPDictionary groups)
        {
            CPList orderedGroups = new CPList();
            orderedGroups.Add(EMLocalizationKeys.QuickBooksCommonEntities);
            orderedGroups.Add(EMLocalizationKeys.QuickBooksAllEntities);
            return orderedGroups;
        }
    }
}
