/*
 * Static helpers that sit between the dashboard editor's data-source UI and the data layer: they
 * clone data sources, build the credential or cloud-login view controllers for a chosen source,
 * and translate between provider key strings and CloudProviderType values in both directions. Data
 * sources picked in the UI flow through CreateSelectCredentialsViewController, whose completion
 * callbacks call ImportDataSource. That may fan a server-level source out into one copy per
 * database used by the dashboard's widgets, and AddDataSource then skips duplicates. Other helpers
 * build data sources from authenticated providers, derive account ids and selector subtitles from
 * data source properties, and list the sources a dashboard already uses. Most calls reach
 * per-context services through RVUtility.Utility(contextId) or that context's metadata registry,
 * and the class itself keeps no state.
 */
using System;
using System.Linq;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.Dashboard.Tracking;

namespace Infragistics {
    public static class RPDatasourceHelper {

        /// <summary>
        /// Copies the source with the copy constructor of its concrete type, chosen by pattern
        /// matching, so the result keeps the runtime subclass of the input. Null input yields null.
        /// Any BaseDataSource subclass other than DataSource or CompositeDataSource also yields
        /// null, so the return value alone cannot tell an unsupported type from a missing source.
        /// </summary>
        public static BaseDataSource CopyDatasource (BaseDataSource dataSource) {

            if (dataSource == null) return null;

            switch (dataSource) {
                case DataSource dataSource1:
                    // Silly csharp compiler doesn't seem to understand static-polymorphism
                    var clonedDataSource = new DataSource (dataSource1);
                    return clonedDataSource;

                case CompositeDataSource compositeDataSource:
                    // Silly csharp compiler doesn't seem to understand static-polymorphism
                    var clonedCompositeDataSource = new CompositeDataSource (compositeDataSource);
                    return clonedCompositeDataSource;
            }

            // Reached for any subclass without a case above.
            return null;
        }

        /// <summary>
        /// Passes straight through to the context's utility, with false as the third argument;
        /// resultBlock is handed on unchanged, so its argument is whatever that utility passes.
        /// </summary>
        public static ViewControllerBase GetCloudLoginViewController (string contextId, string datasourceId, CloudProviderType cloudProviderType, string resource, ObjectBlock resultBlock) {
            return RVUtility.Utility (contextId).GetCloudLoginViewController (datasourceId, cloudProviderType, false, resource, resultBlock);
        }

        /// <summary>
        /// Picks the view controller in which the user supplies credentials for
        /// model.Context.DataSource. OAuth models get a provider-specific controller for
        /// MarketoProviderKey or SalesForceMarketingCloudProviderKey sources, or else a generic
        /// cloud login; all other models get the utility's credential picker. In the Marketo, SMC
        /// and non-OAuth branches, completion imports the source into dashboard when one was given
        /// and then runs onCompleted on the main thread, so a null dashboard skips the import but
        /// still completes.
        /// </summary>
        public static ViewControllerBase CreateSelectCredentialsViewController (string contextId, IDashboardDocument dashboard, SelectCredentialsForDatasource model, bool connectingWidget, ExecutionBlock onCompleted) {
            // Captured by the closures below, so the callbacks act on the data source that was
            // current when the controller was built.
            var dataSource = model.Context.DataSource;
            
            if (model is SelectOAuthCredentials oauthModel) {
                if (dataSource.Provider == ProviderKeys.MarketoProviderKey) {
                    // The true argument goes straight to the controller constructor; the
                    // ObjectBlock ignores its argument and only imports and completes.
                    return new RPMarketoDataSourceViewController (contextId, dataSource, true, new ObjectBlock ((o) => {
                        if (dashboard != null) {
                            ImportDataSource (model, dashboard);
                        }
                        ExecuteOnMainThread (onCompleted);
                    }));
                }
                if (dataSource.Provider == ProviderKeys.SalesForceMarketingCloudProviderKey) {
                    return new RPSMCDataSourceViewController (contextId, dataSource, true, new ObjectBlock ((o) => {
                        if (dashboard != null) {
                            ImportDataSource (model, dashboard);
                        }
                        ExecuteOnMainThread (onCompleted);
                    }));
                }
                // Only AzureAnalysisServicesKey sources pass a resource URL to the login; for
                // every other provider webUrl stays null and is passed as null.
                string webUrl = null;
                if (dataSource.Provider == ProviderKeys.AzureAnalysisServicesKey) {
                    webUrl = Provider.AzureAnalysisServicesProviderModel.GetURL (dataSource);
                }
                // Generic OAuth chain: the login result item goes to CompleteOAuthLogin, its
                // result is cast to GenericAccountMetadata and set on the model, and onCompleted
                // runs only from SetAccount's callback. A result of another type makes the cast
                // throw. This branch neither imports into the dashboard nor uses
                // ExecuteOnMainThread, so onCompleted runs on whatever thread SetAccount calls
                // back on.
                return GetCloudLoginViewController (contextId, model.Context.DataSource.Id, oauthModel.CloudProviderType, webUrl, new ObjectBlock ((item) => {
                    RVUtility.Utility (contextId).CompleteOAuthLogin (dataSource, item, new ObjectBlock ((o) => {
                        model.SetAccount ((GenericAccountMetadata)o, new ObjectBlock ((response) => {
                            onCompleted.Invoke ();
                        }));
                    }));
                }));
            }
            else {
                // The two trailing arguments are true and connectingWidget, in that order.
                return RVUtility.Utility (contextId).CreateSelectCredentialsViewController (model, new ExecutionBlock (() => {
                    if (dashboard != null) {
                        ImportDataSource (model, dashboard);
                    }
                    ExecuteOnMainThread (onCompleted);
                }), true, connectingWidget);
            }
        }

