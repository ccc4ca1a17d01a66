/*
 * Setup screen for Azure Synapse. It keeps all the behavior of the shared SQL data source
 * controller and changes only two things: the title, which reads add or edit depending on the
 * editing flag, and the help page it opens.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPAzureSynapseDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPAzureSynapseDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        public override string HeaderTitle
        {
            get { return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditAzureSynapse : EMLocalizationKeys.AddNewAzureSynapse); }
        }

        protected override void OpenHelp() 
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureSynapseAnalytics);
        }
    }
}
