/*
 * Value object stored as Data on the link settings cells. Each factory method fills a different
 * subset of fields. The first CreateProperty sets a dashboard, an action and a CellAction
 * callback. The second sets a click callback, a required flag and a localization key taken from
 * the action's URL target. CreateFilterProperty extends the first with a global filter and the
 * origin dashboard. The cells read IsRequired and ItemClickedAction, and call CellAction with
 * edited text.
 */
using Core.Enums;
using Infragistics.ReportPlus.DashboardModel;
using System;
using Action = Infragistics.ReportPlus.DashboardModel.Action;
using DashboardDataType = Infragistics.ReportPlus.DashboardModel.DashboardDataType;

namespace Infragistics
{
    /// <summary>
    /// The value object for the Link Cell
    /// </summary>
    public class RPLinkingCellInfo
    {
        public string GroupName                                     = null;
        public RPLinkingCellType DisplayType;
        public DoubleObjectBlock CellAction                         = null;
        public IDashboardDocument Dashboard                         = null;
        public IDashboardDocument OriginDashboard                   = null;
        public Action Action                                        = null;
        public GlobalFilter Filter                                  = null;
        public ObjectBlock ItemClickedAction                        = null;
        public string DisplayNameLocalizationKey                    = null;
        public bool IsRequired                                      = false;

        /// <summary>
        /// ItemClickedAction stays null and IsRequired stays false with this factory.
        /// </summary>
        public static RPLinkingCellInfo CreateProperty(string group, RPLinkingCellType type, IDashboardDocument dash, Action act, DoubleObjectBlock actionBlock) 
        {
            return new RPLinkingCellInfo()
            {
                DisplayType = type,
                GroupName = group,
                CellAction = actionBlock,
                Dashboard = dash,
                Action = act
            };
        }

        private static string GetLocalizationKeyFromUrlTargetType(DashboardUrlTargetType targetType)
        {
            // NewTab and CurrentTab have their own keys; any other target falls back to the
            // generic Target key.
            switch (targetType)
            {
                case DashboardUrlTargetType.NewTab:
                    return EMLocalizationKeys.NewTab;
                case DashboardUrlTargetType.CurrentTab:
                    return EMLocalizationKeys.CurrentTab;
                default:
                    return EMLocalizationKeys.Target;
            }
        }

        /// <summary>
        /// pDashboardAction must not be null, because its Target is read to choose the localization
        /// key; CellAction is left null here.
        /// </summary>
        public static RPLinkingCellInfo CreateProperty(string pGroupName, RPLinkingCellType pType, ObjectBlock pAction, Action pDashboardAction, bool pIsRequired)
        {
            return new RPLinkingCellInfo()
            {
                DisplayType = pType,
                GroupName = pGroupName,
                ItemClickedAction = pAction,
                DisplayNameLocalizationKey = GetLocalizationKeyFromUrlTargetType(pDashboardAction.Target),
                Action = pDashboardAction,
                IsRequired = pIsRequired
            };
        }

        public static RPLinkingCellInfo CreateFilterProperty(string group, GlobalFilter globalFilter, IDashboardDocument originDash, IDashboardDocument dash, Action act, DoubleObjectBlock actionBlock) 
        {
            // Builds on the first factory with the type fixed to Filter, then adds the filter and
            // the dashboard it comes from.
            RPLinkingCellInfo cellInfo = CreateProperty(group, RPLinkingCellType.Filter, dash, act, actionBlock);
            cellInfo.Filter = globalFilter;
            cellInfo.OriginDashboard = originDash;
            return cellInfo;
        }

    }
}