        /// <summary>
        /// Starts from the registry's full list of provider keys for this context. It removes the
        /// DataDotWorldProviderKey when the context does not support it, plus every key that is
        /// disabled by default and not explicitly enabled. RemoveAt is applied directly to the list
        /// that AllProviderKeys returned.
        /// </summary>
        public static CPList GetSupportedProviders (string contextId) {
            var result = DatasourceUIMetadataRegistry.AllProviderKeys (contextId);
            // Walking from the end keeps the indexes of unvisited items valid after RemoveAt; e.g.
            // with keys [a, b, c] and b removed at i = 1, the loop goes on at i = 0 with a still
            // in place.
            for (int i = result.Count - 1; i >= 0; i--) {
                var provider = result [i] as string;
                // && binds tighter than ||, so this reads (data-world key and not supported) or
                // disabled; an entry that is not a string becomes null through the as-cast and is
                // checked only by IsProviderDisabled.
                if (provider == ProviderKeys.DataDotWorldProviderKey && !RVUtility.Utility (contextId).SupportsDataDotWorldDatasource () || IsProviderDisabled (contextId, provider)) {
                    result.RemoveAt (i);
                }
            }
            return result;
        }

        /// <summary>
        /// A provider counts as disabled only when its UI metadata marks it disabled by default and
        /// the context has not turned it on, so providers that are not disabled by default are
        /// never reported as disabled here.
        /// </summary>
        static bool IsProviderDisabled (string contextId, string key) {
            return DatasourceUIMetadata.IsProviderDisabledByDefault (key) && !RVUtility.Utility (contextId).IsProviderEnabled (key);
        }

        /// <summary>
        /// Decides whether a data source must be handled by the server-side engine. Null returns
        /// false. Any source with an agent id returns true, whatever its provider; otherwise the
        /// result depends only on the provider key.
        /// </summary>
        public static bool DataSourceShouldUseServerEngine(BaseDataSource ds) {
            if (ds == null) return false;

            // DSs using agent needs server engine
            var agentId = ds.GetAgentId();
            if ( agentId != null) return true;

            var ProviderKey = ds.Provider;

            // && binds tighter than ||, so !IsCSharp() guards only the SnowflakeProviderKey
            // comparison, while SlingshotAnalyticsProviderKey and LinkedInOrganicProviderKey
            // return true on their own. IsCSharp returns true, so the Snowflake term evaluates to
            // false.
            if (!IsCSharp() && ProviderKeys.SnowflakeProviderKey == ProviderKey ||
                ProviderKeys.SlingshotAnalyticsProviderKey == ProviderKey ||
                ProviderKeys.LinkedInOrganicProviderKey == ProviderKey
            ) {
                return true;
            }
            
            return false;
        }

        /// <summary>
        /// Returns true unconditionally; DataSourceShouldUseServerEngine consults it.
        /// </summary>
        static bool IsCSharp() {
            return true;
        }

        /// <summary>
        /// Adds the model's data source to the context after credentials were chosen. Sources with
        /// the listed relational or analysis-services providers that name no database are fanned
        /// out into one copy per database their widgets use, and each copy is added and then
        /// assigned to the selected account. All other sources, and relational ones that already
        /// name a database, are added as they are.
        /// </summary>
        static void ImportDataSource (SelectCredentialsForDatasource model, IDashboardDocument dashboard) {
            var ds = model.Context.DataSource;
            if (ds.Provider == ProviderKeys.SQLServerProviderKey || ds.Provider == ProviderKeys.MySQLProviderKey || ds.Provider == ProviderKeys.SSASProviderKey || ds.Provider == ProviderKeys.PostgresProviderKey || ds.Provider == ProviderKeys.SybaseProviderKey || ds.Provider == ProviderKeys.OracleProviderKey || ds.Provider == ProviderKeys.SSASProviderKey || ds.Provider == ProviderKeys.AzureSQLProviderKey || ds.Provider == ProviderKeys.AzureSynapseProviderKey || ds.Provider == ProviderKeys.RedshiftProviderKey) {
                // A source that already names its database is a single database connection and
                // needs no fan-out.
                if (!ds.Properties.ContainsKey(EngineConstants.DatabasePropertyName)) {
                    // Fetched once before the loop and shared by every SetAssignment call below.
                    var accountManager = ServiceProvider.AccountManager (dashboard.ContextId, ds);
                    // SSAS sources keep the database under the item property "Catalog", the others
                    // under EngineConstants.DatabasePropertyName; e.g. two widgets reading
                    // databases Sales and Hr from this source yield two copies described Sales and
                    // Hr.
                    var dss = CreateDataSourcesWithDatabase (ds, dashboard, ds.Provider == ProviderKeys.SSASProviderKey ? "Catalog" : EngineConstants.DatabasePropertyName);
                    for (int i = 0; i < dss.Count; i++) {
                        // Declared inside the loop body, so each closure below captures its own
                        // variable rather than the last copy.
                        var dataSourceWithDB = (BaseDataSource)dss [i];
                        // The account assignment runs only from AddDataSource's completion, so it
                        // is skipped for a copy that turns out to be a duplicate. Both assignment
                        // callbacks are empty, so the outcome of the assignment is not passed on.
                        AddDataSource (dashboard.ContextId, dataSourceWithDB, new ExecutionBlock (() => {
                            accountManager.SetAssignment (model.AccountMetadata.Id, dataSourceWithDB, new ExecutionBlock (() => {
                            }), new ObjectBlock ((p) => {
                            }));
                        }));
                    }
                }
                else {
                    // No completion is passed, so no account assignment follows for this source.
                    AddDataSource (dashboard.ContextId, ds, null);
                }
            }
            else {
                AddDataSource (dashboard.ContextId, ds, null);

            }
        }

        /// <summary>
        /// Adds dataSource to the context only when GetDuplicatedDataSource finds no match. When a
        /// match is found nothing is added and completed is never invoked, so completed must not
        /// carry work that has to happen every time.
        /// </summary>
        static void AddDataSource (string contextId, BaseDataSource dataSource, ExecutionBlock completed) {
            var foundDatasource = RVUtility.Utility (contextId).GetDuplicatedDataSource (dataSource, false);
            if (foundDatasource == null) {
                RVUtility.Utility (contextId).AddDataSource (dataSource, completed);
            }
        }

        /// <summary>
        /// Wraps the ExecutionBlock in a DataLayerBlock so NativeRPUIUtility can run it on the main
        /// thread; a null action throws only when the wrapped block runs, not when it is handed
        /// over.
        /// </summary>
        static void ExecuteOnMainThread (ExecutionBlock action) {
            NativeRPUIUtility.ExecuteOnMainThread (new DataLayerBlock (() => {
                action.Invoke ();
            }));
        }

