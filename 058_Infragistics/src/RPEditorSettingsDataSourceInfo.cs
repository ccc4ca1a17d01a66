/*
 * Extends the settings row info with a data source item and a dashboard for metadata rows. The
 * static factory fills in every field, and GetCell wraps the item and dashboard in the cell data
 * it binds.
 */
using Infragistics.Reveal.Framework;

namespace Infragistics
{
    public class RPEditorSettingsDataSourceInfo : RPEditorSettingsInfo
    {
        #region Constructors
        public RPEditorSettingsDataSourceInfo()
        {
        }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// The action becomes ItemClickedAction, which the overflow click calls, and cellSetup
        /// becomes SetupCellAction, which runs before binding.
        /// </summary>
        public static RPEditorSettingsDataSourceInfo CreateDataSourceMetaDataProperty( string displayName, string subTitle, string group, RPEditorSettingsDisplayValueType type, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, IDashboardDocument db, ObjectBlock action, ObjectBlock cellSetup )
        {
            RPEditorSettingsDataSourceInfo info = new RPEditorSettingsDataSourceInfo();

            info.DisplayType = type;
            info.DisplayNameLocalizationKey = displayName;
            info.ItemClickedAction = action;
            info.SetupCellAction = cellSetup;
            info.GroupName = group;
            // The `as` cast leaves DataSourceItem null when dsItem is not a DataSourceItem.
            info.DataSourceItem = dsItem as Infragistics.ReportPlus.DashboardModel.DataSourceItem;
            info.Dashboard = db;

            return info;
        }
        #endregion Methods

        #region Properties
        public Infragistics.ReportPlus.DashboardModel.DataSourceItem DataSourceItem;
        [WeakAttribute]
        public IDashboardDocument Dashboard;
        #endregion Properties
    }
}
