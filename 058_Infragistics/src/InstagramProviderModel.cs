/*
 * Declares the Instagram provider. A date filter on the "end_time" field is mandatory, the data
 * source description serves as the selector subtitle, and the account ID comes through the
 * Facebook OAuth provider.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics {

  public class InstagramProviderModel : BaseProviderModel, IXmlaPretenderProviderModel, IProviderBaseDataSource {    
    
    public static readonly string PAGE_PARAM = "page";
    public static readonly string InstagramPagesGroupId = "GROUP-PAGES";

    public InstagramProviderModel() : base(ProviderKeys.InstagramProviderKey) {}
    
    public override string DataSourceSelectorSubtitle(BaseDataSource datasource) {
      return datasource.Description;
    }

    public bool IsDateFilterMandatory {
      get { return true; }
    }

    public bool DisableXmlaMeasuresDefaultGroup {
      get { return true; }
    }

    public bool IsDateField(string fieldName) {
      return fieldName.Equals("end_time");
    }

    public CloudProviderType CloudProviderType {
      get {return CloudProviderType.SocialInstagram;}
    }

    public string AccountId(TokenState tokenState) {
      // This delegates to the Facebook OAuth provider, so Instagram accounts are identified the
      // same way as Facebook ones.
      return FacebookOAuthProvider.AccountId(tokenState);
    }
  }
}
