/*
 * Builds, for each context, a table that maps provider key strings to DatasourceUIMetadata entries
 * describing how each data source shows up in the UI: group, short title, description, icons,
 * flags, optional provider model and configuration UI. The constructor fills the table through one
 * method per group. Each entry takes its UI from a protected virtual factory, from a direct
 * constructor call, or gets none, and every UI is bound to the registry's context id. Callers
 * reach the shared instance through the context manager, read entries with GetMetadataForProvider,
 * and can add entries with RegisterProvider. AllProviderKeys builds a cached list of supported
 * keys on first use by merging a fixed list with the keys of entries that carry a provider model.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	/// <summary>
	/// Provides access to the metadata for all the native providers
	/// </summary>
	public class DatasourceUIMetadataRegistry
	{
		/// <summary>
		/// The context manager key.
		/// </summary>
		public const string ContextManagerKey = "DatasourceUIMetadataRegistry";

		/// <summary>
		/// Maps each provider key to its DatasourceUIMetadata. The constructor and RegisterProvider
		/// write to it, and every lookup and scan below reads from it.
		/// </summary>
		CPDictionary _metadataItems;
		/// <summary>
		/// Stays null until the first AllProviderKeys call on this instance, which fills it once.
		/// Later calls reuse it, so entries registered after that first call never show up in the
		/// list.
		/// </summary>
		CPList _supportedProviders;

		/// <summary>
		/// Set once in the constructor and passed to every metadata entry and every provider UI
		/// built here, so all of them are tied to the registry's own context.
		/// </summary>
		string _contextId;

		/// <summary>
		/// Instance
		/// </summary>
		/// <param name="contextId">The context identifier.</param>
		/// <returns></returns>
		public static DatasourceUIMetadataRegistry Instance(string contextId) {
			// Fetches whatever the context manager holds for this context under ContextManagerKey.
			// The direct cast throws InvalidCastException if an object of another type is stored
			// there.
			return (DatasourceUIMetadataRegistry)CPContextManager.ResolveManager(contextId, ContextManagerKey);
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="DatasourceUIMetadataRegistry"/> class.
		/// </summary>
		/// <param name="contextId">The context identifier.</param>
		public DatasourceUIMetadataRegistry(string contextId) {
			// Must be assigned before any Create call, because every entry and every UI factory
			// below reads ContextId. If this moved later, they would all receive a null context.
			this._contextId = contextId;
			// The table has to exist before the group methods run, since each of them writes
			// straight into it.
			_metadataItems = new CPDictionary();

			// These methods call protected virtual factories, so a derived class's overrides run
			// here, during base construction and before the derived constructor body. An override
			// must not rely on state that body sets. Entries are stored by indexer assignment, so
			// if two ProviderKeys constants ever held the same value, the one written later in
			// this sequence would be the one left in the slot.
			CreateSpreadsheetProvidersMetadata();
			CreateContentManagerProvidersMetadata();
			CreateCrmProvidersMetadata();
			CreateDatastoresProvidersMetadata();
			CreateSocialProvidersMetadata();
			CreateAnalyticsProvidersMetadata();
			CreateOtherProvidersMetadata();
			// The composite entry is written last, after every single-source group.
			CreateMultipleProviderMetadata();
		}

		/// <summary>
		/// Gets the context identifier.
		/// </summary>
		/// <value>
		/// The context identifier.
		/// </value>
		public string ContextId {
			get {
				return _contextId;
			}
		}

		/// <summary>
		/// Registers the provider.
		/// </summary>
		/// <param name="providerModel">The provider model.</param>
		/// <param name="providerUI">The provider UI.</param>
		/// <param name="icon">The icon.</param>
		public void RegisterProvider(IProviderModel providerModel, IProviderUI providerUI, PathIcon icon) {
			// The key comes from the model, so a null providerModel throws here before any entry
			// is built.
			string providerKey = providerModel.ProviderKey;
			// This entry has no group, short title or description, and the single icon fills both
			// the icon slot and the adorner slot. All three flags after the icons are true,
			// including the slot that other entries fill from a model's blending setting. The
			// final flag is false.
			DatasourceUIMetadata metadata = new DatasourceUIMetadata(ContextId, null, providerKey, null, null, icon, icon, true, true, true, providerModel, providerUI, false);
			// Goes through the overload below, so the entry ends up keyed by the model's
			// ProviderKey, the same value read above.
			RegisterProvider(metadata);
		}

		/// <summary>
		/// Registers the provider.
		/// </summary>
		/// <param name="datasourceUIMetadata">The datasource UI metadata.</param>
		public void RegisterProvider(DatasourceUIMetadata datasourceUIMetadata) {
			// Keys the entry by its ProviderModel's key rather than by the metadata's own key, so
			// the metadata must carry a non-null ProviderModel. The write lands in that key's slot
			// even when the constructor already filled it. AllProviderKeys includes the entry only
			// if the write happens before that list is first built.
			_metadataItems[datasourceUIMetadata.ProviderModel.ProviderKey] = datasourceUIMetadata;
		}

		/// <summary>
		/// Excel and Google Sheets each get two keys with the same icons. Only the provider keys
		/// get a configuration UI; the data-source keys pass null. Every entry in this group uses
		/// the DataFiles short title and the spreadsheet description.
		/// </summary>
		void CreateSpreadsheetProvidersMetadata() {
			string groupName = DatasourceGroup.Spreadsheets;
			_metadataItems[ProviderKeys.ExcelProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.ExcelProviderKey, EMLocalizationKeys.DataFiles, EMLocalizationKeys.SpreadSheetsDescription, EMDataSourceIcons.Icons().GetExcelIcon(), EMDataSourceIcons.Icons().GetExcelAdornerIcon(), false, CreateExcelUI());
			_metadataItems[ProviderKeys.ExcelDataSourceKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.ExcelDataSourceKey, EMLocalizationKeys.DataFiles, EMLocalizationKeys.SpreadSheetsDescription, EMDataSourceIcons.Icons().GetExcelIcon(), EMDataSourceIcons.Icons().GetExcelAdornerIcon(), false, null);
			_metadataItems[ProviderKeys.GoogleSheetDataSourceKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.GoogleSheetDataSourceKey, EMLocalizationKeys.DataFiles, EMLocalizationKeys.SpreadSheetsDescription, EMDataSourceIcons.Icons().GetGooglesheetsIcon(), EMDataSourceIcons.Icons().GetGooglesheetsAdornerIcon(), false, null);
			// Google Sheets reuses CreateExcelUI. In the base class each call builds a new
			// ExcelUI, so this entry gets its own instance and does not share the Excel entry's
			// UI.
			_metadataItems[ProviderKeys.GoogleSheetProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.GoogleSheetProviderKey, EMLocalizationKeys.DataFiles, EMLocalizationKeys.SpreadSheetsDescription, EMDataSourceIcons.Icons().GetGooglesheetsIcon(), EMDataSourceIcons.Icons().GetGooglesheetsAdornerIcon(), false, CreateExcelUI());
			_metadataItems[ProviderKeys.CSVProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.CSVProviderKey, EMLocalizationKeys.DataFiles, EMLocalizationKeys.SpreadSheetsDescription, EMDataSourceIcons.Icons().GetCsvIcon(), EMDataSourceIcons.Icons().GetCsvAdornerIcon(), false, CreateCsvUI());
		}

		/// <summary>
		/// Most entries here use the short overload: context, group, key, one icon, one flag and a
		/// UI, with no titles and no adorner. Every one of those here passes false and a null UI.
		/// </summary>
		void CreateContentManagerProvidersMetadata() {
			string groupName = DatasourceGroup.ContentManagers;
			
			_metadataItems[ProviderKeys.DropboxProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.DropboxProviderKey, EMDataSourceIcons.Icons().GetDropboxIcon(), false, null);
			_metadataItems[ProviderKeys.OneDriveProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.OneDriveProviderKey, EMDataSourceIcons.Icons().GetOnedriveIcon(), false, null);
			_metadataItems[ProviderKeys.BoxProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.BoxProviderKey, EMDataSourceIcons.Icons().GetBoxIcon(), false, null);
			_metadataItems[ProviderKeys.GoogleDriveProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.GoogleDriveProviderKey, EMDataSourceIcons.Icons().GetGoogleDriveIcon(), false, null);
			_metadataItems[ProviderKeys.LocalFileProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.LocalFileProviderKey, EMDataSourceIcons.Icons().GetOn_My_DeviceSmallIcon(), false, null);
			// SharePoint has a description but no short title, a single icon, and its UI comes
			// from an overridable factory.
			_metadataItems[ProviderKeys.SharepointProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SharepointProviderKey, null, EMLocalizationKeys.SharePointDescription, EMDataSourceIcons.Icons().GetSharepointIcon(), false, CreateSharepointUI());
			// S3 builds its UI directly instead of through a virtual factory, so a derived class
			// cannot replace it by overriding. It is the only entry in this group with the flag
			// set to true.
			_metadataItems[ProviderKeys.S3ProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.S3ProviderKey, null, null, EMDataSourceIcons.Icons().GetAwsS3Icon(), EMDataSourceIcons.Icons().GetAwsS3AdornerIcon(), true, new S3UI(ContextId));
		}

		/// <summary>
		/// CRM group. The QuickBooks entries share icons and a description, but each has its own
		/// UI.
		/// </summary>
		void CreateCrmProvidersMetadata() {
			string groupName = DatasourceGroup.CRM;

			_metadataItems[ProviderKeys.SalesforceProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SalesforceProviderKey, null, EMLocalizationKeys.CRMDescription, EMDataSourceIcons.Icons().GetSalesforceIcon(), EMDataSourceIcons.Icons().GetSalesforceAdornerIcon(), false, CreateSalesForceUI());
			// Dynamics CRM is the only entry in this group that has a short title and passes true
			// for the first flag.
			_metadataItems[ProviderKeys.DynamicsCRMProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.DynamicsCRMProviderKey, EMLocalizationKeys.DynamicsCRMProviderShortKey, EMLocalizationKeys.CRMDescription, EMDataSourceIcons.Icons().GetDynamicsCRMIcon(), EMDataSourceIcons.Icons().GetDynamicsCRMAdornerIcon(), true, CreateDynamicsCRMUI());
			_metadataItems[ProviderKeys.QuickBooksProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.QuickBooksProviderKey, null, EMLocalizationKeys.QuickBooksDescription, EMDataSourceIcons.Icons().GetQuickbooksIcon(), EMDataSourceIcons.Icons().GetQuickbooksAdornerIcon(), false, CreateQuickBooksUI());
			// Uses the long overload and attaches a new QuickBooksDesktopProviderModel. Because of
			// that model, AddProvidersWithModel adds its key to the supported list even though the
			// fixed list in AllProviderKeys does not name it.
			var qbdMetadata = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.QuickBooksDesktopProviderKey, null, EMLocalizationKeys.QuickBooksDescription, EMDataSourceIcons.Icons().GetQuickbooksIcon(), EMDataSourceIcons.Icons().GetQuickbooksAdornerIcon(), false, true, false, new QuickBooksDesktopProviderModel(), CreateQuickBooksDesktopUI(), false);
				// Stored under the ProviderKeys constant. AddProvidersWithModel, on the other
				// hand, reports the model's own ProviderKey for this entry.
				_metadataItems[ProviderKeys.QuickBooksDesktopProviderKey] = qbdMetadata;
		}

		/// <summary>
		/// Datastores group. Nearly every entry here passes true for the first flag and gets its UI
		/// from an overridable factory.
		/// </summary>
		void CreateDatastoresProvidersMetadata() {
			string groupName = DatasourceGroup.Datastores;

			_metadataItems[ProviderKeys.SQLServerProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SQLServerProviderKey, EMLocalizationKeys.SQLServerShortKey, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetSqlServerIcon(), EMDataSourceIcons.Icons().GetSqlServerAdornerIcon(), true, CreateMsSqlUI());
			_metadataItems[ProviderKeys.SSASProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SSASProviderKey, EMLocalizationKeys.SSASProviderShortKey, EMLocalizationKeys.SSASDescription, EMDataSourceIcons.Icons().GetSsasIcon(), EMDataSourceIcons.Icons().GetSsasAdornerIcon(), true, CreateSSASUI());
			_metadataItems[ProviderKeys.SSRSProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SSRSProviderKey, EMLocalizationKeys.SSRSProviderShortKey, EMLocalizationKeys.SSRSDescription, EMDataSourceIcons.Icons().GetSsrsIcon(), EMDataSourceIcons.Icons().GetSsrsAdornerIcon(), true, CreateSSRSUI());
			_metadataItems[ProviderKeys.MySQLProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.MySQLProviderKey, null, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetMysqlIcon(), EMDataSourceIcons.Icons().GetMysqlAdornerIcon(), true, CreateMySqlUI());
			_metadataItems[ProviderKeys.OracleProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.OracleProviderKey, null, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetOracleIcon(), EMDataSourceIcons.Icons().GetOracleAdornerIcon(), true, CreateOracleUI());
			_metadataItems[ProviderKeys.SybaseProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SybaseProviderKey, null, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetSybaseIcon(), EMDataSourceIcons.Icons().GetSybaseAdornerIcon(), true, CreateSybaseUI());
			_metadataItems[ProviderKeys.PostgresProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.PostgresProviderKey, null, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetPostgreSQLIcon(), EMDataSourceIcons.Icons().GetPostgreSQLAdornerIcon(), true, CreatePostgresUI());
			// Hive passes a null UI, unlike the other entries in this group that have the flag
			// set.
			_metadataItems[ProviderKeys.HiveProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.HiveProviderKey, null, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetHadoopIcon(), EMDataSourceIcons.Icons().GetHadoopAdornerIcon(), true, null);
			// TFS reuses the web resource icons and CreateWebResourceUI, which also serves the
			// WebService entry in the Other group. In the base class each call makes a separate
			// WebResourceUI.
			_metadataItems[ProviderKeys.TFSProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.TFSProviderKey, null, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetWebresourceIcon(), EMDataSourceIcons.Icons().GetWebresourceAdornerIcon(), true, CreateWebResourceUI());
			// BigQuery uses the long overload. Its blending slot comes from
			// BigQueryProviderModel.IsBlendingSupported and it has no model. SupportsSubsites
			// answers true for this key without reading the entry.
			_metadataItems[ProviderKeys.BigQueryProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.BigQueryProviderKey, null, EMLocalizationKeys.GoogleBigQueryDescription, EMDataSourceIcons.Icons().GetBigQueryIcon(), EMDataSourceIcons.Icons().GetBigQueryAdornerIcon(), false, BigQueryProviderModel.IsBlendingSupported, false, null, CreateBigQueryUI(), false);
			_metadataItems[ProviderKeys.AzureSQLProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.AzureSQLProviderKey, EMLocalizationKeys.AzureSQLProviderShortKey, EMLocalizationKeys.DatabasesDescription, EMDataSourceIcons.Icons().GetAzureSqlIcon(), EMDataSourceIcons.Icons().GetAzureSqlAdornerIcon(), true, CreateAzureSqlUI());
			_metadataItems[ProviderKeys.AzureSynapseProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.AzureSynapseProviderKey, EMLocalizationKeys.AzureSynapseProviderShortKey, EMLocalizationKeys.AzureSynapseDescription, EMDataSourceIcons.Icons().GetAzureSynapseIcon(), EMDataSourceIcons.Icons().GetAzureSynapseAdornerIcon(), true, CreateAzureSynapseUI());
			// Uses an overload with separate light and dark variants of both the icon and the
			// adorner. The UI is built directly, so there is no override hook. This is one of the
			// three keys SupportsSubsites accepts without a lookup.
			_metadataItems[ProviderKeys.DataDotWorldProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.DataDotWorldProviderKey, null, null, EMDataSourceIcons.Icons().GetDataWorldLightIcon(),EMDataSourceIcons.Icons().GetDataWorldDarkIcon(), EMDataSourceIcons.Icons().GetDataWorldAdornerLightIcon(), EMDataSourceIcons.Icons().GetDataWorldAdornerDarkIcon(), false, DataDotWorldProviderModel.IsBlendingSupported, false, null, new DataDotWorldUI(ContextId), false);
			// Azure Analysis Services is the third key SupportsSubsites accepts directly.
			_metadataItems[ProviderKeys.AzureAnalysisServicesKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.AzureAnalysisServicesKey, EMLocalizationKeys.AzureAnalysisServicesShortKey, EMLocalizationKeys.AzureSSASDescription, EMDataSourceIcons.Icons().GetAzureAnalysisServicesIcon(), EMDataSourceIcons.Icons().GetAzureAnalysisServicesAdornerIcon(), true, CreateAzureASUI());
			_metadataItems[ProviderKeys.AthenaProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.AthenaProviderKey, null, EMLocalizationKeys.AthenaDescription, EMDataSourceIcons.Icons().GetAwsAthenaIcon(), EMDataSourceIcons.Icons().GetAwsAthenaAdornerIcon(), true, AthenaProviderModel.IsBlendingSupported, false, null, CreateAthenaUI(), false);
			// Redshift passes true for all three flags, with no model and its UI from an
			// overridable factory.
			_metadataItems[ProviderKeys.RedshiftProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.RedshiftProviderKey, null, EMLocalizationKeys.RedshiftDescription, EMDataSourceIcons.Icons().GetAwsRedshiftIcon(), EMDataSourceIcons.Icons().GetAwsRedshiftAdornerIcon(), true, true, true, null, CreateRedshiftUI(), false);
			// Snowflake reads SnowflakeProviderModel.BlendingSupported, not an IsBlendingSupported
			// member like the other long-overload entries.
			_metadataItems[ProviderKeys.SnowflakeProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SnowflakeProviderKey, null, EMLocalizationKeys.SnowflakeDescription, EMDataSourceIcons.Icons().GetSnowflakeIcon(), EMDataSourceIcons.Icons().GetSnowflakeAdornerIcon(), true, SnowflakeProviderModel.BlendingSupported, true, null, CreateSnowflakeUI(), false);
			_metadataItems[ProviderKeys.MongoDBProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.MongoDBProviderKey, null, EMLocalizationKeys.MongoDBDescription, EMDataSourceIcons.Icons().GetMongodbIcon(), EMDataSourceIcons.Icons().GetMongodbAdornerIcon(), true, MongoDBProviderModel.IsBlendingSupported, false, null, CreateMongoDBUI(), false);
		}

		/// <summary>
		/// Social group; it holds only the Twitter entry.
		/// </summary>
		void CreateSocialProvidersMetadata() {
			string groupName = DatasourceGroup.Social;

			// Twitter has no configuration UI and passes false.
			_metadataItems[ProviderKeys.TwitterProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.TwitterProviderKey, null, EMLocalizationKeys.TwitterDescription, EMDataSourceIcons.Icons().GetTwitterIcon(), EMDataSourceIcons.Icons().GetTwitterAdornerIcon(), false, null);
		}

		/// <summary>
		/// This group holds most of the entries that carry a provider model. AddProvidersWithModel
		/// adds each of their keys to AllProviderKeys, none of which the fixed list names.
		/// </summary>
		void CreateAnalyticsProvidersMetadata() {
			string groupName = DatasourceGroup.Analytics;

			// Flurry uses the short overload with no adorner and no UI.
			_metadataItems[ProviderKeys.FlurryProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.FlurryProviderKey, EMDataSourceIcons.Icons().GetFlurryIcon(), false, null);
			_metadataItems[ProviderKeys.AppFiguresProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.AppFiguresProviderKey, null, null, EMDataSourceIcons.Icons().GetAppfiguresIcon(), EMDataSourceIcons.Icons().GetAppfiguresAdornerIcon(), false, null);
			_metadataItems[ProviderKeys.MarketoProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.MarketoProviderKey, null, EMLocalizationKeys.MarketingDescription, EMDataSourceIcons.Icons().GetMarketoIcon(), EMDataSourceIcons.Icons().GetMarketoAdornerIcon(), true, CreateMarketoUI());
			_metadataItems[ProviderKeys.HubSpotProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.HubSpotProviderKey, null, EMLocalizationKeys.MarketingDescription, EMDataSourceIcons.Icons().GetHubspotIcon(), EMDataSourceIcons.Icons().GetHubspotAdornerIcon(), false, CreateHubSpotUI());
			// Google Ads fills its blending slot from GoogleAdsProviderModel.IsBlendingSupported
			// and attaches a new model instance.
			_metadataItems[ProviderKeys.GoogleAdsProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.GoogleAdsProviderKey, null, EMLocalizationKeys.GoogleAdsDescription, EMDataSourceIcons.Icons().GetGoogleAdsIcon(), EMDataSourceIcons.Icons().GetGoogleAdsAdornerIcon(), false, GoogleAdsProviderModel.IsBlendingSupported, false, new GoogleAdsProviderModel(), CreateGoogleAdsUI(), false);
			// Facebook, Instagram, LinkedIn, Google Search and Google Analytics 4 all pass false
			// for the three flags, each with its own model and factory-built UI.
			_metadataItems[ProviderKeys.FacebookProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.FacebookProviderKey, null, EMLocalizationKeys.FacebookDescription, EMDataSourceIcons.Icons().GetFacebookIcon(), EMDataSourceIcons.Icons().GetFacebookAdornerIcon(), false, false, false, new FacebookProviderModel(), CreateFacebookUI(), false);
			_metadataItems[ProviderKeys.InstagramProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.InstagramProviderKey, null, EMLocalizationKeys.InstagramDescription, EMDataSourceIcons.Icons().GetInstagramIcon(), EMDataSourceIcons.Icons().GetInstagramAdornerIcon(), false, false, false, new InstagramProviderModel(), CreateInstagramUI(), false);
			_metadataItems[ProviderKeys.LinkedInProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.LinkedInProviderKey, null, EMLocalizationKeys.LinkedInAdsDescription, EMDataSourceIcons.Icons().GetLinkedInAdsIcon(), EMDataSourceIcons.Icons().GetLinkedInAdsAdornerIcon(), false, false, false, new LinkedInProviderModel(), CreateLinkedInUI(), false);
			// Takes its icon from EMIcons instead of EMDataSourceIcons and has a null adorner. It
			// is the only entry built here whose final flag is true.
			_metadataItems[ProviderKeys.SlingshotAnalyticsProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SlingshotAnalyticsProviderKey, null, null, EMIcons.Icons().GetSlingshotLogoColorIcon(), null, true, false, false, new SlingshotAnalyticsProviderModel(), CreateSlingshotAnalyticsUI(), true);
			// Uses the light/dark icon overload with a light and dark icon, a single adorner and a
			// null dark adorner, plus a short title.
			_metadataItems[ProviderKeys.SalesForceMarketingCloudProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.SalesForceMarketingCloudProviderKey, EMLocalizationKeys.SalesforceMarketingCloudShortTitle, EMLocalizationKeys.SalesforceMarketingCloudDescription, EMDataSourceIcons.Icons().GetSalesforceMarketingCloudLightIcon(), EMDataSourceIcons.Icons().GetSalesforceMarketingCloudDarkIcon(), EMDataSourceIcons.Icons().GetSalesforceMarketingCloudAdornerIcon(), null, true, false, false, new SalesForceMarketingCloudProviderModel(), CreateSalesForceMarketingCloudUI(), false);
			_metadataItems[ProviderKeys.GoogleSearchProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.GoogleSearchProviderKey, null, EMLocalizationKeys.GoogleSearchDescription, EMDataSourceIcons.Icons().GetGoogleSearchConsoleIcon(), EMDataSourceIcons.Icons().GetGoogleSearchConsoleAdornerIcon(), false, false, false, new GoogleSearchProviderModel(), CreateGoogleSearchUI(), false);
			_metadataItems[ProviderKeys.GoogleAnalytics4ProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.GoogleAnalytics4ProviderKey, null, EMLocalizationKeys.GoogleAnalyticsDescription, EMDataSourceIcons.Icons().GetGoogleAnalytics4Icon(), EMDataSourceIcons.Icons().GetGoogleAnalytics4AdornerIcon(), false, false, false, new GoogleAnalytics4ProviderModel(), CreateGoogleAnalytics4UI(), false);
		}

		/// <summary>
		/// Group for entries that fit no other group.
		/// </summary>
		void CreateOtherProvidersMetadata() {
			string groupName = DatasourceGroup.Other;

			_metadataItems[ProviderKeys.ODataProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.ODataProviderKey, null, EMLocalizationKeys.ODataDescription, EMDataSourceIcons.Icons().GetOdataIcon(), EMDataSourceIcons.Icons().GetOdataAdornerIcon(), true, CreateODataUI());
			_metadataItems[ProviderKeys.ImapProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.ImapProviderKey, null, null, EMDataSourceIcons.Icons().GetImapIcon(), EMDataSourceIcons.Icons().GetImapAdornerIcon(), false, null);
			_metadataItems[ProviderKeys.UservoiceProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.UservoiceProviderKey, null, null, EMDataSourceIcons.Icons().GetUservoiceIcon(), EMDataSourceIcons.Icons().GetUservoiceAdornerIcon(), false, null);
			// WebService uses an overload with one icon and no adorner, and gets its UI from the
			// same factory as TFS.
			_metadataItems[ProviderKeys.WebServiceProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.WebServiceProviderKey, null, EMLocalizationKeys.WebResourceDescription, EMDataSourceIcons.Icons().GetWebresourceIcon(), true, CreateWebResourceUI());
			_metadataItems[ProviderKeys.RESTProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.RESTProviderKey, null, EMLocalizationKeys.RestApiDescription, EMDataSourceIcons.Icons().GetRestApiIcon(), EMDataSourceIcons.Icons().GetRestApiAdornerIcon(), true, CreateRestUI());
			_metadataItems[ProviderKeys.BambooProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.BambooProviderKey, EMDataSourceIcons.Icons().GetBambooHRIcon(), false, null);
			// The JSON icons are the only ones fetched with ContextId as an argument.
			_metadataItems[ProviderKeys.JsonProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.JsonProviderKey, null, null, EMDataSourceIcons.Icons().GetJsonIcon(ContextId), EMDataSourceIcons.Icons().GetJsonAdornerIcon(ContextId), true, CreateJsonUI());
			// The in-memory entry takes its icon from EMContentIcons and builds its UI directly,
			// so no override can replace it.
			_metadataItems[ProviderKeys.InMemoryProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.InMemoryProviderKey, EMContentIcons.Icons().GetDataTableIcon(), false, new InMemoryUI(ContextId));
			// Asset entry: file icon, flag false and no UI.
			_metadataItems[ProviderKeys.AssetProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.AssetProviderKey, EMContentIcons.Icons().GetFileIcon(), false, null);
		}

		void CreateMultipleProviderMetadata() {
			string groupName = DatasourceGroup.Multiple;

			// Composite entry: no UI, flag true. GetMetadataForProvider returns it like any other
			// stored key.
			_metadataItems[ProviderKeys.CompositeProviderKey] = new DatasourceUIMetadata(ContextId, groupName, ProviderKeys.CompositeProviderKey, null, null, EMDataSourceIcons.Icons().GetMultipleDatasourcesIcon(), EMDataSourceIcons.Icons().GetMultipleDatasourcesAdornerIcon(), true, null);
		}

		/// <summary>
		/// Creates the Azure AS UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateAzureASUI() {
			// In the base class each factory returns a new UI bound to ContextId. Overriding one
			// swaps the UI for every entry that calls it. Because the constructor calls these
			// factories, the override runs during base construction.
			return new AzureASUI(ContextId);
		}

		/// <summary>
		/// Creates the excel UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateExcelUI() {
			// Called twice during construction, for the Excel and Google Sheets provider entries.
			return new ExcelUI(ContextId);
		}

		/// <summary>
		/// Creates the CSV UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateCsvUI() {
			return new CsvUI(ContextId);
		}

		/// <summary>
		/// Creates the json UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateJsonUI() {
			return new JsonUI(ContextId);
		}

		/// <summary>
		/// Creates the athena UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateAthenaUI() {
			return new AthenaUI(ContextId);
		}

		/// <summary>
		/// Creates the Redshift UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateRedshiftUI() {
			return new RedshiftUI(ContextId);
		}

		/// <summary>
		/// Creates the azure synapse UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateAzureSynapseUI() {
			return new AzureSynapseUI(ContextId);
		}

		/// <summary>
		/// Creates the dynamics CRM UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateDynamicsCRMUI() {
			return new DynamicsCRMUI(ContextId);
		}

		/// <summary>
		/// Creates the big query UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateBigQueryUI() {
			return new BigQueryUI(ContextId);
		}

		/// <summary>
		/// Creates the google ads UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateGoogleAdsUI() {
			return new GoogleAdsUI(ContextId);
		}

		/// <summary>
		/// Creates the GoogleAnalytics4 UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateGoogleAnalytics4UI() {
			return new GoogleAnalytics4UI(ContextId);
		}

		/// <summary>
		/// Creates the google search UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateGoogleSearchUI() {
			return new GoogleSearchUI(ContextId);
		}

		/// <summary>
		/// Creates the hub spot UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateHubSpotUI() {
			return new HubSpotUI(ContextId);
		}

		/// <summary>
		/// Creates the instagram UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateInstagramUI() {
			return new InstagramUI(ContextId);
		}

		/// <summary>
		/// Creates the marketo UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateMarketoUI() {
			return new MarketoUI(ContextId);
		}

		/// <summary>
		/// Creates the o data UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateODataUI() {
			return new ODataUI(ContextId);
		}

		/// <summary>
		/// Creates the quick books UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateQuickBooksUI() {
			return new QuickBooksUI(ContextId);
		}

		/// <summary>
		/// Creates the quick books desktop UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateQuickBooksDesktopUI() {
			// Called only for the QuickBooks Desktop entry, the one CRM entry that also carries a
			// provider model.
			return new QuickBooksDesktopUI(ContextId);
		}

		/// <summary>
		/// Creates the sales force marketing cloud UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSalesForceMarketingCloudUI() {
			return new SalesForceMarketingCloudUI(ContextId);
		}

		/// <summary>
		/// Creates the sales force UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSalesForceUI() {
			return new SalesForceUI(ContextId);
		}

		/// <summary>
		/// Creates the sharepoint UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSharepointUI() {
			return new SharepointUI(ContextId);
		}

		/// <summary>
		/// Creates the SSRS UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSSRSUI() {
			return new SSRSUI(ContextId);
		}
		
		/// <summary>
		/// Creates the SSAS UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSSASUI() {
			return new SSASUI(ContextId);
		}

		/// <summary>
		/// Creates the azure SQL UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateAzureSqlUI() {
			return new AzureSqlUI(ContextId);
		}

		/// <summary>
		/// Creates the facebook UI
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateFacebookUI() {
			return new FacebookUI(ContextId);
		}

		/// <summary>
		/// Creates the linked in UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateLinkedInUI() {
			return new LinkedInUI(ContextId);
		}

		/// <summary>
		/// Creates the MS SQL UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateMsSqlUI() {
			return new MsSqlUI(ContextId);
		}

		/// <summary>
		/// Creates the my SQL UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateMySqlUI() {
			return new MySqlUI(ContextId);
		}

		/// <summary>
		/// Creates the oracle UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateOracleUI() {
			return new OracleUI(ContextId);
		}

		/// <summary>
		/// Creates the postgres UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreatePostgresUI() {
			return new PostgresUI(ContextId);
		}

		/// <summary>
		/// Creates the rest UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateRestUI() {
			return new RestUI(ContextId);
		}

		/// <summary>
		/// Creates the slingshot analytics UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSlingshotAnalyticsUI() {
			return new SlingshotAnalyticsUI(ContextId);
		}

		/// <summary>
		/// Creates the Snowflake UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSnowflakeUI() {
			return new SnowflakeUI(ContextId);
		}

		/// <summary>
		/// Creates the sybase UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateSybaseUI() {
			return new SybaseUI(ContextId);
		}

		/// <summary>
		/// Creates the web resource UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateWebResourceUI() {
			// Called twice during construction, for TFS and WebService, so an override affects
			// both entries.
			return new WebResourceUI(ContextId);
		}

		/// <summary>
		/// Creates the MongoDB UI.
		/// </summary>
		/// <returns></returns>
		protected virtual IProviderUI CreateMongoDBUI() {
			return new MongoDBUI(ContextId);
		}

		/// <summary>
		/// Gets the metadata for cloud provider.
		/// </summary>
		/// <param name="cloudProviderType">Type of the cloud provider.</param>
		/// <returns></returns>
		public DatasourceUIMetadata GetMetadataForCloudProvider(CloudProviderType cloudProviderType) {
			// Works in two steps. RPDatasourceHelper maps the cloud type to a key, and the normal
			// lookup then runs on that key. A key that is not in the table yields the placeholder
			// described below.
			return GetMetadataForProvider(RPDatasourceHelper.GetProviderFromCloudProviderType(this.ContextId, cloudProviderType));
		}

		/// <summary>
		/// Gets the metadata for provider.
		/// </summary>
		/// <param name="providerKey">The provider key.</param>
		/// <returns></returns>
		public DatasourceUIMetadata GetMetadataForProvider(string providerKey) {
			// The key is checked before reading, so an unknown key never reaches the indexer.
			if (NativeDictionaryUtility.ContainsKey(_metadataItems, providerKey)) {
				// Returns the stored object itself rather than a new one, so changes a caller
				// makes to it are visible to every later lookup in this context.
				return _metadataItems[providerKey] as DatasourceUIMetadata;
			} else {
				// An unknown key gets a fresh placeholder with NotImplementedProviderKey, an empty
				// group, web resource icons, the flag set to true and no UI. The placeholder is
				// not stored, so the table stays unchanged and two calls with the same unknown key
				// return two different objects.
				return new DatasourceUIMetadata(ContextId, "", ProviderKeys.NotImplementedProviderKey, null, null, EMDataSourceIcons.Icons().GetWebresourceIcon(), EMDataSourceIcons.Icons().GetWebresourceAdornerIcon(), true, null);
			}
		}

		/// <summary>
		/// Supports the subsites.
		/// </summary>
		/// <param name="providerKey">The provider key.</param>
		/// <returns></returns>
		public bool SupportsSubsites(string providerKey) {
			// Short-circuits: BigQuery, DataDotWorld and Azure Analysis Services return true
			// without any lookup. Any other key returns true only when its entry's
			// SubsiteProviderModel is non-null. An unknown key is checked against the placeholder
			// that GetMetadataForProvider builds.
			return (providerKey == ProviderKeys.BigQueryProviderKey
				|| providerKey == ProviderKeys.DataDotWorldProviderKey
				|| providerKey == ProviderKeys.AzureAnalysisServicesKey
				|| (GetMetadataForProvider(providerKey).SubsiteProviderModel) != null);
		}

		/// <summary>
		/// Alls the provider keys.
		/// </summary>
		/// <param name="contextId">The context identifier.</param>
		/// <returns></returns>
		public static CPList AllProviderKeys(string contextId) {
			// Resolves this context's registry first, so the cached list it returns belongs to
			// that instance and not to any other context.
			return Instance(contextId).AllProviderKeys();
		}

		CPList AllProviderKeys() {
			// The list is built lazily on the first call only. Later calls skip straight to the
			// return below.
			if (_supportedProviders == null) {
				_supportedProviders = new CPList();
				// Fixed part of the list: 29 keys, in the order added here. Several stored keys,
				// such as Excel, CSV and Twitter, are not among them.
				_supportedProviders.Add(ProviderKeys.DropboxProviderKey);
				_supportedProviders.Add(ProviderKeys.OneDriveProviderKey);
				_supportedProviders.Add(ProviderKeys.BoxProviderKey);
				_supportedProviders.Add(ProviderKeys.DynamicsCRMProviderKey);
				_supportedProviders.Add(ProviderKeys.GoogleDriveProviderKey);
				_supportedProviders.Add(ProviderKeys.SharepointProviderKey);
				_supportedProviders.Add(ProviderKeys.SQLServerProviderKey);
				_supportedProviders.Add(ProviderKeys.MySQLProviderKey);
				_supportedProviders.Add(ProviderKeys.RESTProviderKey);
				_supportedProviders.Add(ProviderKeys.ODataProviderKey);
				_supportedProviders.Add(ProviderKeys.MarketoProviderKey);
				_supportedProviders.Add(ProviderKeys.PostgresProviderKey);
				_supportedProviders.Add(ProviderKeys.SybaseProviderKey);
				_supportedProviders.Add(ProviderKeys.OracleProviderKey);
				_supportedProviders.Add(ProviderKeys.WebServiceProviderKey);
				_supportedProviders.Add(ProviderKeys.SSASProviderKey);
				_supportedProviders.Add(ProviderKeys.SSRSProviderKey);
				_supportedProviders.Add(ProviderKeys.BigQueryProviderKey);
				_supportedProviders.Add(ProviderKeys.AzureSQLProviderKey);
				_supportedProviders.Add(ProviderKeys.AzureSynapseProviderKey);
				_supportedProviders.Add(ProviderKeys.SalesforceProviderKey);
				_supportedProviders.Add(ProviderKeys.DataDotWorldProviderKey);
				_supportedProviders.Add(ProviderKeys.AzureAnalysisServicesKey);
				_supportedProviders.Add(ProviderKeys.HubSpotProviderKey);
				_supportedProviders.Add(ProviderKeys.QuickBooksProviderKey);
				_supportedProviders.Add(ProviderKeys.AthenaProviderKey);
				_supportedProviders.Add(ProviderKeys.RedshiftProviderKey);
				_supportedProviders.Add(ProviderKeys.S3ProviderKey);
				_supportedProviders.Add(ProviderKeys.SnowflakeProviderKey);

				// Model-derived keys come after the fixed ones, in whatever order GetValues yields
				// them. They reflect the entries present at this first call, including any added
				// through RegisterProvider by then.
				AddProvidersWithModel(_supportedProviders);
			}
			// Returns the result of ArrayUtility.CopyCPList on the cache, not the cached field
			// itself.
			return ArrayUtility.CopyCPList(_supportedProviders);
		}

		void AddProvidersWithModel(CPList supportedProviders) {
			// Despite the variable name, this holds the table's DatasourceUIMetadata values.
			CPList keys = NativeDictionaryUtility.GetValues(_metadataItems);

			for (int i = 0; i < keys.Count; i++) {
				DatasourceUIMetadata val = keys[i] as DatasourceUIMetadata;

				// Entries without a model, which covers most native ones, are skipped. The key
				// added is the model's ProviderKey, not the entry's own ProviderKey.
				if (val.ProviderModel != null) {
					supportedProviders.Add(val.ProviderModel.ProviderKey);
				}
			}
		}

		/// <summary>
		/// Determines whether [is provider supported] [the specified context identifier].
		/// </summary>
		/// <param name="contextId">The context identifier.</param>
		/// <param name="providerKey">The provider key.</param>
		/// <returns>
		///   <c>true</c> if [is provider supported] [the specified context identifier]; otherwise, <c>false</c>.
		/// </returns>
		public static bool IsProviderSupported(string contextId, string providerKey) {
			// Each call goes through AllProviderKeys. After the first call that reuses the cache
			// but runs CopyCPList again, so every check pays for a fresh list plus a linear scan.
			CPList providersList = AllProviderKeys(contextId);

			for (int i = 0; i < providersList.Count; i++) {
				// The cast to string makes == a value comparison, so equal keys held in different
				// string objects still match. A null providerKey matches only a null element.
				if ((string)providersList[i] == providerKey) {
					return true;
				}
			}

			// Returns false for keys found in neither the fixed part nor the model-derived part,
			// even when GetMetadataForProvider holds a real entry for them. For example, the Excel
			// provider key has metadata but gives false here.
			return false;
		}

		internal string ProviderKeyFromCloudProviderType(CloudProviderType cloudProviderType) {
			// Scans every stored value, since cloud types are found on the models and are not used
			// as table keys.
			CPList keys = NativeDictionaryUtility.GetValues(_metadataItems);

			for (int i = 0; i < keys.Count; i++) {
				DatasourceUIMetadata val = keys[i] as DatasourceUIMetadata;

				// Only entries whose model implements IProviderBaseDataSource can match. Entries
				// without a model, and models of other types, are passed over.
				if (val.ProviderModel != null && val.ProviderModel is IProviderBaseDataSource) {
					if ((val.ProviderModel as IProviderBaseDataSource).CloudProviderType == cloudProviderType) {
						// The first match in GetValues order wins, so if several models share a
						// cloud type the result depends on that order. The value returned is the
						// entry's ProviderKey, not the model's.
						return val.ProviderKey;
					}
				}
			}

			// With no matching model the result is NotImplementedProviderKey, the same key the
			// lookup placeholder carries.
			return ProviderKeys.NotImplementedProviderKey;
		}
	}
}
