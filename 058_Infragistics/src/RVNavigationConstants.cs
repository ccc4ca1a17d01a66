/*
 * Shared string identifiers for navigation paths, notification groups and document ids, plus
 * helpers that classify a document id by its suffix. Several constants share the value
 * "dashboards", so those identifiers compare equal.
 */
using ReportPlusDesktop;
using System;

namespace Infragistics
{
    public static class RVNavigationConstants
    {
        public static readonly String NewDashboardId = "newdash";
        public static readonly String NewDatasourceId = "newdatasource";

        public static readonly String NotificationsDashboardGroupId = "dashboards";
        public static readonly String NotificationsRevealDataCatalogItemGroupId = "revealDataCatalogItems";

        public static readonly String Notifications_Filter_Dashboards = "dashboards";

        public static readonly String SearchCategory_Data = "data";

        public static readonly String MyAnalyticsNavigationItem_NavPath = "myAnalytics";

        public static readonly String MyAnalyticsDatasourcesTab_NavPath = "datasources";

        public static readonly String MyAnalyticsDashboardsTab_NavPath = "dashboards";

        public static readonly String MyAnalyticsCatalogNavigationViewItem_NavPath = "dataCatalog";

        public static readonly String MyAnalyticsStartNavigationViewItem_NavPath = "StartUsing";
        public static readonly String MyAnalyticsSearchNavigationViewItem_NavPath = "catalogSearch";

        public static readonly String DataSourcesNavigationItem_NavPath = "dsPicker";

        public static readonly String DashboardsNavigationItem_NavPath = "dashboadPicker";

        public static readonly String AvailableToMeDataSources_NavPath = "availableToMeDatasources";
        
        public static readonly String RevealSectionsNavigationViewItem_TypeKey = "section";

        /// <summary>
        /// These suffixes overlap: "_pr_repo_rej_f" ends in "_f", and "_pr_repo" ends in "_repo".
        /// So "x_pr_repo" passes both IsRepo and IsPendingReviewRepo, and "x_pr_repo_rej_f" passes
        /// both IsFolder and IsRejectedFolder. Test the more specific suffix first to tell them
        /// apart.
        /// </summary>
        public static readonly String FolderSuffix = "_f";
        public static readonly String WidgetSuffix = "_w";
        public static readonly String DashboardRepositorySuffix = "_repo";
        public static readonly String DashboardRejectedFolderSuffix = "_pr_repo_rej_f";
        public static readonly String DashboardPendingReviewRepositorySuffix = "_pr_repo";

        /// <summary>
        /// A prefix, not a suffix, for added provider ids; none of the helpers here test for it.
        /// </summary>
        public static readonly String AddedProviderPrefix = "np~";

        /// <summary>
        /// Each check returns false for a null id instead of throwing, and otherwise tests the id's
        /// ending with NativeStringUtility.EndsWith.
        /// </summary>
        public static Boolean IsFolder(String docId)
        {
            return docId != null && NativeStringUtility.EndsWith(docId, FolderSuffix);
        }

        public static Boolean IsWidget(String docId)
        {
            return docId != null && NativeStringUtility.EndsWith(docId, WidgetSuffix);
        }

        public static Boolean IsRepo(String docId)
        {
            return docId != null && NativeStringUtility.EndsWith(docId, DashboardRepositorySuffix);
        }

        public static Boolean IsPendingReviewRepo(String docId)
        {
            return docId != null && NativeStringUtility.EndsWith(docId, DashboardPendingReviewRepositorySuffix);
        }


        public static Boolean IsRejectedFolder(String docId)
        {
            return docId != null && NativeStringUtility.EndsWith(docId, DashboardRejectedFolderSuffix);
        }
    }
}
