/*
 * Connects Sybase to the shared database UI by supplying its form controller and provider key.
 */
namespace Infragistics
{
    public class SybaseUI : RVDatabaseUI
    {
        public SybaseUI(string contextId) : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            // Returns the Sybase version of the SQL connection form.
            return new RPSybaseDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get
            {
                // Identifies this provider as Sybase to the shared database UI.
                return Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.SybaseProviderKey;
            }
        }
    }
}
