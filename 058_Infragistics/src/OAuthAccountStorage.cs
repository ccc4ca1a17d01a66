/*
 * Keeps the OAuth account entries for a context in a list held by one shared container provider,
 * and mirrors each change to the server. Every method reads or edits that list inside Lock; each
 * list entry is a JSON dictionary, wrapped in a ProviderGenericOAuth to read its fields. Server
 * writes go through UpsertProvider outside the lock, and send a fresh container holding only the
 * changed entries, or delete markers whose identifier is DELETE_PREFIX plus the old identifier.
 * Save, Associate and UpdateTokenState change the local list only in the success callback, while
 * RemoveOAuthProvider removes the local entry before sending.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// Implements accounts storage for OAuth providers in a generic way:
    /// The idea is to store all kind of OAuth providers data in our server
    /// inside a generic PROVIDER_REPORTPLUS resource with a JSON property
    /// named OAuthProviders that is a list of ProviderGenericOAuth objects.
    /// </summary>
    public class OAuthAccountStorage : IOAuthAccountStorage
    {
        /// <summary>
        /// Runs every upsert request built by UpsertProvider; one manager exists per storage
        /// instance.
        /// </summary>
        private SimpleRequestManager _reqManager;

        public OAuthAccountStorage()
        {
            _reqManager = new SimpleRequestManager();
        }

        /// <summary>
        /// Adds or replaces the entry for oauthProvider.AccountId. The sent container holds the new
        /// entry plus, when an entry with that AccountId already exists, a delete marker for the
        /// old entry's identifier.
        /// </summary>
        public void SaveOAuthProvider(string contextId, ProviderGenericOAuth oauthProvider, ExecutionBlock completed, ExecutionBlock error)
        {
            var providerToUpsert = new ProviderReportPlus();
            string providerToDeleteIdentifier = null;
            this.Lock(delegate () {
                var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
                providerToUpsert.Identifier = reportPlusProvider.Identifier;
                providerToUpsert.OAuthProviders = new CPList();
                providerToUpsert.OAuthProviders.Add(oauthProvider.JSONObject);
                for (int i = 0; i < reportPlusProvider.OAuthProviders.Count; i++)
                {
                    object obj = reportPlusProvider.OAuthProviders[i];
                    Dictionary<string, object> json2 = (Dictionary<string, object>)obj;
                    ProviderGenericOAuth item = new ProviderGenericOAuth(contextId, new CPJSONObject(json2));
                    // Only the first entry whose AccountId matches is replaced, because the break
                    // ends the search there.
                    if (item.AccountId == oauthProvider.AccountId)
                    {
                        providerToDeleteIdentifier = item.Identifier;
                        ProviderGenericOAuth toDelete = new ProviderGenericOAuth();
                        // The marker is an otherwise empty entry, so only its prefixed identifier
                        // is sent.
                        toDelete.Identifier = ActivityTrackingBackingStore.DELETE_PREFIX + providerToDeleteIdentifier;
                        providerToUpsert.OAuthProviders.Add(toDelete.JSONObject);
                        break;
                    }
                }
            });
            // The local list changes only after the server accepts the upsert; on failure, error
            // is passed straight to the request and nothing local is touched.
            this.UpsertProvider(contextId, providerToUpsert, new ExecutionBlock(delegate () {
                this.Lock(delegate () {
                    // The callback runs later in a separate locked section, so the container is
                    // resolved again here.
                    var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
                    if (providerToDeleteIdentifier != null)
                    {
                        for (int i = 0; i < reportPlusProvider.OAuthProviders.Count; i++)
                        {
                            object obj = reportPlusProvider.OAuthProviders[i];
                            Dictionary<string, object> json = (Dictionary<string, object>)obj;
                            ProviderGenericOAuth item = new ProviderGenericOAuth(contextId, new CPJSONObject(json));
                            if (item.Identifier == providerToDeleteIdentifier)
                            {
                                reportPlusProvider.OAuthProviders.RemoveAt(i);
                                break;
                            }
                        }
                    }
                    // The new entry is appended, so saving an existing account removes its old
                    // entry and moves it to the end of the list.
                    reportPlusProvider.OAuthProviders.Add(oauthProvider.JSONObject);
                });
                if (completed != null)
                {
                    completed();
                }
            }), error);
        }

        /// <summary>
        /// Links a data source to the account with accountId, taking it off any other account that
        /// held it. An unknown account reports an error. A data source already on this account
        /// calls completed without a request. Otherwise both touched accounts' id lists are sent
        /// and then replayed on the stored entries once the request succeeds.
        /// </summary>
        public void Associate(string contextId, string accountId, BaseDataSource dataSource, ExecutionBlock completed,
                DataLayerErrorBlock errorBlock)
        {
            bool dsFound = false;
            ProviderReportPlus providerToUpsert = null;
            ProviderGenericOAuth associated = null;
            ProviderGenericOAuth disassociated = null;
            string associatedIdent = null;
            this.Lock(delegate () {
                // dsFound is set only after this lookup finds the account; if it stays false, the
                // error path below runs.
                ProviderGenericOAuth newOAuthProvider = this.GetOAuthProviderInternal(contextId, accountId);
                if (newOAuthProvider == null)
                {
                    return;
                }
                dsFound = true;
                // Data sources are keyed by their non-canonical unique identifier, the same string
                // kept in each entry's AssociatedDataSourceIds.
                string ident = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(dataSource);
                ProviderGenericOAuth oldOAuthProvider = this.GetOAuthProviderForDataSourceInternal(contextId, dataSource);
                if (oldOAuthProvider != null)
                {
                    // Already linked to this account: providerToUpsert stays null, so the method
                    // completes without a server call.
                    if (oldOAuthProvider.AccountId == accountId)
                    {
                        return;
                    }
                    oldOAuthProvider.RemoveDataSourceAssociation(ident);
                }
                providerToUpsert = new ProviderReportPlus();
                newOAuthProvider.AssociateDataSourceId(ident);
                associated = newOAuthProvider;
                disassociated = oldOAuthProvider;
                associatedIdent = ident;
                providerToUpsert.Identifier = this.GetOrCreateReportPlusProvider(contextId).Identifier;
                providerToUpsert.OAuthProviders = new CPList();
                // Each sent entry holds only Identifier and AssociatedDataSourceIds, taken from
                // the wrappers edited just above.
                ProviderGenericOAuth oauthToUpser = new ProviderGenericOAuth();
                oauthToUpser.Identifier = newOAuthProvider.Identifier;
                oauthToUpser.AssociatedDataSourceIds = newOAuthProvider.AssociatedDataSourceIds;
                providerToUpsert.OAuthProviders.Add(oauthToUpser.JSONObject);
                if (oldOAuthProvider != null)
                {
                    ProviderGenericOAuth oldAccountUpserted = new ProviderGenericOAuth();
                    oldAccountUpserted.Identifier = oldOAuthProvider.Identifier;
                    oldAccountUpserted.AssociatedDataSourceIds = oldOAuthProvider.AssociatedDataSourceIds;
                    providerToUpsert.OAuthProviders.Add(oldAccountUpserted.JSONObject);
                }
            });
            // Both the error and the send happen after the lock is released.
            if (!dsFound)
            {
                errorBlock(new ReportPlusError("Couldn't find the dataSource to associate"));
                return;
            }
            if (providerToUpsert != null)
            {
                // On success, the same association change is replayed on the stored entries under
                // the lock, and then completed runs; any request failure reaches errorBlock as an
                // error object with a fixed message.
                this.UpsertProvider(contextId, providerToUpsert, new ExecutionBlock(delegate () {
                    this.Lock(delegate () {
                        this.UpdateStoredOAuthProvider(contextId, associated.Identifier, delegate (ProviderGenericOAuth item) {
                            item.AssociateDataSourceId(associatedIdent);
                        });
                        if (disassociated != null)
                        {
                            this.UpdateStoredOAuthProvider(contextId, disassociated.Identifier, delegate (ProviderGenericOAuth item) {
                                item.RemoveDataSourceAssociation(associatedIdent);
                            });
                        }
                    });
                    if (completed != null)
                    {
                        completed();
                    }
                }), new ExecutionBlock(delegate () {
                    errorBlock(new ReportPlusError("Unable to update account association"));
                }));
                return;
            }
            // Reached only when the data source was already on this account.
            completed();
        }

        /// <summary>
        /// Removes the first entry with a matching AccountId from the local list, then sends a
        /// delete marker for it. If no entry matches, nothing is sent and completed is called
        /// directly.
        /// </summary>
        public void RemoveOAuthProvider(string contextId, string accountId, ExecutionBlock completed, ExecutionBlock error)
        {
            ProviderReportPlus providerToUpsert = null;
            this.Lock(delegate () {
                string identifierToRemove = null;
                var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
                for (int i = 0; i < reportPlusProvider.OAuthProviders.Count; i++)
                {
                    object obj = reportPlusProvider.OAuthProviders[i];
                    Dictionary<string, object> json = (Dictionary<string, object>)obj;
                    ProviderGenericOAuth item = new ProviderGenericOAuth(contextId, new CPJSONObject(json));
                    if (item.AccountId == accountId)
                    {
                        // The local entry is removed here, before the request is sent, and the
                        // error callback does not restore it.
                        reportPlusProvider.OAuthProviders.RemoveAt(i);
                        identifierToRemove = item.Identifier;
                        break;
                    }
                }
                if (identifierToRemove != null)
                {
                    ProviderGenericOAuth oauthToDelete = new ProviderGenericOAuth();
                    oauthToDelete.Identifier = ActivityTrackingBackingStore.DELETE_PREFIX + identifierToRemove;
                    providerToUpsert = new ProviderReportPlus();
                    providerToUpsert.Identifier = reportPlusProvider.Identifier;
                    providerToUpsert.OAuthProviders = new CPList();
                    providerToUpsert.OAuthProviders.Add(oauthToDelete.JSONObject);
                }
            });
            if (providerToUpsert != null)
            {
                this.UpsertProvider(contextId, providerToUpsert, completed, error);
                return;
            }
            if (completed != null)
            {
                completed();
            }
        }

        /// <summary>
        /// Locked wrapper around GetOAuthProviderInternal; it returns null when no entry has this
        /// accountId.
        /// </summary>
        public ProviderGenericOAuth GetOAuthProvider(string contextId, string accountId)
        {
            ProviderGenericOAuth res = null;
            this.Lock(delegate () {
                res = this.GetOAuthProviderInternal(contextId, accountId);
            });
            return res;
        }

        /// <summary>
        /// Scans the list in order and returns a new wrapper over the first entry whose AccountId
        /// matches. Both callers shown call it from inside Lock.
        /// </summary>
        private ProviderGenericOAuth GetOAuthProviderInternal(string contextId, string accountId)
        {
            var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
            for (int i = 0; i < reportPlusProvider.OAuthProviders.Count; i++)
            {
                object obj = reportPlusProvider.OAuthProviders[i];
                Dictionary<string, object> json = (Dictionary<string, object>)obj;
                ProviderGenericOAuth item = new ProviderGenericOAuth(contextId, new CPJSONObject(json));
                if (item.AccountId == accountId)
                {
                    return item;
                }
            }
            return null;
        }

        public ProviderGenericOAuth GetOAuthProviderForDataSource(string contextId, BaseDataSource ds)
        {
            ProviderGenericOAuth res = null;
            this.Lock(delegate () {
                res = this.GetOAuthProviderForDataSourceInternal(contextId, ds);
            });
            return res;
        }

        /// <summary>
        /// Returns the first entry whose AssociatedDataSourceIds contains the data source's
        /// identifier, so if several entries list it, the earliest in the list wins.
        /// </summary>
        private ProviderGenericOAuth GetOAuthProviderForDataSourceInternal(string contextId, BaseDataSource ds)
        {
            string dataSourceId = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(ds);
            ProviderReportPlus reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
            if (reportPlusProvider == null)
            {
                return null;
            }
            for (int i = 0; i < reportPlusProvider.OAuthProviders.Count; i++)
            {
                object obj = reportPlusProvider.OAuthProviders[i];
                Dictionary<string, object> json = (Dictionary<string, object>)obj;
                ProviderGenericOAuth item = new ProviderGenericOAuth(contextId, new CPJSONObject(json));
                if (item.AssociatedDataSourceIds.Contains(dataSourceId))
                {
                    return item;
                }
            }
            return null;
        }

        /// <summary>
        /// Falls back to an empty list when no container is resolved.
        /// </summary>
        private CPList GetAllOAuthProviders(string contextId)
        {
            var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
            if (reportPlusProvider != null)
            {
                return reportPlusProvider.OAuthProviders;
            }
            return new CPList();
        }

        /// <summary>
        /// Builds one OAuthAccountMetadata per stored entry, in list order, under the lock; an
        /// empty store gives an empty list.
        /// </summary>
        public CPList GetAllOAuthAccountMetadata(string contextId)
        {
            CPList result = new CPList();
            this.Lock(delegate () {
                CPList providers = this.GetAllOAuthProviders(contextId);
                for (int i = 0; i < providers.Count; i++)
                {
                    object obj = providers[i];
                    Dictionary<string, object> json = (Dictionary<string, object>)obj;
                    OAuthAccountMetadata am = OAuthAccountMetadata.FromProviderGenericOAuthJson(contextId, json);
                    result.Add(am);
                }
            });
            return result;
        }

        /// <summary>
        /// Sends the data source id list of the linked account without this data source. With no
        /// linked account, nothing is sent and success is called.
        /// </summary>
        public void DeleteAssociation(string contextId, BaseDataSource dataSource, ExecutionBlock success,
                ObjectBlock error)
        {
            // providerToUpsert starts non-null and is set to null inside the lock when no account
            // holds the data source, which selects the success-only path below.
            ProviderReportPlus providerToUpsert = new ProviderReportPlus();
            this.Lock(delegate () {
                string ident = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(dataSource);
                ProviderGenericOAuth oauthWithAssociation = this.GetOAuthProviderForDataSourceInternal(contextId, dataSource);
                if (oauthWithAssociation == null)
                {
                    providerToUpsert = null;
                    return;
                }
                // Only the identifier and the shortened id list are sent; this method makes no
                // change to the stored local entry, before or after the request.
                oauthWithAssociation.RemoveDataSourceAssociation(ident);
                providerToUpsert.Identifier = this.GetOrCreateReportPlusProvider(contextId).Identifier;
                providerToUpsert.OAuthProviders = new CPList();
                ProviderGenericOAuth oauthToUpsert = new ProviderGenericOAuth();
                oauthToUpsert.Identifier = oauthWithAssociation.Identifier;
                oauthToUpsert.AssociatedDataSourceIds = oauthWithAssociation.AssociatedDataSourceIds;
                providerToUpsert.OAuthProviders.Add(oauthToUpsert.JSONObject);
            });
            if (providerToUpsert == null)
            {
                if (success != null)
                {
                    success();
                }
                return;
            }
            // A failed request reaches error as an error object with a fixed message.
            this.UpsertProvider(contextId, providerToUpsert, success, new ExecutionBlock(delegate () {
                error(new ReportPlusError("Couldn't delete account association."));
            }));
        }

        /// <summary>
        /// Every lookup and edit starts here; the container is resolved through the utility object
        /// for contextId.
        /// </summary>
        private ProviderReportPlus GetOrCreateReportPlusProvider(string contextId)
        {
            return RVUtility.Utility(contextId).ResolveProviderReportPlus();
        }

        /// <summary>
        /// Builds an upsert request for the partial container and hands it to the request manager,
        /// passing completed and error straight to the request.
        /// </summary>
        private void UpsertProvider(string contextId, ProviderBase provider, ExecutionBlock completed, ExecutionBlock error)
        {
            var req = RVUtility.Utility(contextId).CreateUpsertProviderRequest(provider, completed, error);
            this._reqManager.ExecuteAndManage(req);
        }

        /// <summary>
        /// Applies a change to the stored entry with the given identifier. The caller holds the lock.
        /// </summary>
        private void UpdateStoredOAuthProvider(string contextId, string identifier, Action<ProviderGenericOAuth> update)
        {
            // The matching entry is replaced by removing it and appending the updated JSON, so it
            // moves to the end of the list; an unknown identifier changes nothing.
            var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
            for (int i = 0; i < reportPlusProvider.OAuthProviders.Count; i++)
            {
                Dictionary<string, object> json = (Dictionary<string, object>)reportPlusProvider.OAuthProviders[i];
                ProviderGenericOAuth item = new ProviderGenericOAuth(contextId, new CPJSONObject(json));
                if (item.Identifier == identifier)
                {
                    update(item);
                    reportPlusProvider.OAuthProviders.RemoveAt(i);
                    reportPlusProvider.OAuthProviders.Add(item.JSONObject);
                    return;
                }
            }
        }

        /// <summary>
        /// Applies a refreshed token state to the account named by RelatedAccountId and sends the
        /// whole updated entry. It repeats the update on the stored entry once the server accepts
        /// it; a failure is only logged.
        /// </summary>
        public void UpdateTokenState(GenericOAuthTokenState tokenState)
        {
            string contextId = tokenState.ContextId;
            // A missing contextId is logged, and the method goes on with the null value.
            if (contextId == null)
            {
                _logger.Error("UpdateTokenState: no contextId in TokenState");
            }
            ProviderReportPlus providerToUpsert = null;
            string updatedIdentifier = null;
            this.Lock(delegate () {
                // When no account has this id, nothing is sent and no callback runs.
                ProviderGenericOAuth oauth = this.GetOAuthProvider(contextId, tokenState.RelatedAccountId);
                if (oauth != null)
                {
                    oauth.UpdateWithGenericOAuthTokenState(tokenState);
                    updatedIdentifier = oauth.Identifier;
                    var reportPlusProvider = this.GetOrCreateReportPlusProvider(contextId);
                    providerToUpsert = new ProviderReportPlus();
                    providerToUpsert.Identifier = reportPlusProvider.Identifier;
                    providerToUpsert.OAuthProviders = new CPList();
                    // The full entry JSON is sent here, not just selected fields as in the
                    // association updates.
                    providerToUpsert.OAuthProviders.Add(oauth.JSONObject);
                }
            });
            if (providerToUpsert != null)
            {
                this.UpsertProvider(contextId, providerToUpsert, new ExecutionBlock(delegate () {
                    this.Lock(delegate () {
                        this.UpdateStoredOAuthProvider(contextId, updatedIdentifier, delegate (ProviderGenericOAuth item) {
                            item.UpdateWithGenericOAuthTokenState(tokenState);
                        });
                    });
                }), new ExecutionBlock(delegate () {
                    _logger.Error("Error saving refreshed token for account: " + tokenState.RelatedAccountId);
                }));
            }
        }

        /// <summary>
        /// The single object that every locked section of this instance passes to
        /// NativeDataLayerUtility.Lock.
        /// </summary>
        private object _lockObject = new object();

        private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("OAuthAccountStorage");

        /// <summary>
        /// Runs block under _lockObject through NativeDataLayerUtility.Lock.
        /// </summary>
        private void Lock(DataLayerLockBlock block)
        {
            NativeDataLayerUtility.Lock(_lockObject, block);
        }
    }
}