        /// <summary>
        /// Treats a SharepointProviderKey source as on-premises unless its authentication method
        /// property equals SharepointAuthenticationMethodO365; a missing method counts as
        /// on-premises. Non-SharePoint sources return false. datasource and its Provider must be
        /// non-null, since Equals is called on Provider directly.
        /// </summary>
        public static bool IsSharePointOnPrem (BaseDataSource datasource) {
            if (datasource.Provider.Equals (ProviderKeys.SharepointProviderKey)) {
                var method = (string)(datasource.Properties.GetObjectValue (ProviderKeys.SharepointAuthenticationMethodKey));
                if (method == null || !method.Equals (ProviderKeys.SharepointAuthenticationMethodO365)) {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Derives the account id for an authenticated provider. For ProviderTokenState providers
        /// the id comes from the provider model's AccountId when the registry model implements
        /// IProviderBaseDataSource, else from DataLayerUtility using the cloud type and token
        /// state. If the id is still null, OneDrive and OneDrivePersonal fall back to the
        /// provider's Identifier and other providers return null.
        /// </summary>
        public static string GetAccountIdForProvider (string contextId, ProviderBase provider) {
            var cpt = provider.Provider;
            string accountId = null;
            if (provider is ProviderTokenState provider1) {
                var tokenState = provider1.TokenState;
                // The CloudProviderType is turned back into a provider key so the registry can be
                // queried; metadata is used without a null check, so the key must be registered
                // for this context.
                var metadata = RP.DatasourceUIMetadataRegistry.Instance (contextId).GetMetadataForProvider (GetProviderFromCloudProviderType (contextId, cpt));
                if (metadata.ProviderModel != null && metadata.ProviderModel is IProviderBaseDataSource pbds) {
                    accountId = pbds.AccountId(tokenState);
                }
                else {
                    accountId = DataLayerUtility.GetAccountIdForProviderTokenState (cpt, tokenState);
                }
            }
            // Also reached for providers that are not ProviderTokenState, for which accountId is
            // still null.
            if (accountId == null) {
                if (cpt == CloudProviderType.OneDrivePersonal || cpt == CloudProviderType.OneDrive) {
                    return provider.Identifier;
                }
            }
            return accountId;
        }

        /// <summary>
        /// Builds a new DataSource for an authenticated provider, optionally scoped to a subsite.
        /// Microsoft365 providers get a SharePoint source holding the token's resource URL, with
        /// authentication set to Office365. Other ProviderTokenState providers get a source holding
        /// the account id plus provider-specific extras, and any other provider returns null.
        /// </summary>
        public static BaseDataSource CreateDataSourceForProvider (string contextId, ProviderBase provider, string subsiteId) {
            if (provider.Provider == CloudProviderType.Microsoft365) {
                // The direct cast requires every Microsoft365 provider to be a ProviderTokenState;
                // any other provider makes it throw InvalidCastException.
                string sharepointSiteUrl = ((ProviderTokenState)provider).TokenState.Token.GetResource ();
                var datasource = new DataSource ();
                // Appends "-" and the subsite id to the provider identifier when a subsite is
                // given; e.g. identifier abc with subsite 7 gives abc-7, and a null subsite gives
                // abc. An empty subsite id still appends the dash, giving abc-, while the
                // SubsiteId property below is skipped for it.
                datasource.Id = provider.Identifier + (subsiteId == null ? "" : ("-" + subsiteId));
                datasource.Description = provider.Name;
                // Microsoft365 maps back to SharepointProviderKey in
                // GetProviderFromCloudProviderType.
                datasource.Provider = GetProviderFromCloudProviderType (contextId, provider.Provider);
                datasource.Properties = new NativeTypedDictionary ();
                datasource.Properties.SetObjectValue (EngineConstants.UrlPropertyName, sharepointSiteUrl);
                datasource.Properties.SetObjectValue (EngineConstants.AuthenticationMethodPropertyName, "Office365");
                if (!string.IsNullOrEmpty (subsiteId)) {
                    datasource.Properties.SetObjectValue ("SubsiteId", subsiteId);
                }
                return datasource;
            }
            else if (provider is ProviderTokenState) {
                var accountId = GetAccountIdForProvider (contextId, provider);

                var datasource = new DataSource ();
                // Same id rule as the Microsoft365 branch, but here the subsite id is not stored
                // as a property.
                datasource.Id = provider.Identifier + (subsiteId == null ? "" : ("-" + subsiteId));
                datasource.Description = provider.Name;
                datasource.Provider = GetProviderFromCloudProviderType (contextId, provider.Provider);
                datasource.Properties = new NativeTypedDictionary ();
                // The id is stored as GetAccountIdForProvider returned it, null included.
                datasource.Properties.SetObjectValue (EngineConstants.AccountIdPropertyName, accountId);

                // Salesforce sources also get the instance URL and HubSpot sources the hub domain,
                // both read from the token JSON under the keys shown.
                if (provider.Provider == CloudProviderType.Salesforce) {
                    var jtoken = ((ProviderTokenState)provider).TokenState.Token;
                    datasource.Properties.SetObjectValue (EngineConstants.UrlPropertyName, jtoken.ResolveStringForKey ("instance_url"));
                }
                else if (provider.Provider == CloudProviderType.HubSpot) {
                    var jtoken = ((ProviderTokenState)provider).TokenState.Token;
                    datasource.Properties.SetObjectValue ("HubDomain", jtoken.ResolveStringForKey ("hub_domain"));
                }
                return datasource;
            }
            return null;
        }
        /// <summary>
        /// Creates a placeholder DataSource for a cloud file with only Id and Provider set; the id
        /// is the provider key prefixed with two underscores, e.g. key k gives id __k.
        /// </summary>
        public static BaseDataSource CreateCloudFileDummyDataSource (string contextId, CloudFile cloudFile) {
            var dummyDatasource = new DataSource ();
            var provider = GetProviderFromCloudProviderType (contextId, cloudFile.ProviderType);
            dummyDatasource.Id = "__" + provider;
            dummyDatasource.Provider = provider;
            return dummyDatasource;
        }

        /// <summary>
        /// Returns datasource itself when no provider resolves for it. Otherwise it returns a deep
        /// copy that also holds the resolved provider's Identifier under ProviderId, and the input
        /// is left untouched.
        /// </summary>
        public static BaseDataSource GenerateDataSourceWithProviderId (string contextId, BaseDataSource datasource) {
            var provider = RVUtility.Utility (contextId).ResolveProviderForDataSource (datasource);
            if (provider == null) {
                return datasource;
            }

            // The copy is made by serializing the source to JSON text and parsing it back, so the
            // new DataSource shares no nested objects with the original.
            var newDatasource = new DataSource (CPJSONObject.CreateFromString (CPJSONObject.CreateFromJSONObject (datasource.ToJson ()).ConvertToString ()).JSONObject);
            newDatasource.Properties.SetObjectValue ("ProviderId", provider.Identifier);
            return newDatasource;
        }

        /// <summary>
        /// Maps a provider key to its CloudProviderType. SharepointProviderKey maps to Microsoft365
        /// unless dataSource is non-null and on-premises, in which case it maps to Sharepoint. Keys
        /// not listed use the registry metadata, and keys without metadata fall back to Sharepoint.
        /// provider must be non-null because Equals is called on it.
        /// </summary>
        public static CloudProviderType GetCloudProviderType (string contextId, string provider, BaseDataSource dataSource) {
            CloudProviderType cloudProviderType;
            if (provider.Equals (ProviderKeys.BoxProviderKey)) {
                cloudProviderType = CloudProviderType.Box;
            }
            else if (provider.Equals (ProviderKeys.SalesforceProviderKey)) {
                cloudProviderType = CloudProviderType.Salesforce;
            }
            else if (provider.Equals (ProviderKeys.SharepointProviderKey)) {
                cloudProviderType = CloudProviderType.Microsoft365;
                // With no dataSource the SharePoint key always resolves to Microsoft365.
                if (dataSource != null && IsSharePointOnPrem (dataSource)) {
                    cloudProviderType = CloudProviderType.Sharepoint;
                }
            }
            else if (provider.Equals (ProviderKeys.DropboxProviderKey)) {
                cloudProviderType = CloudProviderType.DropBox;
            }
            else if (provider.Equals (ProviderKeys.GoogleDriveProviderKey)) {
                cloudProviderType = CloudProviderType.GoogleDrive;
            }
            else if (provider.Equals (ProviderKeys.OneDriveProviderKey)) {
                cloudProviderType = CloudProviderType.OneDrive;
            }
            else if (provider.Equals (ProviderKeys.RESTProviderKey)) {
                cloudProviderType = CloudProviderType.REST;
            }
            else if (provider.Equals (ProviderKeys.BigQueryProviderKey)) {
                cloudProviderType = CloudProviderType.BigQuery;
            }
            else if (provider.Equals (ProviderKeys.DataDotWorldProviderKey)) {
                cloudProviderType = CloudProviderType.DataDotWorld;
            }
            else if (provider.Equals (ProviderKeys.AzureAnalysisServicesKey)) {
                cloudProviderType = CloudProviderType.AzureAnalysisServices;
            }
            else if (provider.Equals (ProviderKeys.HubSpotProviderKey)) {
                cloudProviderType = CloudProviderType.HubSpot;
            }
            else if (provider.Equals (ProviderKeys.QuickBooksProviderKey)) {
                cloudProviderType = CloudProviderType.QuickBooks;
            }
            else if (provider.Equals (ProviderKeys.GoogleAdsProviderKey)) {
                cloudProviderType = CloudProviderType.GoogleAds;
            }
            else {
                var md = DatasourceUIMetadataRegistry.Instance (contextId).GetMetadataForProvider (provider);
                if (md != null) {
                    cloudProviderType = md.CloudProviderType;
                }
                else {
                    // Fallback for keys the registry does not know.
                    cloudProviderType = CloudProviderType.Sharepoint;
                }
            }
            return cloudProviderType;
        }

        /// <summary>
        /// Maps a CloudProviderType to a provider key, the reverse direction of
        /// GetCloudProviderType for the listed types. Several types collapse onto one key (Google
        /// and GoogleDrive, OneDrive and OneDrivePersonal), so the mapping is not one-to-one. Any
        /// type without a case is resolved by the context's registry.
        /// </summary>
        public static string GetProviderFromCloudProviderType (string contextId, CloudProviderType cloudProvider) {
            string provider;
            switch (cloudProvider) {
                case CloudProviderType.Box:
                    provider = ProviderKeys.BoxProviderKey;
                    break;
                case CloudProviderType.Salesforce:
                    provider = ProviderKeys.SalesforceProviderKey;
                    break;
                case CloudProviderType.Microsoft365:
                    provider = ProviderKeys.SharepointProviderKey;
                    break;
                case CloudProviderType.DropBox:
                    provider = ProviderKeys.DropboxProviderKey;
                    break;
                case CloudProviderType.Google:
                case CloudProviderType.GoogleDrive:
                    provider = ProviderKeys.GoogleDriveProviderKey;
                    break;
                case CloudProviderType.OneDrive:
                case CloudProviderType.OneDrivePersonal:
                    provider = ProviderKeys.OneDriveProviderKey;
                    break;
                case CloudProviderType.BigQuery:
                    provider = ProviderKeys.BigQueryProviderKey;
                    break;
                case CloudProviderType.DataDotWorld:
                    provider = ProviderKeys.DataDotWorldProviderKey;
                    break;
                case CloudProviderType.AzureAnalysisServices:
                    provider = ProviderKeys.AzureAnalysisServicesKey;
                    break;
                case CloudProviderType.HubSpot:
                    provider = ProviderKeys.HubSpotProviderKey;
                    break;
                case CloudProviderType.QuickBooks:
                    provider = ProviderKeys.QuickBooksProviderKey;
                    break;
                case CloudProviderType.GoogleAds:
                    provider = ProviderKeys.GoogleAdsProviderKey;
                    break;
                case CloudProviderType.Marketo:
                    provider = ProviderKeys.MarketoProviderKey;
                    break;
                default:
					// Unlisted types, including Sharepoint and REST, go to the registry's
					// ProviderKeyFromCloudProviderType.
					provider = DatasourceUIMetadataRegistry.Instance(contextId).ProviderKeyFromCloudProviderType(cloudProvider);
                    break;
            }
            return provider;
        }

        /// <summary>
        /// Reads the account id property, with two provider rules. Dropbox sources fall back to the
        /// DropboxId property when no account id is stored. SharePoint sources always use the Url
        /// property instead, replacing any stored account id, while other providers return the
        /// stored value or null.
        /// </summary>
        public static string GetAccountIdForDataSource (BaseDataSource datasource) {
            var accountId = (string)(datasource.Properties.GetObjectValue (EngineConstants.AccountIdPropertyName));
            if (datasource.Provider == ProviderKeys.DropboxProviderKey) {
                if (accountId == null) {
                    accountId = (string)(datasource.Properties.GetObjectValue ("DropboxId"));
                }
            }
            else if (datasource.Provider == ProviderKeys.SharepointProviderKey) {
                accountId = (string)(datasource.Properties.GetObjectValue ("Url"));
            }
            
            return accountId;
        }

        /// <summary>
        /// Compares by Id only; a null on either side gives false, so two null sources are not
        /// equal.
        /// </summary>
        static bool AreDatasourcesEqual (BaseDataSource ds1, BaseDataSource ds2) {
            if (ds1 == null || ds2 == null) {
                return false;
            }

            return ds1.Id.Equals (ds2.Id);
        }

        /// <summary>
        /// Merges the data source and optional resource source from dsiInfo into dashboard, reusing
        /// existing entries instead of adding duplicates. A matching existing source lends its Id
        /// to the incoming source and to the item references in dsiInfo, so they point at the
        /// existing entry. Returns the resource source's provider key, or null when there is no
        /// separate resource source or no data source.
        /// </summary>
        [Obsolete ("Use methods in DashboardHelper methods")]
        public static string AddNewDataSources (IDashboardDocument dashboard, SelectedDataSourceItemInfo dsiInfo) {
            var dataSource = dsiInfo.DataSource;
            if (dataSource == null) return null;

            // A resource source with the same Id as the data source is treated as absent, so it is
            // neither matched nor added separately.
            var resourceSource = AreDatasourcesEqual (dsiInfo.ResourceSource, dsiInfo.DataSource) ? null : dsiInfo.ResourceSource;
            // Taken before the loop, which may change resourceSource.Id but not its Provider.
            string providerOrNull = resourceSource?.Provider as string;
            bool matchFound = false;
            // No resource source means nothing to match, so it starts as found and is never added.
            bool resourceMatchFound = resourceSource == null;
            // A direct hit in the dashboard's list skips the resource branch of the loop, leaving
            // the ids in dsiInfo unchanged.
            if (resourceSource != null && dashboard.DataSources.Contains (resourceSource)) {
                resourceMatchFound = true;
            }
            var uniqueIdentifier = dataSource.GetNonCanonicalUniqueDataSourceIdentifier ();
            var uniqueResourceIdentifier = resourceSource?.GetNonCanonicalUniqueDataSourceIdentifier ();
            // The loop does not stop at the first match, so if several existing sources share the
            // data source's identifier, the last one's Id wins.
            for (int j = dashboard.DataSources.Count, i = 0; i < j; ++i) {
                BaseDataSource dataSource2 = (BaseDataSource)dashboard.DataSources [i];
                var uniqueIdentifier2 = dataSource2.GetNonCanonicalUniqueDataSourceIdentifier ();
                if (uniqueIdentifier.Equals (uniqueIdentifier2)) {
                    matchFound = true;
                    dataSource.Id = dataSource2.Id;
                    dsiInfo.DataSourceItem.DataSourceId = dataSource2.Id;
                    if (dsiInfo.DataSpec != null && dsiInfo.DataSpec.DataSourceItem != null) {
                        dsiInfo.DataSpec.DataSourceItem.DataSourceId = dataSource2.Id;
                    }
                }
                // Resource matching happens at most once, because resourceMatchFound then guards
                // this branch.
                if (resourceSource != null && !resourceMatchFound && IsSameResourceSource (resourceSource.Id, uniqueResourceIdentifier, dataSource2.Id, uniqueIdentifier2)) {
                    resourceMatchFound = true;
                    resourceSource.Id = dataSource2.Id;
                    if (dsiInfo.DataSourceItem.ResourceItem != null) {
                        dsiInfo.DataSourceItem.ResourceItem.DataSourceId = dataSource2.Id;
                    }
                    if (dsiInfo.DataSpec != null && dsiInfo.DataSpec.DataSourceItem != null && dsiInfo.DataSpec.DataSourceItem.ResourceItem != null) {
                        dsiInfo.DataSpec.DataSourceItem.ResourceItem.DataSourceId = dataSource2.Id;
                    }
                }
            }

            // Adds the objects from dsiInfo themselves, not copies.
            if (!matchFound) {
                dashboard.AddDataSource (dsiInfo.DataSource);
            }
            if (!resourceMatchFound) {
                dashboard.AddDataSource (dsiInfo.ResourceSource);
            }

            return providerOrNull;
        }

        /// <summary>
        /// Ids that RVCatalogMetadataUtils recognizes as resource data-source ids are compared by
        /// id; all other sources are compared by their non-canonical unique identifiers.
        /// </summary>
        static bool IsSameResourceSource (string dsId1, string dsUniqueId1, string dsId2, string dsUniqueId2) {
            if (RVCatalogMetadataUtils.IsResourceDataSourceId (dsId1)) {
                return dsId1 == dsId2;
            }
            return dsUniqueId1 == dsUniqueId2;
        }

        /// <summary>
        /// Returns the item property cast to string, or null when the item or its Properties is
        /// null; a non-string value makes the cast throw.
        /// </summary>
        public static string GetPropertyFromDatasourceItem (BaseDataSourceItem dsItem, string key) {
            if (dsItem != null) {
                if (dsItem.Properties != null) {
                    return (string)(dsItem.Properties.GetObjectValue (key));
                }
            }
            return null;
        }

        /// <summary>
        /// Builds the secondary text shown under a data source in selectors. An explicit Subtitle
        /// wins, and embedded mode returns an empty string; otherwise the text is derived per
        /// provider from connection properties. A branch that produces nothing falls through to
        /// Description, and a null data source gives an empty string.
        /// </summary>
        public static string GetSubtitleForDataSource (string contextId, BaseDataSource datasource) {
            if (datasource != null) {
                
                // Use existing subtitle if it has one
                if (datasource.Subtitle != null) {
                    return datasource.Subtitle;
                }

                // Not show more details in embedded for now #30142
                // To avoid leaking of sensitive information
                if (global::Reveal.Sdk.SdkUtility.IsEmbedded()) {
                    return "";
                }

                // Relational sources show "db @ host", e.g. database Sales on host srv1 gives
                // "Sales @ srv1"; without a database only the host is shown, which may itself be
                // null.
                if (datasource.Provider == ProviderKeys.SQLServerProviderKey || datasource.Provider == ProviderKeys.MySQLProviderKey || datasource.Provider == ProviderKeys.SybaseProviderKey || datasource.Provider == ProviderKeys.OracleProviderKey || datasource.Provider == ProviderKeys.HiveProviderKey || datasource.Provider == ProviderKeys.PostgresProviderKey || datasource.Provider == ProviderKeys.ImapProviderKey || datasource.Provider == ProviderKeys.AzureSQLProviderKey || datasource.Provider == ProviderKeys.AzureSynapseProviderKey || datasource.Provider == ProviderKeys.RedshiftProviderKey) {
                    string host = (string)(datasource.Properties.GetObjectValue (EngineConstants.HostPropertyName));
                    string db = (string)(datasource.Properties.GetObjectValue (EngineConstants.DatabasePropertyName));
                    if (db != null) {
                        return db + " @ " + host;
                    }
                    return host;
                }
                else if (datasource.Provider == ProviderKeys.AthenaProviderKey) {
                    // A missing Athena database becomes empty text, so the result can start with "
                    // @ ".
                    var db = Provider.AthenaProviderModel.Database (datasource) != null ? Provider.AthenaProviderModel.Database (datasource) : "";
                    var dataCatalog = Provider.AthenaProviderModel.DataCatalog (datasource);
                    return db + " @ " + dataCatalog;
                }
                else if (datasource.Provider == ProviderKeys.S3ProviderKey) {
                    var awsAccount = Provider.S3ProviderModel.FormattedAWSAccount (datasource);
                    var region = Provider.S3ProviderModel.Region (datasource);
                    // The account and its trailing space appear only when the account is known;
                    // otherwise only the region is shown.
                    return (awsAccount != null ? awsAccount + " " : "") + region;
                }
                else if (datasource.Provider == ProviderKeys.WebServiceProviderKey || datasource.Provider == ProviderKeys.RESTProviderKey || datasource.Provider == ProviderKeys.ODataProviderKey || datasource.Provider == ProviderKeys.UservoiceProviderKey || datasource.Provider == ProviderKeys.SSRSProviderKey || datasource.Provider == ProviderKeys.DynamicsCRMProviderKey) {
                    return (string)(datasource.Properties.GetObjectValue (EngineConstants.UrlPropertyName));
                }
                else if (datasource.Provider == ProviderKeys.SSASProviderKey || datasource.Provider == ProviderKeys.AzureAnalysisServicesKey) {
                    var mode = (string)datasource.Properties.GetObjectValue (EngineConstants.ModePropertyName);
                    string host;
                    // HTTP mode and Azure Analysis Services connect by URL, so the URL stands in
                    // for the host; otherwise the host property is used.
                    if ((mode != null && mode == "HTTP") || datasource.Provider == ProviderKeys.AzureAnalysisServicesKey) {
                        host = (string)(datasource.Properties.GetObjectValue (EngineConstants.UrlPropertyName));
                    }
                    else {
                        host = (string)(datasource.Properties.GetObjectValue (EngineConstants.HostPropertyName));
                    }
                    string db = (string)(datasource.Properties.GetObjectValue (EngineConstants.DatabasePropertyName));
                    if (db != null) {
                        return db + " @ " + host;
                    }
                    return host;
                }
                else if (datasource.Provider == ProviderKeys.SharepointProviderKey || datasource.Provider == ProviderKeys.BigQueryProviderKey || datasource.Provider == ProviderKeys.DataDotWorldProviderKey) {
                    // Sources with a BigQuery project name show "dataset @ project". Subsite
                    // sources show the subsite title when both provider and subsite resolve.
                    // SharePoint sources with a URL show the list, list item or web URL relative
                    // to the site, and cases that return nothing fall through to Description.
                    if (datasource.Properties.ContainsKey (EngineConstants.BQProjectName)) {
                        var datasetName = (string)(datasource.Properties.GetObjectValue (EngineConstants.DisplayNamePropertyName));
                        var projectName = (string)(datasource.Properties.GetObjectValue (EngineConstants.BQProjectName));
                        return datasetName + " @ " + projectName;
                    }else if (datasource.Properties.ContainsKey (EngineConstants.SubsiteIdPropertyName)) {
                        var provider = RVUtility.Utility (contextId).ResolveProviderForDataSource (datasource);
                        if (provider != null) {
                            var subsite = provider.GetSubsiteById ((string)(datasource.Properties.GetObjectValue (EngineConstants.SubsiteIdPropertyName)));
                            if (subsite != null) {
                                return subsite.Title;
                            }
                        }
                    }
                    else if (datasource.Provider == ProviderKeys.SharepointProviderKey && datasource.Properties.ContainsKey (EngineConstants.UrlPropertyName)) {
                        string siteUrl = (string)(datasource.Properties.GetObjectValue (EngineConstants.UrlPropertyName));
                        string listUrl = "";
                        if (datasource.Properties.ContainsKey (EngineConstants.ListItemUrlPropertyName)) {
                            listUrl = (string)(datasource.Properties.GetObjectValue (EngineConstants.ListItemUrlPropertyName));
                        }
                        else if (datasource.Properties.ContainsKey (EngineConstants.ListUrlPropertyName)) {
                            listUrl = (string)(datasource.Properties.GetObjectValue (EngineConstants.ListUrlPropertyName));
                        }
                        else if (datasource.Properties.ContainsKey (EngineConstants.WebUrlPropertyName)) {
                            listUrl = (string)(datasource.Properties.GetObjectValue (EngineConstants.WebUrlPropertyName));
                        }
                        // Strips the site URL from the chosen URL; e.g. site S and list URL S
                        // followed by /Lists/A leave /Lists/A.
                        var relativeUrl = NativeStringUtility.Replace (listUrl, siteUrl, "");

                        // A blank remainder means the chosen URL equals the site, or none was
                        // found since listUrl starts empty; either way the root "/" is shown.
                        if (!CPStringUtility.IsBlank (relativeUrl)) {
                            return relativeUrl;
                        }
                        else {

                            return "/";
                        }

                    }
                }
                else if (datasource.Provider == ProviderKeys.HubSpotProviderKey || datasource.Provider == ProviderKeys.QuickBooksProviderKey) {
                    var provider = RVUtility.Utility (contextId).ResolveProviderForDataSource (datasource);
                    // The casts require these providers to resolve to ProviderTokenState; without
                    // token state or user info the method falls through to Description.
                    if (provider != null && ((ProviderTokenState)provider).TokenState != null && ((ProviderTokenState)provider).TokenState.UserInfo != null) {
                        return ((ProviderTokenState)provider).TokenState.UserInfo.GetEmail ();
                    }
                }
                else if (datasource.Provider == ProviderKeys.MarketoProviderKey) {
                    return (string)(datasource.Properties.GetObjectValue (EngineConstants.UrlPropertyName));
                }
                else if (datasource.Provider == ProviderKeys.SalesforceProviderKey) {
                    return (string)(datasource.Properties.GetObjectValue (EngineConstants.AccountIdPropertyName));
                }
                else if (datasource.Properties.ContainsKey (EngineConstants.AccountNamePropertyName) && datasource.Properties.ContainsKey (EngineConstants.DisplayNamePropertyName)) {
                    string accountName = (string)(datasource.Properties.GetObjectValue (EngineConstants.AccountNamePropertyName));
                    string projectName = (string)(datasource.Properties.GetObjectValue (EngineConstants.DisplayNamePropertyName));
                    return accountName + " / " + projectName;

                }
                else if (datasource.Provider == ProviderKeys.SnowflakeProviderKey) {
                    var account = Provider.SnowflakeProviderModel.Account (datasource);
                    var host = Provider.SnowflakeProviderModel.Host (datasource);
                    var db = Provider.SnowflakeProviderModel.Database (datasource, null);
                    string serverName = null;
                    // The host wins over the account when present, and the database prefix is
                    // added only when it is non-empty.
                    if (!CPStringUtility.IsNullOrEmpty (host)) {
                        serverName = host;
                    }
                    else {
                        serverName = account;
                    }
                    if (!CPStringUtility.IsNullOrEmpty (db)) {
                        return db + " @ " + serverName;
                    }
                    return serverName;
                }
                else {
                    // Check metadata
                    var metadata = DatasourceUIMetadataRegistry.Instance (contextId).GetMetadataForProvider (datasource.Provider);
                    // metadata is used without a null check, so the provider must be registered; a
                    // null DataSourceSelectorSubtitle falls through to Description.
                    if (metadata.ProviderModel != null) {
                        var details = metadata.ProviderModel.DataSourceSelectorSubtitle (datasource);
                        if (details != null) {
                            return details;
                        }
                    }
                }
            }
            // Fallback for the branches above that found nothing to show.
            if (datasource != null) {
                return datasource.Description;
            }
            return "";
        }

        /// <summary>
        /// Makes one copy of datasource per distinct database value found on the widgets that use
        /// it, reading the name from each widget's data source item under dsItemPropertyName.
        /// Copies are deduplicated by unique identifier, so two widgets on the same database yield
        /// one copy. The cast to DataSource throws for other subclasses, and an item without the
        /// property yields a copy whose description and property are null.
        /// </summary>
        public static CPList CreateDataSourcesWithDatabase (BaseDataSource datasource, IDashboardDocument dashboard, string dsItemPropertyName) {
            var allDataSources = new CPList ();
            var dbMap = new CPDictionary ();
            for (int i = 0; i < dashboard.Widgets.Count; i++) {
                var widget = (Widget)dashboard.Widgets [i];
                // Only widgets whose item points at this source's Id take part; widgets without a
                // data source item are skipped.
                if (widget.DataSpec.DataSourceItem != null && datasource.Id == widget.DataSpec.DataSourceItem.DataSourceId) {
                    var dbName = (string)(widget.DataSpec.DataSourceItem.Properties.GetObjectValue (dsItemPropertyName));
                    var newDs = new DataSource ((DataSource)datasource);
                    newDs.Description = dbName;
                    newDs.Properties.SetObjectValue (dsItemPropertyName, dbName);
                    var lookupKey = newDs.GetNonCanonicalUniqueDataSourceIdentifier ();
                    if (!dbMap.ContainsKey (lookupKey)) {
                        dbMap [lookupKey] = true;
                        allDataSources.Add (newDs);
                    }
                }
            }
            return allDataSources;
        }

        public static BaseDataSource FindDataSourceById (IDashboardDocument dashboard, string dataSourceId) {
            return dashboard.DataSources.GetDataSource (dataSourceId);
        }

        /// <summary>
        /// Lists the data sources a dashboard already uses as RPExistingProvider entries. The first
        /// pass walks the data source items in use, keeping those with a resource item or a
        /// SharePoint, BigQuery, data-world, in-memory, Azure Analysis Services or subsite-capable
        /// provider, deduplicated by item identifier. The second pass adds the remaining dashboard
        /// sources that are not file or cloud-storage providers, skips any already listed by Id,
        /// and fans database-less relational sources out per database.
        /// </summary>
        public static CPList GetExistingDatasources (string contextId, IDashboardDocument dashboard) {
            CPList result = new CPList ();
            if (dashboard != null) {
                CPDictionary addedDataSources = new CPDictionary ();
                var existingDataSourceItems = (CPList)dashboard.GetAllDataSourceItems (false, true);
                for (int j = existingDataSourceItems.Count, i = 0; i < j; ++i) {
                    BaseDataSourceItem dataSourceItem = (BaseDataSourceItem)existingDataSourceItems [i];
                    var dataSource = FindDataSourceById (dashboard, dataSourceItem.DataSourceId);
                    if (dataSourceItem.ResourceItem == null && (dataSource.Provider != ProviderKeys.SharepointProviderKey) 
                            && (dataSource.Provider != ProviderKeys.BigQueryProviderKey) && (dataSource.Provider != ProviderKeys.DataDotWorldProviderKey) 
                            && (dataSource.Provider != ProviderKeys.InMemoryProviderKey) && (dataSource.Provider != ProviderKeys.AzureAnalysisServicesKey) && !Infragistics.RP.DatasourceUIMetadataRegistry.Instance(contextId).SupportsSubsites(dataSource.Provider)) {
                        continue;
                    }
                    // With a resource item, the resource item supplies the lookup key, so items
                    // sharing one resource appear once.
                    BaseDataSourceItem usedInfo = dataSourceItem.ResourceItem == null ? dataSourceItem : dataSourceItem.ResourceItem;
                    var lookupKey = usedInfo.GetNonCanonicalUniqueDataSourceItemIdentifier ();
                    if (addedDataSources.ContainsKey (lookupKey)) {
                        continue;
                    }
                    // resourceSource is looked up only when there is a resource item; otherwise it
                    // stays null.
                    BaseDataSource resourceSource = dataSourceItem.ResourceItem == null ? null : FindDataSourceById (dashboard, usedInfo.DataSourceId);
                    if (dataSource != null) {
                        result.Add (new RPExistingProvider (dataSource, resourceSource, dataSourceItem));
                        addedDataSources [lookupKey] = true;
                    }
                }

                for (int i = 0; i < dashboard.DataSources.Count; i++) {
                    var datasource = (BaseDataSource)dashboard.DataSources [i];
                    var provider = datasource.Provider;
                    // The excluded providers are the file and cloud-storage kinds plus those the
                    // first pass already lists per item.
                    if (provider == ProviderKeys.ExcelProviderKey || provider == ProviderKeys.GoogleSheetProviderKey || provider == ProviderKeys.CSVProviderKey || provider == ProviderKeys.LocalFileProviderKey || provider == ProviderKeys.BoxProviderKey || provider == ProviderKeys.DropboxProviderKey || provider == ProviderKeys.GoogleDriveProviderKey || provider == ProviderKeys.OneDriveProviderKey || provider == ProviderKeys.SharepointProviderKey
                        || provider == ProviderKeys.BigQueryProviderKey || provider == ProviderKeys.DataDotWorldProviderKey || provider == ProviderKeys.AzureAnalysisServicesKey || Infragistics.RP.DatasourceUIMetadataRegistry.Instance(contextId).SupportsSubsites(provider)) {
                        // excluded
                        continue;
                    }
                    // is it already in the list?
                    bool exists = true;
                    // exists stays true only when no entry already listed has this Id; a hit
                    // clears it and ends the search.
                    for (int j = 0; j < result.Count; j++) {
                        var p = (RPExistingProvider)result [j];
                        if (p.DataSource.Id.Equals (datasource.Id)) {
                            exists = false;
                            break;
                        }
                    }
                    if (exists) {
                        // Same database fan-out as ImportDataSource: a server-level source without
                        // a database is replaced by one entry per database its widgets use, and by
                        // no entry when no widget uses it.
                        if (datasource.Provider == ProviderKeys.SQLServerProviderKey || datasource.Provider == ProviderKeys.MySQLProviderKey || datasource.Provider == ProviderKeys.PostgresProviderKey || datasource.Provider == ProviderKeys.SybaseProviderKey || datasource.Provider == ProviderKeys.OracleProviderKey || datasource.Provider == ProviderKeys.SSASProviderKey || datasource.Provider == ProviderKeys.AzureSQLProviderKey || datasource.Provider == ProviderKeys.AzureSynapseProviderKey || datasource.Provider == ProviderKeys.RedshiftProviderKey) {
                            if (!datasource.Properties.ContainsKey (EngineConstants.DatabasePropertyName)) {
                                var dss = CreateDataSourcesWithDatabase (datasource, dashboard, datasource.Provider == ProviderKeys.SSASProviderKey ? "Catalog" : EngineConstants.DatabasePropertyName);
                                for (int k = 0; k < dss.Count; k++) {
                                    var dataSourceWithDB = (BaseDataSource)dss [k];
                                    result.Add (new RPExistingProvider (dataSourceWithDB, null, null));
                                }
                                continue;
                            }
                        }

                        result.Add (new RPExistingProvider (datasource, null, null));
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Converts the type to a provider key first, so types that map to the same key, such as
        /// OneDrivePersonal and OneDrive, give the same answer.
        /// </summary>
        public static bool IsCloudProvider(string contextId, CloudProviderType cloudProviderType) {
            return IsCloudProvider(GetProviderFromCloudProviderType(contextId, cloudProviderType));
        }

        /// <summary>
        /// Only the four file-storage keys count; every other key, including other OAuth providers,
        /// returns false.
        /// </summary>
        public static bool IsCloudProvider (string provider) {
            return provider == ProviderKeys.OneDriveProviderKey || provider == ProviderKeys.GoogleDriveProviderKey || provider == ProviderKeys.DropboxProviderKey || provider == ProviderKeys.BoxProviderKey;
        }

        public static bool IsCloudProviderDatasource(BaseDataSource ds) {
            if (ds == null) return false;
            return IsCloudProvider(ds.Provider);
        }

        public static bool IsXmlaCompatibleProvider (string contextId, string provider) {
            return IsAnalysisServicesProvider (provider) || IsXmlaPretenderProvider (contextId, provider);
        }

        /// <summary>
        /// GoogleAdsProviderKey is accepted without a registry lookup; for any other key the
        /// registry metadata is used without a null check, so the key must be registered.
        /// </summary>
        public static bool IsXmlaPretenderProvider (string contextId, string provider) {
            return provider == ProviderKeys.GoogleAdsProviderKey || Infragistics.RP.DatasourceUIMetadataRegistry.Instance(contextId).GetMetadataForProvider(provider).IsXmlaPretenderProvider;

        }

        /// <summary>
        /// True only for SSASProviderKey and AzureAnalysisServicesKey.
        /// </summary>
        public static bool IsAnalysisServicesProvider (string provider) {
            return provider == ProviderKeys.SSASProviderKey || provider == ProviderKeys.AzureAnalysisServicesKey;
        }
    }
}
