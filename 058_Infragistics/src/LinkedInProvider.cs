/*
 * Provider models for OAuth-based sources that keep a per-subsite configuration value on a data
 * source, with an XMLA-style middle layer and a LinkedIn organic implementation. The abstract base
 * writes the account id and the subsite's secondary resource into the data source properties,
 * reads that value back, and copies it from a metadata item. Each subclass chooses the property
 * name that holds it. The middle layer fixes three XMLA behaviour flags to true and leaves date
 * field detection to subclasses.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public abstract class CDataOAuthProviderModel : BaseProviderModel, IProviderBaseDataSource, ISubsiteProviderModel
    {
        protected CDataOAuthProviderModel(string providerKey) : base(providerKey)
        {
        }

        public abstract string AccountId(TokenState tokenState);

        public void SetupDataSource(BaseDataSource subsiteDS, SharePointSubsite subsite, ProviderBase provider)
        {
            // The account id comes from LinkedInOAuthProvider applied to the provider's string
            // form.
            subsiteDS.Properties.SetObjectValue(EngineConstants.AccountIdPropertyName, LinkedInOAuthProvider.AccountId(provider.ConvertToString()));
            subsiteDS.Properties.SetObjectValue(CfgPropertyName, subsite.SecondaryResource);
        }

        public string SubsiteIdentifier(BaseDataSource ds)
        {
            return (string)ds.Properties.GetObjectValue(CfgPropertyName);
        }

        public void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            // Copies the same configuration key from the metadata item, together with its display
            // name.
            var secondaryResource = (string)fromMetadataItem.Properties.GetObjectValue(CfgPropertyName);
            toDS.Properties.SetObjectValue(CfgPropertyName, secondaryResource);
            toDS.Properties.SetObjectValue(EngineConstants.DisplayNamePropertyName, fromMetadataItem.DisplayName);
        }

        public abstract string CfgPropertyName { get; }

        public abstract CloudProviderType CloudProviderType { get; }

    }

    public abstract class CDataXmlaPretenderProviderModelBase: CDataOAuthProviderModel, IXmlaPretenderProviderModel
    {
        /// <summary>
        /// The internal constructor means only types in the same assembly can derive from this
        /// class.
        /// </summary>
        internal CDataXmlaPretenderProviderModelBase(string providerKey) : base(providerKey) {}
        public bool IsDateFilterMandatory
        {
            get { return true; }
        }

        public bool UseLocalDimensionSearch
        {
            get { return true; }
        }

        public bool DisableXmlaMeasuresDefaultGroup
        {
            get { return true; }
        }

        public abstract bool IsDateField(string fieldName);
    };

    public class LinkedInOrganicProviderModel : CDataXmlaPretenderProviderModelBase
	{
		/// <summary>
		/// Key under which SetupDataSource and CopyProperties store the subsite's secondary
		/// resource for this provider.
		/// </summary>
		public static readonly string CFG_PROPERTY_NAME = "CompanyId";

		public LinkedInOrganicProviderModel() : base(ProviderKeys.LinkedInOrganicProviderKey) {}

	    public override string CfgPropertyName => CFG_PROPERTY_NAME;

        public override CloudProviderType CloudProviderType => CloudProviderType.LinkedIn;

        public override string AccountId(TokenState tokenState)
        {
            return LinkedInOAuthProvider.AccountId(tokenState);
        }

	    public override bool IsDateField(string fieldName)
	    {
            // Exact, case-sensitive match; for example, "intervalStartTime" gives false.
            return fieldName == "IntervalStartTime" ||
                   fieldName == "UsageStartTime";

        }
    }
}
