/*
 * Excel provider UI that keeps the context id it was built with and returns null from
 * DataSourceViewController. Its metadata browser is an RPExcelMetadataBrowserViewController, given
 * the client factory, this context id, the source, item, editing flag and the selection and
 * change-source callbacks.
 */
using System;
using Core.cp;
using Core.cpn;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataClient;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.UI.Controls;

namespace Infragistics.ReportPlus.DataLayer.UI
{
	public class ExcelUI : IProviderUI
	{
		private String _contextId;
		
		public ExcelUI(String contextId)
		{
			this._contextId = contextId;
		}
		
		public String ContextId
		{
			get { return this._contextId; }
		}
		
		public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
		{
			// Null is returned whatever the source or editing state.
			return null;
		}
		
		public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
		{
			return new RPExcelMetadataBrowserViewController(dataClientFactory, this.ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
		}
	}
}
