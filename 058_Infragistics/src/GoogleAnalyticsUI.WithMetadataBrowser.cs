/*
 * Connects the Google Analytics provider to the UI by creating the data source editor and the
 * metadata browser controllers for a context id. The metadata browser goes one of two ways. If the
 * data source has no account id and the code runs embedded, the data source picker is shown first,
 * and the browser is pushed once the user has chosen. Otherwise the browser opens directly on the
 * given data source.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.DataClients;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Reveal.Sdk;

namespace Infragistics
{
	public class GoogleAnalyticsUI : IProviderUI
	{
		private String _contextId;
		
		/// <summary>
		/// The context id is stored once and passed on to every controller this class creates.
		/// </summary>
		public GoogleAnalyticsUI(string contextId)
		{
			_contextId = contextId;
		}
		
		public string ContextId {  get { return _contextId; } }
		
		public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
		{
			return new RPGoogleAnalyticsDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
		}

		public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
		{
            RPViewControllerBase metadataBrowser = null;
            // Both conditions must hold to go through the picker: the account id property is
            // absent and the SDK reports an embedded host. If either fails, the else branch opens
            // the browser directly.
            if ((!datasource.Properties.ContainsKey(EngineConstants.GAAccountIdPropertyName)) &&
                SdkUtility.IsEmbedded())
            {
                // The picker is always created in non-editing mode, whatever isEditing says. Its
                // completion receives the user's choice.
                metadataBrowser = new RPGoogleAnalyticsDataSourceViewController(ContextId, datasource, false, (o) =>
                {
                    // The completion result is expected to be a MetadataBrowserItem. Its data
                    // source and item are copied into metadataItem before the browser is built, so
                    // the browser's LoadData finds a data source item and lists views.
                    MetadataBrowserItem mbi = (MetadataBrowserItem)o;

                    metadataItem.DataSource = mbi.DataSource;
                    metadataItem.DataSourceItem = mbi.DataSourceItemMetadata.DataSourceItem;

                    RPGoogleAnalyticsMetadataBrowserViewController mbb = new RPGoogleAnalyticsMetadataBrowserViewController(dataClientFactory, this.ContextId,
                        mbi.DataSource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);

                    // The lambda reads metadataBrowser only when the completion runs, and by then
                    // it holds the picker. The browser is therefore pushed onto the picker's
                    // navigation stack with animation.
                    metadataBrowser.NavigationController.PushViewController(mbb, true);
                });
            }
            else
            {
                metadataBrowser = new RPGoogleAnalyticsMetadataBrowserViewController(dataClientFactory, this.ContextId,
                    datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
            }
            return metadataBrowser;
		}
	}
}
