/*
 * Declares the LinkedIn provider as a subsite model keyed on ad accounts. SetupDataSource stores
 * the account ID and the subsite's ad account ID on a data source, and SubsiteIdentifier reads
 * that ad account ID back. CopyProperties copies the ad account ID and the display name from a
 * metadata item. A date filter on the "date" field is mandatory.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {

  public class LinkedInProviderModel : BaseProviderModel, ISubsiteProviderModel, IProviderBaseDataSource, IXmlaPretenderProviderModel, IProviderNeedsDataSourceItemOnInstantiation {  
    
    public static readonly string AD_ACCOUNT_ID_PROPERTY = "adAccountId";
    public static readonly string DATE_FIELD = "date";

    public static readonly string ENTITY_CAMPAIGN_GROUPS = "campaignGroups";
    public static readonly string ENTITY_CAMPAIGNS = "campaigns";
    public static readonly string ENTITY_CREATIVES = "creatives";

    public static readonly string ENTITY_CONVERSIONS = "conversions";

    public LinkedInProviderModel() : base(ProviderKeys.LinkedInProviderKey) {}

    public CloudProviderType CloudProviderType {
      get {return CloudProviderType.SocialLinkedIn;}
    }

    public string AccountId(TokenState tokenState) {
      return LinkedInOAuthProvider.AccountId(tokenState);
    }
    
    public override string DataSourceSelectorSubtitle(BaseDataSource datasource) {
      return datasource.Description;
    }

    /* SubsiteProviderModel */
    public void SetupDataSource(BaseDataSource subsiteDS, SharePointSubsite subsite, ProviderBase provider) {
      subsiteDS.Properties.SetObjectValue(EngineConstants.AccountIdPropertyName, LinkedInOAuthProvider.AccountId(provider.ConvertToString()));
      // The ad account ID comes from the subsite's SecondaryResource and is the value that
      // SubsiteIdentifier later returns.
      subsiteDS.Properties.SetObjectValue(AD_ACCOUNT_ID_PROPERTY, subsite.SecondaryResource);
    }

    /* SubsiteProviderModel */
    public string SubsiteIdentifier(BaseDataSource ds) {
      return (string)ds.Properties.GetObjectValue(AD_ACCOUNT_ID_PROPERTY);
    }

    /* SubsiteProviderModel */
    public void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS) {
      // Reads the ad account from the metadata item's own Properties, not from its DataSourceItem.
      string adAccountId = (string)fromMetadataItem.Properties.GetObjectValue(
	  AD_ACCOUNT_ID_PROPERTY);
      toDS.Properties.SetObjectValue(AD_ACCOUNT_ID_PROPERTY, adAccountId);
	  // Writes the literal key "DisplayName" rather than an EngineConstants name.
	  toDS.Properties.SetObjectValue("DisplayName", fromMetadataItem.DisplayName);
    }

    public bool IsDateFilterMandatory {
      get { return true; }
    }

    public bool DisableXmlaMeasuresDefaultGroup {
      get { return true; }
    }

    public bool IsDateField(string fieldName) {
      return fieldName.Equals(DATE_FIELD);
    }
  }
}
