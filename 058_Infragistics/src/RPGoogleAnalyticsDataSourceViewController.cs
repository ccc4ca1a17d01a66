using System;

using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DocumentExport;

namespace Infragistics
{

    /// <summary>
    /// Google analytics ViewController to setup datasource
    /// </summary>
    public class RPGoogleAnalyticsDataSourceViewController : RPDataSourceHierPropSelectorViewController
    {

        /// <summary>
        /// Create an instance of the google analytics ViewController with the provided context id, datasource, whether or not we are editing and oncompleted callback
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="dataSource"></param>
        /// <param name="isEditing"></param>
        /// <param name="onCompleted"></param>
        public RPGoogleAnalyticsDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) 
            : this(contextId, dataSource, isEditing, onCompleted, false, null)
        {
        }

        /// <summary>
        /// Create a properties view controller with the provided account description and metadata item
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="dataSource"></param>
        /// <param name="isEditing"></param>
        /// <param name="onCompleted"></param>
        /// <param name="accountSelected"></param>
        /// <param name="item"></param>
        public RPGoogleAnalyticsDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool accountSelected, MetadataItem item) : 
            base(contextId, dataSource, isEditing, onCompleted, false, accountSelected, item)
        {

        }

        /// <summary>
        /// Localized header text
        /// </summary>
        protected override string LocalizedHeaderText
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddGAnalyticsProperty);
            }
        }


        /// <summary>
        /// Localized subtitle text
        /// </summary>
        protected override string LocalizedSubtitleText
        {
            get
            {
                if (ParentItem != null)
                {
                    // "%@" is replaced with the parent's name, so the prompt names the account
                    // whose properties are shown.
                    return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectProperty), "%@", ParentItem.DisplayName);
                }
                // With no parent item this is the first level, where an account is picked.
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectGAAccount);
            }
        }

        /// <summary>
        /// Copy properties that identify the Google analytics data source
        /// </summary>
        /// <param name="fromMetadataItem"></param>
        /// <param name="toDS"></param>
        protected override void CopyProperties(MetadataItem fromMetadataItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource toDS)
        {
            if (fromMetadataItem.DataSourceItem == null) 
                return;
            
            // These values come from the item's Parameters, not its Properties, unlike the
            // description lookup.
            string accountId = (string) fromMetadataItem.DataSourceItem.Parameters.GetObjectValue("accountId");
            string profileId = (string) fromMetadataItem.DataSourceItem.Parameters.GetObjectValue("profileId");
            // Both ids must be present; an item at account level with no profile writes nothing
            // but the description.
            if (accountId != null && profileId != null)
            {
                toDS.Properties.SetObjectValue("accountId", accountId);
                toDS.Properties.SetObjectValue("profileId", profileId);
            
                toDS.Properties.SetObjectValue("DisplayName", fromMetadataItem.DisplayName);
            }

            if (fromMetadataItem.DisplayName != null)
            {
                toDS.Description = fromMetadataItem.DisplayName;
            }
        }

        /// <summary>
        /// Localized no elements title
        /// </summary>
        protected override string LocalizedNoElementsAlertTitle
        {
            get
            {
                return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoXFound), "%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Accounts));
            }
        }

        /// <summary>
        /// Localized no elements message
        /// </summary>
        protected override string LocalizedNoElementsAlertMessage
        {
            get
            {
                // Reads "AccountId" with a capital A, which is a different key from the
                // "accountId" written by CopyProperties; if it is missing, the message gets a null
                // value.
                return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoGAAccount), "%@", (string) DataSource.Properties.GetObjectValue("AccountId"));
            }
        }
        
        /// <summary>
        /// Cell Icon
        /// </summary>
        protected override PathIcon CellIcon
        {
            get
            {
                // The icon shows the level: property icon under a parent, account icon at the
                // root.
                if (ParentItem != null)
                {
                    return EMIcons.Icons().GetGoogleAnalyticsPropertyIcon();
                }
                return EMIcons.Icons().GetGoogleAnalyticsAccountIcon();
            }
        }

        /// <summary>
        /// Creates the next view controller
        /// </summary>
        /// <param name="dataSource"></param>
        /// <param name="isEditing"></param>
        /// <param name="onCompleted"></param>
        /// <param name="v"></param>
        /// <param name="cellData"></param>
        /// <returns></returns>
        protected override ViewController CreateNextViewController(BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool v, MetadataItem cellData)
        {
            // The next level is built with this same class, so all levels share these texts and
            // icons.
            return new RPGoogleAnalyticsDataSourceViewController(ContextId, dataSource, isEditing, onCompleted,v, cellData);
        }

        /// <summary>
        /// Account error header
        /// </summary>
        protected override string AccountErrorHeader
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAnalyticsAccountErrorHeader);
            }
        }

        /// <summary>
        /// Account error message
        /// </summary>
        protected override string AccountErrorMessage
        {
            get
            { 
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAnalyticsAccountErrorMessage);
            }
        }

        /// <summary>
        /// Data error header
        /// </summary>
        protected override string DataErrorHeader
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAnalyticsDataErrorHeader);
            }
        }

        /// <summary>
        /// Data error message
        /// </summary>
        protected override string DataErrorMessage
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GoogleAnalyticsDataErrorMessage);
            }
        }

    } // RPGoogleAnalyticsDataSourceViewController

} // Infragistics namespace
