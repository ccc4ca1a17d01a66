/*
 * Database provider UI for Azure SQL built on RVDatabaseUI: it overrides only the setup screen,
 * which is an RPAzureSqlDataSourceViewController carrying the stored context id, and the provider
 * key the base class works with.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class AzureSqlUI : RVDatabaseUI
    {
        public AzureSqlUI(string contextId) : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPAzureSqlDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get { return ProviderKeys.AzureSQLProviderKey; }
        }
    }
}
