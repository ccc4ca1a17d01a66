/*
 * Sybase version of the SQL database connection form. It changes only the header texts, the port
 * hint and the help page, and inherits the rest of the form.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPSybaseDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPSybaseDataSourceViewController(string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        public override string HeaderTitle
        {
            get
            {
                // The title says edit or add depending on _isEditing.
                return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditSybase : EMLocalizationKeys.AddNewSybase);
            }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDbConnection);
            }
        }

        protected override string GetPortHint()
        {
            // This text is shown as the hint for the port field.
            return "5000";
        }

        protected override void OpenHelp()
        {
            // Opens the Sybase help page.
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Sybase);
        }
    }
}
