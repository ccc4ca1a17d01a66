/*
 * Adapts provider configuration to the IProviderUI contract for one context. It offers no data
 * source editing screen. For metadata browsing it builds an
 * RPConfigurableMetadataBrowserViewController from the metadata item's own data source.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
namespace Infragistics
{
	public class ConfigurableProviderUI : IProviderUI {

		public ConfigurableProviderUI(string contextId) {
			ContextId = contextId;
		}

		public string ContextId { get; private set; }

		public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted) {
			// Returning null tells callers that no data source view exists for this provider.
			return null;
		}

		public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock) {
            // The data source passed in comes from metadataItem.DataSource, not from the
            // datasource argument, so metadataItem must not be null.
            return new RPConfigurableMetadataBrowserViewController(dataClientFactory, ContextId, metadataItem.DataSource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked, null, null);
		}
	}
}
