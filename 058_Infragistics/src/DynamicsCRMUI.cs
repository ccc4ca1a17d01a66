/*
 * Supplies the Dynamics CRM screens to the host UI: each request creates either the connection
 * setup controller or the metadata browser, and both get the context id captured at construction.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class DynamicsCRMUI : IProviderUI
	{
		private string _contextId;

		public DynamicsCRMUI(string contextId)
		{
			_contextId = contextId;
		}

		public string ContextId
		{
			get
			{
				return _contextId;
			}
		}

		public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
		{
			return new RPDynamicsCrmDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
		}

		/// <summary>
		/// The browser is built from the factory, context id, data source, item, editing flag,
		/// item-selected block and change-data-source block; the close-and-refresh and
		/// metadata-browser blocks are not passed to it.
		/// </summary>
		public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, 
			ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
		{
			return new RPDynamicsCrmMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
		}
	}
}
