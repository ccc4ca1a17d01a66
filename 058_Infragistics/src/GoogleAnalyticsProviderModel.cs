/*
 * Defines string keys for Google Analytics items and groups. There are ten item-type keys with a
 * "TYPE-" prefix and ten group ids with a "GROUP-" prefix. They cover account, profile, view,
 * segment and column, each in singular and plural. They are static fields rather than const, so
 * callers read them at run time and do not compile the values in.
 */
using Infragistics.Reveal.DataLayer;
using Infragistics.Reveal.Http;
using Infragistics.ReportPlus.DataLayer;
using System.Web;
using System.Security.Cryptography.X509Certificates;
using System.Runtime;
using Infragistics.Reveal.Core;
using Requests;
namespace Infragistics
{
    public class GoogleAnalyticsProviderModel
    {
        /// <summary>
        /// Item-type keys: each value is "TYPE-" plus the entity name, and the plural form names
        /// the collection, e.g. "TYPE-SEGMENTS" versus "TYPE-SEGMENT".
        /// </summary>
        public static string GoogleAnalyticsProfilesItemType = "TYPE-PROFILES";
        public static string GoogleAnalyticsAccountItemType = "TYPE-ACCOUNT";
        public static string GoogleAnalyticsAccountsItemType = "TYPE-ACCOUNTS";
        public static string GoogleAnalyticsProfileItemType = "TYPE-PROFILE";
        public static string GoogleAnalyticsViewItemType = "TYPE-VIEW";
        public static string GoogleAnalyticsViewsItemType = "TYPE-VIEWS";
        public static string GoogleAnalyticsSegmentItemType = "TYPE-SEGMENT";
        public static string GoogleAnalyticsSegmentsItemType = "TYPE-SEGMENTS";
        public static string GoogleAnalyticsColumnItemType = "TYPE-COLUMN";
        public static string GoogleAnalyticsColumnsItemType = "TYPE-COLUMNS";

        /// <summary>
        /// Group ids follow the same pattern with a "GROUP-" prefix, so "GROUP-COLUMN" and
        /// "TYPE-COLUMN" share the suffix "COLUMN".
        /// </summary>
        public static string GoogleAnalyticsAccountGroupId = "GROUP-ACCOUNT";
        public static string GoogleAnalyticsAccountsGroupId = "GROUP-ACCOUNTS";
        public static string GoogleAnalyticsProfileGroupId = "GROUP-PROFILE";
        public static string GoogleAnalyticsProfilesGroupId = "GROUP-PROFILES";
        public static string GoogleAnalyticsViewGroupId = "GROUP-VIEW";
        public static string GoogleAnalyticsViewsGroupId = "GROUP-VIEWS";
        public static string GoogleAnalyticsSegmentGroupId = "GROUP-SEGMENT";
        public static string GoogleAnalyticsSegmentsGroupId = "GROUP-SEGMENTS";
        public static string GoogleAnalyticsColumnGroupId = "GROUP-COLUMN";
        public static string GoogleAnalyticsColumnsGroupId = "GROUP-COLUMNS";
    }
}
