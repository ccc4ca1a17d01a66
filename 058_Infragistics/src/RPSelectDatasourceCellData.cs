/*
 * Builds cell data for a provider shown in the data source picker, keeping the provider, group
 * name and optional subsite id. Texts come from the provider, or from the subsite when an id is
 * given. Existing providers whose source supports subsites prefer a DisplayName property. Existing
 * providers take their source's icon, replaced by a file-type icon for assets or by a SharePoint
 * list, library or folder icon, with the source icon moved to the subtitle. Other providers take
 * the icon for providerKey. Every instance can be highlighted, and allowEdit adds the overflow
 * icon.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
    /// <summary>
    /// Cell data to display a datasource selected via the datasource picker.
    /// </summary>
    public class RPSelectDatasourceCellData : RPDatasourceCellDataBase {
        public RPSelectDatasourceCellData(string contextId, ProviderBase provider, 
            string providerKey, string grouping, bool allowEdit, string subsiteIdentifier) 
            : base(contextId) {
            
            Provider = provider;
            GroupName = grouping;
            SubsiteId = subsiteIdentifier;

            // A null subsite id shows the whole provider; otherwise the subsite's title and
            // resource are used.
            if (SubsiteId == null) { // Update Title and Subtitle.
                TitleText = Provider.Name;
                SubTitleText = GetSubtitleFromProvider();
            } else {
                var subsite = Provider.GetSubsiteById(SubsiteId);
                TitleText = subsite.Title;
                SubTitleText = subsite.Resource;
            }

            if (Provider is RPExistingProvider) {
                var existing = (RPExistingProvider)Provider;
                // This replaces the subtitle set above, including a subsite's resource, while the
                // title changes only when DisplayName exists.
                if(existing.DataSource != null && DatasourceUIMetadataRegistry.Instance(ContextId).SupportsSubsites(existing.DataSource.Provider)) {
                    if(existing.DataSource.Properties.ContainsKey("DisplayName")) {
                        TitleText = (string)existing.DataSource.Properties.GetObjectValue("DisplayName");
                    }
                    SubTitleText = GetSubtitleFromProvider();
                }
            }

            // Always true, so RPDatasourceCell keeps these rows enabled.
            CanHighlight = true;

            // Set some details for the cell.
            if (provider is RPExistingProvider) {
                RPExistingProvider existing = (RPExistingProvider)provider;

                if (null != existing.DataSource) {
                    DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(existing.DataSource.Provider);
                    if (md != null) {
                        Icon = md.Icon;
                    }
                }

                // Update the data source and resource icons.
                if (null != existing.DataSourceItem && null != existing.DataSourceItem.Properties) {
                    // Assets 
                    if (existing.DataSourceItem.Properties.ContainsKey(EngineConstants.IsAssetPropertyName) && existing.DataSourceItem.Properties.GetBoolValue(EngineConstants.IsAssetPropertyName)) {
                        string fileType = (string)existing.DataSourceItem.Properties.GetObjectValue(EngineConstants.FileTypePropertyName);
                        Icon = CloudResourcesUtility.ResolveIconForType(contextId, fileType);
                    }// Sharepoint
                    else if (existing.DataSource.Provider == ProviderKeys.SharepointProviderKey &&
                        existing.DataSourceItem.Properties.ContainsKey(EngineConstants.ItemTypePropertyName)) {
                        // Grab icon from the type name.
                        string itemType = (string)existing.DataSourceItem.Properties.GetObjectValue(EngineConstants.ItemTypePropertyName);

                        // List-type SharePoint items get a library or list icon depending on the
                        // IsLibrary flag; any other item type gets a folder icon.
                        if (itemType == EngineConstants.SharepointListItemType) {
                            if (existing.DataSourceItem.Properties.GetBoolValue(EngineConstants.IsLibraryPropertyName)) {
                                Icon = EMContentIcons.Icons().GetSharepointLibraryGenericIcon();
                            } else {
                                Icon = EMContentIcons.Icons().GetSharepointListGenericIcon();
                            }
                        } else {
                            Icon = EMContentIcons.Icons().GetFolderIcon(contextId);
                        }

                        // Reset the data source icon.
                        DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(existing.DataSource.Provider);
                        if (md != null) {
                            // The SharePoint provider icon moves to the subtitle so that the main
                            // slot can show the kind of item.
                            SubTitleIcon = md.Icon;
                        }
                    }
                }

                if (null != existing.ResourceSource) {
                    // For cloud or web service providers, the resource source's icon can replace
                    // the subtitle icon set above.
                    SetResourceSource(existing.ResourceSource.Provider);
                }

                // Show ellipsis for editing
                if (allowEdit) {
                    OverflowIcon = EMIcons.Icons().GetOverflowIcon();
                }
            } else {
                // Add the edit overflow.
                if (!RVUtility.Utility(ContextId).IsLoginProvider(provider) && (allowEdit)) {
                    OverflowIcon = EMIcons.Icons().GetOverflowIcon();
                }

                // Update the icon.
                if (providerKey != null) {
                    DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(providerKey);
                    if (md != null) {
                        Icon = md.Icon;
                    }
                }
            }
        }

        private string GetSubtitleFromProvider() {
            // Existing providers supply DisplaySubtitle, while any other provider supplies
            // SubTitle.
            return (Provider is RPExistingProvider) ? ((RPExistingProvider)Provider).DisplaySubtitle : Provider.SubTitle;
        }

        /// <summary>
        /// With no provider key, a provider that is not an existing one gets no icon from this
        /// overload.
        /// </summary>
        public RPSelectDatasourceCellData(string contextId, ProviderBase provider, string grouping, bool allowEdit)
            : this(contextId, provider, null, grouping, allowEdit, null) {}

        public ProviderBase Provider {
            get;
            set;
        }

        /// <summary>
        /// RPDatasourceCell uses this in the accessibility names of the row and its overflow
        /// button.
        /// </summary>
        public string GroupName {
            get;
            set;
        }

        /// <summary>
        /// The Id of the subsite is set for the sites section only.
        /// </summary>
        public string SubsiteId {
            get;
            private set;
        }
    }
}
