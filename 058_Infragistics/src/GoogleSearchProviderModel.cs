/*
 * Declares the Google Search provider. Sites sit under one group ID, and a date filter on the
 * "date" field is mandatory. The provider gives the account shown for a token and has accessors
 * for the site URL and for a pivot-table source-data request flag. The site URL is kept in an
 * item's Properties, but the flag is kept in its Parameters.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
  using Infragistics.ReportPlus.DataLayer.Api;
  using Infragistics.ReportPlus.DashboardModel;
  using System;

  public class GoogleSearchProviderModel : BaseProviderModel, IProviderBaseDataSource, IXmlaPretenderProviderModel, IProviderNeedsDataSourceItemOnInstantiation
  {    

    public static readonly string GoogleSearchSiteItemType = "TYPE-SITE";
    public static readonly string GoogleSearchSiteGroupId = "GROUP-SITES";

    public static readonly string DATE_FIELD = "date";
    public static readonly string DATE_RANGE_START = "startDate";

    public static readonly string DATE_RANGE_END = "endDate";
    public static readonly string SITE_URL_PROPERTY = "siteUrl";
    public static readonly string COUNTRY_NAME_FIELD = "countryname";
    public static readonly string COUNTRY_CODE_FIELD = "country";
    public static readonly string PERMISSION_LEVEL_PROPERTY = "permissionLevel";   
    
    public GoogleSearchProviderModel() : base(ProviderKeys.GoogleSearchProviderKey) {}
    
    /// <summary>
    /// The subtitle comes from the engine-wide account key on the data source.
    /// </summary>
    public override string DataSourceSelectorSubtitle(BaseDataSource datasource) {
      return (string)datasource.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
    }

    public CloudProviderType CloudProviderType {
      get {return CloudProviderType.Search;}
    }

    public string AccountId(TokenState tokenState) {
      // Returns null when the token carries no user info.
      return tokenState.UserInfo?.GetEmail();
    }

    public static string GetSiteUrl(BaseDataSourceItem dsi)
    {
      return (string)dsi.Properties.GetObjectValue(GoogleSearchProviderModel.SITE_URL_PROPERTY);
    }

    public static void SetSiteUrl(BaseDataSourceItem dsi, string siteUrl)
    {
      dsi.Properties.SetObjectValue(GoogleSearchProviderModel.SITE_URL_PROPERTY, siteUrl);
    }

    public bool IsDateFilterMandatory {
      get { return true; }
    }

    public bool DisableXmlaMeasuresDefaultGroup {
      // This returns true here, while the GA4 model returns false.
      get { return true; }
    }

    public bool IsDateField(string fieldName) {
      return fieldName.Equals(DATE_FIELD);
    }

    public static void SetPivotTableSourceDataRequestFlag(BaseDataSourceItem dsi, bool value) {
      // The flag goes into Parameters, not Properties, so it is kept apart from the site URL and
      // the other item properties.
      dsi.Parameters.SetBoolValue(EngineConstants.PIVOT_TABLE_SOURCE_DATA_REQUEST, value);
    }

    public static bool GetPivotTableSourceDataRequestFlag(BaseDataSourceItem dsi) {
      // An item that never had the flag set reads as false.
      return dsi.Parameters.GetBoolValue(EngineConstants.PIVOT_TABLE_SOURCE_DATA_REQUEST, false);
    }
  }
}
