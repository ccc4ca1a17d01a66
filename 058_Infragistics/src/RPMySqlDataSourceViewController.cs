/*
 * Data-source setup screen for MySQL, built on the SQL setup screen. It changes the header title
 * for adding or editing, the subtitle, the port hint and the help page that opens.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPMySqlDataSourceViewController : RPSqlDataSourceViewController
    {
        public RPMySqlDataSourceViewController (string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base (contextId, dataSource, isEditing, onCompleted)
        {
        }
    
        public override string HeaderTitle {
            get {
                return NativeEMLocalizeUtil.Localize (this._isEditing ? EMLocalizationKeys.EditMySQL : EMLocalizationKeys.AddNewMySQL);
            }
        }

        public override string HeaderSubTitle {
            get {
                return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ConfigureDbConnection);
            }
        }

        protected override string GetPortHint() {
            // 3306 is the standard MySQL port and is shown as the port field's hint.
            return "3306";
        }

        protected override void OpenHelp() {
            RVUtility.Utility (this.ContextId).OpenHelpUrl (RVHelpConstants.MySQL);
        }
    }
}
