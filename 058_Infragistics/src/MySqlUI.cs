/*
 * Provider UI for MySQL on the shared database UI base: it reports the MySQL provider key and
 * opens the MySQL data-source screen with its context id, the data source, the editing flag and
 * the completion block.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class MySqlUI : RVDatabaseUI
    {
        public MySqlUI(string contextId) : base(contextId) {
        }

        public override ViewControllerBase DataSourceViewController (BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPMySqlDataSourceViewController (this.ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey {
            get {
                return ProviderKeys.MySQLProviderKey;
            }
        }
    }
}
