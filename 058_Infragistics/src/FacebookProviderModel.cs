namespace Infragistics
{
    #region using
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    #endregion

    /// <summary>
    /// Physical/Logical Model for Facebook Provider
    /// </summary>
    public class FacebookProviderModel : BaseProviderModel,
                                         IXmlaPretenderProviderModel,
                                         ISubsiteProviderModel,
                                         IProviderBaseDataSource,
                                         IProviderNeedsDataSourceItemOnInstantiation
    {
        #region Fields
        /// <summary>
        /// Key under which the ad account id is stored on data sources and metadata items; it also
        /// serves as the subsite identifier.
        /// </summary>
        public static readonly string AD_ACCOUNT_ID_PROPERTY = "adAccountId";

        /// <summary>
        /// Date column name matched by IsDateField with exact, case-sensitive string equality.
        /// </summary>
        public static readonly string DATE_FIELD = "date_start";
        #endregion

        #region Query params
        public static readonly string ACTION_ATTRIBUTION_WINDOWS_PARAM = "action_attribution_windows";

        public static readonly string ACTION_REPORT_TIME_PARAM = "action_report_time";

        public static readonly string USE_ACCOUNT_ATTRIBUTION_SETTING_PARAM = "use_account_attribution_setting";

        public static readonly string USE_UNIFIED_ATTRIBUTION_SETTING_PARAM = "use_unified_attribution_setting";

        public static readonly string ENTITY_INSIGHTS = "insights";

        public static readonly string ENTITY_ADS = "ads";

        public static readonly string ENTITY_ADSETS = "adsets";

        public static readonly string ENTITY_CAMPAIGNS = "campaigns";
        #endregion Query params

        #region Constructor
        /// <summary>
        /// Constructor
        /// </summary>
        public FacebookProviderModel() : base(ProviderKeys.FacebookProviderKey) { }
        #endregion Constructor

        #region Properties
        /// <summary>
        /// This model requires Date filter
        /// </summary>
        public bool IsDateFilterMandatory
        {
            get
            {
                // Always true, so every Facebook query needs a date filter.
                return true;
            }
        }

        public CloudProviderType CloudProviderType
        {
            get
            {
                // Constant for every instance.
                return CloudProviderType.Facebook;
            }
        }

        public void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            // A missing ad account id is copied as null rather than skipped.
            string accountId = (string)fromMetadataItem.Properties.GetObjectValue(AD_ACCOUNT_ID_PROPERTY);
            toDS.Properties.SetObjectValue(AD_ACCOUNT_ID_PROPERTY, accountId);

            // Super important this matches what EngineConstants uses to check 'DisplayName'
            toDS.Properties.SetObjectValue(EngineConstants.DisplayNamePropertyName, fromMetadataItem.DisplayName);
        }

        public bool IsDateField(string fieldName)
        {
            // Case-sensitive, so "Date_Start" is not treated as the date field.
            return fieldName == DATE_FIELD;
        }

        /// <summary>
        /// Initializes a Facebook datasource with the ID of the active account and the ad account of the subsite.
        /// </summary>
        /// <param name="subsiteDS"></param>
        /// <param name="subsite"></param>
        /// <param name="provider"></param>
        public void SetupDataSource(BaseDataSource subsiteDS, SharePointSubsite subsite, ProviderBase provider) {
            // The account id comes from the provider's token, and the ad account from the
            // subsite's SecondaryResource.
            subsiteDS.Properties.SetObjectValue(EngineConstants.AccountIdPropertyName, FacebookOAuthProvider.AccountId(provider.ConvertToString()));
            subsiteDS.Properties.SetObjectValue(AD_ACCOUNT_ID_PROPERTY, subsite.SecondaryResource);
        }

        public string SubsiteIdentifier(BaseDataSource ds) {
            // Returns the ad account id written by SetupDataSource, or null if it was never set.
            return (string)ds.Properties.GetObjectValue(AD_ACCOUNT_ID_PROPERTY);
        }

        public string AccountId(TokenState tokenState) {
            return FacebookOAuthProvider.AccountId(tokenState);
        }

        /// <summary>
        /// Facebook data sources use their description as subtitle
        /// </summary>
        /// <param name="datasource"></param>
        /// <returns></returns>
        public override string DataSourceSelectorSubtitle(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource)
        {
            // Null when the data source has no description.
            return (datasource.Description);
        }

        /// <summary>
        /// Indicates that the XMLA table will not have a measures group by default
        /// </summary>
        public bool DisableXmlaMeasuresDefaultGroup
        {
            get
            {
                // Always true, so Facebook tables never get a default measures group.
                return true;
            }
        }

        /// <summary>
        /// Connector specific, sets the pivotTableSourceDataRequest flag on the DataSourceItem
        /// </summary>
        /// <param name="dsi"></param>
        public static void SetPivotTableSourceDataRequestFlag(BaseDataSourceItem dsi, bool value)
        {
            // Stored in Parameters, not Properties, so GetPivotTableSourceDataRequestFlag must
            // read the same collection.
            dsi.Parameters.SetBoolValue(EngineConstants.PIVOT_TABLE_SOURCE_DATA_REQUEST, value);
        }

        /// <summary>
        /// Connector specific, gets the pivotTableSourceDataRequest flag on the DataSourceItem
        /// </summary>
        /// <param name="dsi"></param>
        public static bool GetPivotTableSourceDataRequestFlag(BaseDataSourceItem dsi)
        {
            // Defaults to false when the flag was never set.
            return dsi.Parameters.GetBoolValue(EngineConstants.PIVOT_TABLE_SOURCE_DATA_REQUEST, false);
        }
        #endregion Properties
    }
}
