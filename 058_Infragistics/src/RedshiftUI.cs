/*
 * Database provider UI for Redshift: on top of RVDatabaseUI it supplies the provider key and, for
 * each add or edit request, builds an RPRedshiftDataSourceViewController carrying the stored
 * context id.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RedshiftUI : RVDatabaseUI
    {
        public RedshiftUI(string contextId)
            : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPRedshiftDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get { return ProviderKeys.RedshiftProviderKey; }
        }
    }
}
