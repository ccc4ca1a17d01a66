/*
 * Declares the Google Analytics 4 provider. It has fixed capability flags, including a mandatory
 * date filter on the "date" field, and gives the account shown for a token. It also has typed
 * accessors that read and write the account, property ID and property name keys on a data source
 * item's Properties.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {

  public class GoogleAnalytics4ProviderModel : BaseProviderModel, IProviderBaseDataSource, IXmlaPretenderProviderModel, IProviderNeedsDataSourceItemOnInstantiation {    

    public static readonly string PropertiesItemType = "TYPE-PROPERTIES";

    public static readonly string DATE_FIELD = "date";
    public static readonly string DATE_RANGE_START = "startDate";
    public static readonly string DATE_RANGE_END = "endDate";
    public static readonly string AccountIdProperty = "ga4AccountId";
    public static readonly string PropertyIdProperty = "PropertyId";
    public static readonly string PropertyNameProperty = "PropertyName";

    public GoogleAnalytics4ProviderModel() : base(ProviderKeys.GoogleAnalytics4ProviderKey) {}
    
    /// <summary>
    /// Reads the engine-wide account key from the data source, not the "ga4AccountId" key that
    /// GetAccountId reads from items.
    /// </summary>
    public override string DataSourceSelectorSubtitle(BaseDataSource datasource) {
      return (string)datasource.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
    }

    public CloudProviderType CloudProviderType {
      get {return CloudProviderType.AnalyticsGA4;}
    }

    public string AccountId(TokenState tokenState) {
      // The null-conditional operator yields null when the token has no user info, instead of
      // throwing.
      return tokenState.UserInfo?.GetEmail();
    }

    public bool IsDateFilterMandatory {
      get { return true; }
    }

    public bool DisableXmlaMeasuresDefaultGroup {
      get { return false; }
    }

    /// <summary>
    /// Exact, case-sensitive match against "date"; a null fieldName throws.
    /// </summary>
    public bool IsDateField(string fieldName) {
      return fieldName.Equals(DATE_FIELD);
    }

    /// <summary>
    /// The getters cast the stored object to string, so a non-string value under these keys throws
    /// InvalidCastException.
    /// </summary>
    public static string GetAccountId(BaseDataSourceItem dsi)
    {
      return (string)dsi.Properties.GetObjectValue(GoogleAnalytics4ProviderModel.AccountIdProperty);
    }

    public static void SetAccountId(BaseDataSourceItem dsi, string accountId)
    {
      dsi.Properties.SetObjectValue(GoogleAnalytics4ProviderModel.AccountIdProperty, accountId);
    }  

    public static string GetPropertyId(BaseDataSourceItem dsi)
    {
      return (string)dsi.Properties.GetObjectValue(GoogleAnalytics4ProviderModel.PropertyIdProperty);
    }

    public static void SetPropertyId(BaseDataSourceItem dsi, string propertyId)
    {
      dsi.Properties.SetObjectValue(GoogleAnalytics4ProviderModel.PropertyIdProperty, propertyId);
    }  

    public static string GetPropertyName(BaseDataSourceItem dsi)
    {
      return (string)dsi.Properties.GetObjectValue(GoogleAnalytics4ProviderModel.PropertyNameProperty);
    }

    public static void SetPropertyName(BaseDataSourceItem dsi, string propertyName)
    {
      dsi.Properties.SetObjectValue(GoogleAnalytics4ProviderModel.PropertyNameProperty, propertyName);
    }

    public static bool IsGA4(string providerKey) {
      // String == compares values, not references.
      return providerKey == ProviderKeys.GoogleAnalytics4ProviderKey;
    }
  }
}
