/*
 * Database provider UI for Azure Synapse built on RVDatabaseUI: it overrides only the setup
 * screen, which is an RPAzureSynapseDataSourceViewController carrying the stored context id, and
 * the provider key the base class works with.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class AzureSynapseUI : RVDatabaseUI
    {
        public AzureSynapseUI(string contextId) : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPAzureSynapseDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get { return ProviderKeys.AzureSynapseProviderKey; }
        }
    }
}
