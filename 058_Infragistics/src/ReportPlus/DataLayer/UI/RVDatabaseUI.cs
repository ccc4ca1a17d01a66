/*
 * Abstract provider UI for database-style sources. It keeps the context id and leaves the
 * data-source screen and provider key to subclasses. By default it opens an
 * RPSqlMetadataBrowserViewController as the metadata browser, built from the client factory, this
 * context id, the source, item, editing flag and the selection and change-source callbacks;
 * subclasses may override this virtual method.
 */
using System;
using Core.cp;
using Core.cpn;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataClient;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.UI.Controls;
using Infragistics.ReportPlus.DataLayer.UI.CPN;

namespace Infragistics.ReportPlus.DataLayer.UI
{
	public abstract class RVDatabaseUI : IProviderUI
	{
		private String _contextId;
		
		/// <summary>
		/// Key each subclass returns to identify its provider.
		/// </summary>
		protected abstract String ProviderKey { get; }
		
		public abstract ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted);
		
		public RVDatabaseUI(String contextId)
		{
			this._contextId = contextId;
		}
		
		public String ContextId
		{
			get { return this._contextId; }
		}
		
		public virtual RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
		{
			return new RPSqlMetadataBrowserViewController(dataClientFactory, this.ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
		}
	}
}
