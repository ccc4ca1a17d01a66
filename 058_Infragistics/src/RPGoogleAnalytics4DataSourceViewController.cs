using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{

    /// <summary>
    /// Google analytics ViewController to setup datasource
    /// </summary>
    public class RPGoogleAnalytics4DataSourceViewController : RPGoogleAnalyticsDataSourceViewController
    {

        /// <summary>
        /// Create an instance of the google analytics ViewController with the provided context id, datasource, whether or not we are editing and oncompleted callback
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="dataSource"></param>
        /// <param name="isEditing"></param>
        /// <param name="onCompleted"></param>
        public RPGoogleAnalytics4DataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted) 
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
        public RPGoogleAnalytics4DataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool accountSelected, MetadataItem item) : 
            base(contextId, dataSource, isEditing, onCompleted, accountSelected, item)
        {

        }

        /// <summary>
        /// Create next view controller
        /// </summary>
        /// <param name="dataSource"></param>
        /// <param name="isEditing"></param>
        /// <param name="onCompleted"></param>
        /// <param name="v"></param>
        /// <param name="cellData"></param>
        /// <returns></returns>
        protected override ViewController CreateNextViewController(BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool v, MetadataItem cellData)
        {
            // The chosen account is retyped before it becomes the parent, so the next level asks
            // for properties rather than accounts.
            cellData.ItemType = GoogleAnalytics4ProviderModel.PropertiesItemType;
            // Returns this GA4 class, not the base class, so every deeper level keeps the GA4
            // overrides.
            return new RPGoogleAnalytics4DataSourceViewController(ContextId, dataSource, isEditing, onCompleted,v, cellData);
        }

        /// <summary>
        /// Copy properties that identify the Google analytics data source
        /// </summary>
        /// <param name="fromMetadataItem"></param>
        /// <param name="toDS"></param>
        protected override void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            // A null data source item leaves the data source unchanged, including its Description.
            if (fromMetadataItem.DataSourceItem == null) 
                return;

            // Each value is written only when present, so picking an account alone does not erase
            // a property id already stored.
            string accountId = GoogleAnalytics4ProviderModel.GetAccountId(fromMetadataItem.DataSourceItem);
            if (accountId != null)
            {
                toDS.Properties.SetObjectValue(GoogleAnalytics4ProviderModel.AccountIdProperty, accountId);
            }

            string propertyId = GoogleAnalytics4ProviderModel.GetPropertyId(fromMetadataItem.DataSourceItem);
            if (propertyId != null)
            {
                toDS.Properties.SetObjectValue(GoogleAnalytics4ProviderModel.PropertyIdProperty, propertyId);
            }

            string propertyName = GoogleAnalytics4ProviderModel.GetPropertyName(fromMetadataItem.DataSourceItem);
            if (propertyName != null)
            {
                toDS.Properties.SetObjectValue(GoogleAnalytics4ProviderModel.PropertyNameProperty, propertyName);
            }

            // Unlike the base class, the description is set even when DisplayName is null.
            toDS.Description = fromMetadataItem.DisplayName;
        }

    } // RPGoogleAnalytics4DataSourceViewController

} // Infragistics namespace
