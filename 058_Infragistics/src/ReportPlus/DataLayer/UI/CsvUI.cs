/*
 * CSV provider UI that keeps the context id it was built with. It offers no data-source setup
 * screen and returns null from DataSourceViewController in every case. Its metadata browser is an
 * RPCsvMetadataBrowserViewController, built from the client factory, this context id, the source,
 * the item, the editing flag and the selection and change-source callbacks.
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
    public class CsvUI : IProviderUI
    {
        private String _contextId;

        public CsvUI(String contextId)
        {
            _contextId = contextId;
        }

        public String ContextId
        {
            get { return _contextId; }
        }
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            // Null is returned whatever the source or editing state.
            return null;
        }
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return new RPCsvMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
