/*
 * Provides the PostgreSQL connection screen: PostgresUI maps the Postgres provider key to
 * RPPostgresDataSourceViewController. That controller reuses the SQL data source form as it is and
 * only supplies its titles, the port hint and the help page.
 */
using CoreGraphics;
using Foundation;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using UIKit;


namespace Infragistics
{
    public class PostgresUI : RVDatabaseUI
    {
        public PostgresUI(string contextId) : base(contextId)
        {
        }

        public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPPostgresDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        protected override string ProviderKey
        {
            get
            {
                return ProviderKeys.PostgresProviderKey;
            }
        }
    }

    public class RPPostgresDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPPostgresDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        public override string HeaderTitle
        {
            get
            {
                // The title depends on whether an existing source is being edited or a new one
                // added.
                return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditPostgres : EMLocalizationKeys.AddNewPostgres);
            }
        }

        public override string HeaderSubTitle
        {
            get
            {
                // The subtitle is the same whether adding or editing.
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDbConnection);
            }
        }
        protected override string GetPortHint()
        {
            // Returned to the base SQL form as the port hint.
            return "5432";
        }
        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.PostgreSQL);
        }
    }
}
