/*
 * Setup screen for Redshift built on the shared SQL data source controller. It keeps all of the
 * base behavior and changes only the title (add or edit, following the editing flag), the database
 * connection subtitle, the port hint text and the help page.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPRedshiftDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPRedshiftDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        public override string HeaderTitle
        {
            get { return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditRedshift : EMLocalizationKeys.AddNewRedshift); }
        }

        public override string HeaderSubTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDbConnection); }
        }

        protected override string GetPortHint()
        {
            return "5439";
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Redshift);
        }
    }
}
