/*
 * Setup screen for Azure SQL. It keeps all the behavior of the shared SQL data source controller
 * and changes only two things: the title, which reads add or edit depending on the editing flag,
 * and the help page.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPAzureSqlDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPAzureSqlDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        public override string HeaderTitle
        {
            get { return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditAzureSQL : EMLocalizationKeys.AddNewAzureSQL); }
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureSql);
        }
    }
}
