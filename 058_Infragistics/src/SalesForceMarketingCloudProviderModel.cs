/*
 * Helpers that build and inspect the Salesforce Marketing Cloud data source tree and its OAuth
 * endpoints. The tree has a root metadata item for the data source, plus account items and object
 * type items, each with a matching DataSourceItem factory that stores the account id or object
 * type in the item properties. CopyProperties lifts an item's account id and the display name onto
 * a data source, where GetAccountId and GetAccountName later read them for the selector subtitle.
 * The tenant subdomain is also kept on the data source and forms the variable part of both OAuth
 * addresses.
 */
using System;
using Infragistics;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
	public class SalesForceMarketingCloudProviderModel : BaseProviderModel, IProviderBaseDataSource {
		
		/// <summary>
		/// Item type strings; each is also used as the icon id of its metadata items.
		/// </summary>
		public static readonly string SMCAccountItemType = "TYPE-ACCOUNT";
		public static readonly string SMCObjectItemType = "TYPE-OBJECT";
		public static readonly string SMCAccountGroupId = "GROUP-ACCOUNT";
		public static readonly string SMCObjectGroupId = "GROUP-OBJECT";
		public static readonly string SMCTenantSubdomainPropertyName = "TenantSubdomain";
		public static readonly string SMCObjectTypePropertyName = "ObjectType";
		
		//Table/egine keys
		public static readonly string ENTITY_SEND = "Send";
		public static readonly string ENTITY_TRIGGERED_SEND = "TriggeredSend";
		public static readonly string ENTITY_TRIGGERED_SEND_DEFINITION = "TriggeredSendDefinition";
		public static readonly string ENTITY_TRIGGERED_SEND_SUMMARY = "TriggeredSendSummary";
		public static readonly string ENTITY_LINK_SEND = "LinkSend";
		public static readonly string ENTITY_EMAIL = "Email";
		
		public SalesForceMarketingCloudProviderModel() : base(ProviderKeys.SalesForceMarketingCloudProviderKey) {
		}
		
		public override string DataSourceSelectorSubtitle(BaseDataSource ds) {
			string an = SalesForceMarketingCloudProviderModel.GetAccountName (ds);
			string aid = SalesForceMarketingCloudProviderModel.GetAccountId(ds);

			// Example: name "Main" and id "123" give "Main (123)"; if either is null there is no
			// subtitle.
			if (an != null && aid != null) {
				return an + " (" + aid + ")";
			}

			return null;
		}
		
		public CloudProviderType CloudProviderType {
			get {
				return CloudProviderType.SalesForceMarketingCloud;
			}
		}
		
		public string AccountId(TokenState tokenState) {
			return null;
		}
		
		public static void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS) {
			// Reads from the metadata item's DataSourceItem, so this needs an account-style item;
			// the root item has none.
			var accountId = (string) fromMetadataItem.DataSourceItem.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
			// The id is copied only when present, so otherwise any account id already on the
			// target is kept.
			if (accountId != null) {
				toDS.Properties.SetObjectValue(EngineConstants.AccountIdPropertyName, accountId);
			}
			
			toDS.Properties.SetObjectValue(EngineConstants.DisplayNamePropertyName, fromMetadataItem.DisplayName);
		}
		
		public static bool IsSalesForceMarketingCloud(string providerKey) {
			// A null key returns false.
			return providerKey != null && providerKey == ProviderKeys.SalesForceMarketingCloudProviderKey;
		}

		public static string BuildOAuthAuthenticateUrl(BaseDataSource ds)
		{
			// The tenant subdomain is concatenated into a fixed host and path; a null subdomain
			// concatenates as empty text.
			return "https://" + GetTenantSubdomain(ds) + ".auth.marketingcloudapis.com/v2/authorize";
		}
		
		public static string BuildOAuthTokenUrl(BaseDataSource ds)
		{
			return "https://" + GetTenantSubdomain(ds) + ".auth.marketingcloudapis.com/v2/token";
		}
		
		public static String GetTenantSubdomain(BaseDataSource ds) {
			return (string) ds.Properties.GetObjectValue(SMCTenantSubdomainPropertyName);
		}

		public static void SetTenantSubdomain(BaseDataSource ds, String value) {
			ds.Properties.SetObjectValue(SMCTenantSubdomainPropertyName, value);
		}

		public static bool HasAccountId(BaseDataSource ds) {
			// Checks key presence only, so a key stored with a null value still counts.
			return ds.Properties.ContainsKey(EngineConstants.AccountIdPropertyName);
		}
		
		public static void SetAccountId(BaseDataSourceItem dsItem, String value) {
			// Written to an item, while GetAccountId reads a data source; CopyProperties moves the
			// value between them.
			dsItem.Properties.SetObjectValue(EngineConstants.AccountIdPropertyName, value);
		}
		
		public static String GetAccountId(BaseDataSource ds) {
			return (string) ds.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
		}

		public static String GetAccountName(BaseDataSource ds) {
			return (string) ds.Properties.GetObjectValue(EngineConstants.DisplayNamePropertyName);
		}
		
		public static void SetObjectType(BaseDataSourceItem dsItem, String value) {
			dsItem.Properties.SetObjectValue(SMCObjectTypePropertyName, value);
		}
		
		public static String GetObjectType(BaseDataSourceItem dsItem) {
			return (string) dsItem.Properties.GetObjectValue(SMCObjectTypePropertyName);
		}
		
		public static MetadataItem CreateRootMetadataItem(BaseDataSource ds) {
			// Root node: a container without data whose Id is the data source's own id.
			return new MetadataItem {
				DataSource = ds,
				DataSourceItem = null,
				DisplayName = ds.Description,
				GroupId = "GROUP-CUSTOMER-RELATIONSHIP-MANAGERS",
				HasData = false,
				HasResource = false,
				IconId = "METADATA-ITEM-TYPE-DATASOURCE",
				Id = ds.Id,
				IsContainer = true,
				ItemType = "METADATA-ITEM-TYPE-DATASOURCE"
			};
		}
		
		public static MetadataItem CreateAccountMetadataItem(BaseDataSource ds, BaseDataSourceItem dsItem) {
			// The Id comes from the item's account id property, which CreateAccountDataSourceItem
			// sets equal to the item Id.
			return new MetadataItem {
				DataSource = ds,
				DataSourceItem = dsItem,
				DisplayName = dsItem.Title,
				GroupId = SMCAccountGroupId,
				HasData = true,
				HasResource = false,
				IconId = SMCAccountItemType,
				Id = (string) dsItem.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName),
				IsContainer = false, 
				ItemType = SMCAccountItemType
			};
		}
		
		public static MetadataItem CreateObjectTypeMetadataItem(BaseDataSource ds, BaseDataSourceItem dsItem) {
			return new MetadataItem {
				DataSource = ds,
				DataSourceItem = dsItem,
				DisplayName = dsItem.Title,
				GroupId = SMCObjectGroupId,
				HasData = true,
				HasResource = false,
				IconId = SMCObjectItemType,
				Id = dsItem.Id,
				IsContainer = false,
				ItemType = SMCObjectItemType
			};
		}
		
		public static DataSourceItem CreateAccountDataSourceItem(BaseDataSource ds, String accountId, String accountName) {
			var newDsItem = new DataSourceItem();
			newDsItem.Id = accountId;
			newDsItem.HasAsset = false;
			newDsItem.HasTabularData = true;
			// The title falls back to the id: a name of "" or null with id "42" gives the title
			// "42".
			if (accountName != null && accountName.Length > 0) {
				newDsItem.Title = accountName;
			} else {
				newDsItem.Title = accountId;
			}
			newDsItem.DataSourceId = ds.Id;
			SetAccountId(newDsItem, accountId);
			return newDsItem;
		}
		
		public static DataSourceItem CreateObjectTypeDataSourceItem(BaseDataSource ds, String objectType, String displayName) {
			var newDsItem = new DataSourceItem();
			newDsItem.Id = objectType;
			newDsItem.HasAsset = false;
			// Object type items are not marked as tabular, unlike account items.
			newDsItem.HasTabularData = false;
			newDsItem.Title = displayName;
			newDsItem.DataSourceId = ds.Id;
			// The object type is kept both as the item Id and as a property for GetObjectType.
			SetObjectType(newDsItem, objectType);
			
			return newDsItem;
		}
		
		
	}
}
