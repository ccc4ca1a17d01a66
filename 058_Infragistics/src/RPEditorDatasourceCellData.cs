/*
 * Builds cell data for a dashboard data source item by finding the item's data source in the
 * dashboard and then choosing texts and icons case by case. Assets take a file-type icon, and when
 * they sit under the asset provider they also take the original source's URL. Items with a
 * resource item take their details through SetDetailsForResourceItem, and a few named providers
 * get specific title and subtitle pairs. Afterwards the provider's registry metadata sets the main
 * icon for non-assets and may replace the subtitle. When no data source is found, only the
 * overflow settings are set.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
    /// <summary>
    /// Datasource cell data to represent a datasource in the editor.
    /// </summary>
    public class RPEditorDatasourceCellData: RPDatasourceCellDataBase {
        public RPEditorDatasourceCellData(string contextId,
                                          BaseDataSourceItem dsItem,
                                          IDashboardDocument dash,
                                          ICatalogItemMetadata itemMetadata,
                                          ExecutionBlock overflowClicked)
            : base(contextId) {

            // An overflow icon is shown only when a click block is supplied.
            if (null != overflowClicked) {
                OverflowClickedBlock = overflowClicked;
                OverflowIcon = EMIcons.Icons().GetOverflowIcon();
            }

            // Set the properties for the cell.
            BaseDataSource ds = RPDatasourceHelper.FindDataSourceById(dash, dsItem.DataSourceId);

            if (null != ds) { // Could be a datasource item without a source
                // A blank metadata name counts as missing, so a name of only spaces falls back to
                // other text.
                string friendlyNameFromMetadata = (itemMetadata == null || CPStringUtility.IsBlank(itemMetadata.Name)) ?
                                                null : itemMetadata.Name;

                // Configure for assets
                if (dsItem.Properties != null && dsItem.Properties.ContainsKey(EngineConstants.IsAssetPropertyName) && dsItem.Properties.GetBoolValue(EngineConstants.IsAssetPropertyName)) {
                    TitleText = dsItem.Title;
                    string fileType = (string)dsItem.Properties.GetObjectValue(EngineConstants.FileTypePropertyName);
                    Icon = CloudResourcesUtility.ResolveIconForType(contextId, fileType);

                    // The source icon comes from ds.Provider first; under the asset provider, the
                    // original data source's provider overrides it.
                    SetResourceSource(ds.Provider);

                    SubTitleText = ds.Description;
                    if (ds.Provider.Equals(ProviderKeys.AssetProviderKey)) {
                        BaseDataSource original = RPDatasourceHelper.FindDataSourceById(dash, dsItem.ResourceItem.DataSourceId);
                        if (null != original) {
                            SetResourceSource(original.Provider);
                            // The original source's URL, when present, replaces the description as
                            // the subtitle.
                            if (original.Properties.ContainsKey(EngineConstants.UrlPropertyName)) {
                                SubTitleText = (string)original.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
                            }
                        }
                    }
                } else if (dsItem.ResourceItem != null) {
                    // Excel and Google Sheets pass the item itself, with the metadata name, to
                    // SetDetailsForResourceItem. CSV passes the item without that name. Any other
                    // source passes the resource item and then takes the original source's
                    // description as its subtitle.
                    if (dsItem.DataSourceId.Equals(ProviderKeys.ExcelDataSourceKey) || dsItem.DataSourceId.Equals(ProviderKeys.GoogleSheetDataSourceKey)) {
                        TitleText = dsItem.ResourceItem.Title;
                        SetDetailsForResourceItem(dsItem, friendlyNameFromMetadata);
                    } else if (dsItem.DataSourceId.Equals(ProviderKeys.CSVDataSourceKey)) {
                        // For CSV, the metadata name becomes the title instead of the subtitle.
                        TitleText = (friendlyNameFromMetadata == null) ? dsItem.ResourceItem.Title : friendlyNameFromMetadata;
                        SetDetailsForResourceItem(dsItem, null);
                    } else {
                        TitleText = dsItem.ResourceItem.Title;
                        SetDetailsForResourceItem(dsItem.ResourceItem, friendlyNameFromMetadata);
                        BaseDataSource original = RPDatasourceHelper.FindDataSourceById(dash, dsItem.ResourceItem.DataSourceId);
                        if (null != original) {
                            SetResourceSource(original.Provider);

                            SubTitleText = original.Description;
                        }
                    }
                } else if (ds.Provider.Equals(ProviderKeys.BigQueryProviderKey) || ds.Provider.Equals(ProviderKeys.DataDotWorldProviderKey) || ds.Provider.Equals(ProviderKeys.AzureAnalysisServicesKey)) {
                    TitleText = dsItem.Title;
                    if ((null != ds) && ds.Properties.ContainsKey("DisplayName")) {
                        SubTitleText = (string)ds.Properties.GetObjectValue("DisplayName");
                    }
                } else if (ds.Provider.Equals(ProviderKeys.GoogleAdsProviderKey)) {
                    TitleText = dsItem.Title;
                    if ((null != ds) && ds.Properties.ContainsKey("DisplayName")) {
                        // Example: a DisplayName of "acme" is shown as "@acme".
                        SubTitleText = "@" + (string)ds.Properties.GetObjectValue("DisplayName");
                    }
                } else if (ds.Provider.Equals(ProviderKeys.SSRSProviderKey)) {
                    TitleText = dsItem.Title;
                    SubTitleText = ds.Description;
                } else if (ds.Provider.Equals(ProviderKeys.MarketoProviderKey)) {
                    // Marketo swaps the roles, using the source description as the title and the
                    // item title as the subtitle.
                    TitleText = ds.Description;
                    SubTitleText = dsItem.Title;
                } else {
                    TitleText = dsItem.Title;
                    SubTitleText = dsItem.Subtitle;
                }

                // Now set the icon for the type.
                DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(ds.Provider);
                if (md != null) {
                    // Assets keep the file-type icon chosen earlier; every other item takes the
                    // provider's icon.
                    if (dsItem.Properties == null || !dsItem.Properties.ContainsKey(EngineConstants.IsAssetPropertyName) || !dsItem.Properties.GetBoolValue(EngineConstants.IsAssetPropertyName)) {
                        Icon = md.Icon;
                    }

                    var provModel = md.ProviderModel;
                    if (provModel != null) {
                        // A non-null friendly name from the provider model overrides every
                        // subtitle chosen above.
                        string name = provModel.DataSourceItemFriendlyName(dsItem);
                        if (name != null) {
                            SubTitleText = name;
                        }
                    }
                }
            }
        }

        public ObjectBlock ClickBlock {
            get;
            set;
        }
    }
}
