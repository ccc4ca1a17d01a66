/*
 * Snowflake provider UI that inherits from RVDatabaseUI and overrides only the data source editor
 * and the provider key.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class SnowflakeUI : RVDatabaseUI
    {
        public SnowflakeUI(string contextId) : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPSnowflakeDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get { return Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.SnowflakeProviderKey; }
        }
    }
}
