/*
 * Holds the Google Ads provider settings and static helpers that move customer IDs between
 * metadata items, data sources and data source items. CopyProperties and GetPropertyValue look at
 * a metadata item's data source item before its data source. CustomTemplatization blanks the
 * customer and manager customer IDs on an item, and CustomReplace fills them again from a chosen
 * data source. FormatCustomerId feeds the display name built in CopyProperties, and the name
 * checks sort field names by their "segments." and "metrics." prefixes.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {

  public class GoogleAdsProviderModel : BaseProviderModel, ICustomDataSourceReplacement {

    public static readonly string GoogleAdsCustomerItemType = "TYPE-CUSTOMER";
    public static readonly string GoogleAdsCustomerGroupId = "GROUP-CUSTOMER";

    public static readonly string GoogleAdsResourceItemType = "TYPE-RESOURCE";
    public static readonly string GoogleAdsResourceGroupId = "GROUP-RESOURCE";
    public static readonly string GoogleAdsAllResourceItemType = "TYPE-ALL-RESOURCE";
    public static readonly string GoogleAdsAllResourceGroupId = "GROUP-ALL-RESOURCE";
    public GoogleAdsProviderModel() : base(ProviderKeys.GoogleAdsProviderKey) {}

    public override string DataSourceSelectorSubtitle(BaseDataSource datasource)
    {
      return (string)datasource.Properties.GetObjectValue(EngineConstants.DisplayNamePropertyName);
    }

    public static bool IsBlendingSupported { get { return false; } }

    public static void CopyProperties(MetadataItem fromMetadataItem,
    BaseDataSource toDS) {
      // With no data source item there is nothing to copy, so the target keeps its customer ID and
      // display name unchanged.
      if (fromMetadataItem.DataSourceItem == null) {
        return;
      }
      var customerId = (string)fromMetadataItem.DataSourceItem.Properties.GetObjectValue(EngineConstants.CustomerIdPropertyName);
      if (customerId != null) {
        toDS.Properties.SetObjectValue(EngineConstants.CustomerIdPropertyName, customerId);
      }
      string displayName = fromMetadataItem.DisplayName;
      // FormatCustomerId returns null only for a null ID, so customerId is non-null inside this
      // branch. If the metadata name is the raw ID it is replaced, so "1234567890" becomes
      // "123-456-7890". Otherwise the formatted ID is appended, as in "Shop (123-456-7890)". With
      // no customer ID the metadata name is stored as it is.
      var formattedCustomerId = GoogleAdsProviderModel.FormatCustomerId(customerId);
      if (formattedCustomerId != null) {
        if (customerId.Equals(displayName)) {
          displayName = formattedCustomerId;
        } else {
          displayName = displayName + " (" + formattedCustomerId + ")";
        }
      }
      toDS.Properties.SetObjectValue(EngineConstants.DisplayNamePropertyName, displayName);
    }
    public static readonly string SEGMENTS_DATE = "segments.date";
    public static readonly string HAS_DATE_SEGMENT = "hasDateSegment";

    /// <summary>
    /// The item-level value wins over the data source value. The result is null when neither holds
    /// the key, so a missing key looks the same as a stored null.
    /// </summary>
    public static object GetPropertyValue(MetadataItem metadataItem, string property) {
      if (metadataItem.DataSourceItem != null
	  && metadataItem.DataSourceItem.Properties.ContainsKey(property)) {
	return metadataItem.DataSourceItem.Properties.GetObjectValue(property);
      } else if (metadataItem.DataSource != null && metadataItem.DataSource.Properties.ContainsKey(property)) {
	return metadataItem.DataSource.Properties.GetObjectValue(property);
      }
      return null;
    }

    public static string FormatCustomerId(string customerId) {
      if (customerId == null) {
        return null;
      }
      // Only a ten-character numeric ID is split 3-3-4. Any other string, such as a nine-digit or
      // non-numeric ID, comes back unchanged.
      if (NativeStringUtility.IsNumeric(customerId) && customerId.Length == 10) {
	return customerId.Substring(0, 3) + "-" + customerId.Substring(3, 3) + "-" + customerId.Substring(6, 4);
      }
      return customerId;
    }

    public static bool IsSegmentDimension(string uniqueName) {
      return uniqueName.Equals("dim:Segments");
    }

    public static bool IsSegmentFieldName(string name) {
      return name.StartsWith("segments.");
    }

    public static bool IsMetricFieldName(string name) {
      return name.StartsWith("metrics.");
    }

    public static bool IsGoogleAds(string providerKey) {
      return providerKey != null && providerKey.Equals(ProviderKeys.GoogleAdsProviderKey);
    }

    /// <summary>
    /// This is an exact, case-sensitive match on five segment names, and a null name throws.
    /// </summary>
    public static bool IsDateSegment(string name) {
      return name.Equals("segments.date") || name.Equals("segments.week") || name.Equals("segments.month")
          || name.Equals("segments.quarter") || name.Equals("segments.year");
    }

    public void CustomReplace(BaseDataSourceItem originalItem, BaseDataSource dataSource, BaseDataSourceItem optionalNewDataSourceItem) {
      // The customer ID is copied even when the data source has none. The manager ID is written
      // only when present, so the item keeps its old manager ID if the new source lacks one.
      originalItem.Properties.SetObjectValue(EngineConstants.CustomerIdPropertyName,
	  dataSource.Properties.GetObjectValue(EngineConstants.CustomerIdPropertyName));
      object mcid = dataSource.Properties.GetObjectValue(EngineConstants.ManagerCustomerIdPropertyName);
      if (mcid != null) {
	originalItem.Properties.SetObjectValue(EngineConstants.ManagerCustomerIdPropertyName, mcid);
      }
    }

    public void CustomTemplatization(BaseDataSourceItem item) {
      // The IDs are blanked, not removed. The manager key is set only if it already exists, so
      // templatizing never adds it to an item.
      item.Properties.SetObjectValue(EngineConstants.CustomerIdPropertyName, "");
      if (item.Properties.ContainsKey(EngineConstants.ManagerCustomerIdPropertyName)) {
	item.Properties.SetObjectValue(EngineConstants.ManagerCustomerIdPropertyName, "");
      }
    }
  }
}
