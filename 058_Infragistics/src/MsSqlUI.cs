/*
 * Provider UI for SQL Server on the shared database UI base: it reports the SQL Server provider
 * key and opens the SQL data-source screen with its context id, the caller's data source, the
 * editing flag and the completion block.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class MsSqlUI : RVDatabaseUI
    {
        public MsSqlUI(string contextId) : base(contextId) {
        }

        public override ViewControllerBase DataSourceViewController (BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPSqlDataSourceViewController (this.ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey {
            get {
                return ProviderKeys.SQLServerProviderKey;
            }
        }
    }
}
