/*
 * Builds cell data from a provider key and supplied texts when no data source object is at hand.
 * The provider's registry icon is the default, and a resource type switches it to the matching
 * file-type icon. The resource provider's icon becomes the subtitle icon when that provider
 * differs from providerKey or a resource type is given.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
    /// <summary>
    /// Datasource cell data to display data via provider key so it does not nave an ID.
    /// This is typically used when no datasource represents the cell.
    /// </summary>
    public class RPMetadataDatasourceCellData: RPDatasourceCellDataBase {
        public RPMetadataDatasourceCellData(string contextId,
                                            string providerKey,
                                            string title,
                                            string subtitle,
                                            string resourceProviderKey,
                                            string resourceType,
                                            PathIcon overflowPathIcon,
                                            ExecutionBlock overflowClicked)
            : base(contextId) {

            DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(providerKey);
            Icon = md.Icon;
            TitleText = title;
            SubTitleText = subtitle;
            OverflowClickedBlock = overflowClicked;
            OverflowIcon = overflowPathIcon;

            // Assets
            if (null != resourceType) {
                Icon = CloudResourcesUtility.ResolveIconForType(contextId, resourceType);
            }

            // Example: with equal provider keys and a null resourceType this is skipped; a
            // different resource provider or any resource type lets SetResourceSource run.
            if (!providerKey.Equals(resourceProviderKey) || resourceType != null) {
                SetResourceSource(resourceProviderKey);
             }
        }

    }
}
