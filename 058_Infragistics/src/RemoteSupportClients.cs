/*
 * Adapts client interfaces for visualization, credential, data source and data source item
 * operations onto two kinds of backend. LocalVisualizationSupportClient calls an in-process
 * backend object directly. The Remote* clients take a builder from a shared request builder
 * factory, send an HTTP request, and turn the response text into a result in a continuation.
 * RestApiSerializers produces the JSON bodies those remote clients post. The remote clients keep
 * no state of their own beyond the factory they are given.
 */
using System.Collections.Generic;
using System.Threading.Tasks;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk.Data;

namespace Infragistics
{
    /// <summary>
    /// Forwards every visualization query to the in-process backend. Widget, filter, schema and
    /// field-value requests are rebuilt from their own JSON before being sent. The dimension
    /// lookups instead build a request object from their loose arguments. Every backend call passes
    /// null as its second argument.
    /// </summary>
    public class LocalVisualizationSupportClient : IVisualizationSupportClient
    {
        /// <summary>
        /// Receives every call. It is set once in the constructor and never replaced.
        /// </summary>
        private readonly IRevealBackend revealBackend;

        public LocalVisualizationSupportClient(IRevealBackend revealBackend)
        {
            this.revealBackend = revealBackend;
        }

        public Task<Widget> CreateWidget(CreateWidgetRequest request)
        {
            // Rebuilds the request from its ToJson output and hands the new instance to the
            // backend, so the caller's object itself is not passed on. Anything ToJson does not
            // carry is absent from what the backend receives.
            request = new CreateWidgetRequest(request.ToJson());
            return revealBackend.CreateWidget(request, null);
        }

        public Task<IDataTableResult> GetDataForWidget(WidgetDataRequest request)
        {
            // Same JSON round trip as CreateWidget before forwarding.
            request = new WidgetDataRequest(request.ToJson());
            return revealBackend.GetDataForWidget(request, null);
        }

        public List<object> GetDeletionDependencies(Widget widget, string name, DashboardElementType type)
        {
            // Unlike the other members this one is synchronous and passes the widget straight
            // through without rebuilding anything.
            return revealBackend.GetDeletionDependencies(widget, name, type);
        }

        public Task<List<XmlaDimensionElement>> GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, System.DateTime? schemaVersion, XmlaDimensionElement element)
        {
            // Wraps the loose arguments into a request object. schemaVersion is a nullable
            // DateTime, so null is accepted and forwarded as is.
            XmlaEditorElementPathRequest request = new XmlaEditorElementPathRequest(ds, dsItem, schemaVersion, element);
            return revealBackend.GetXmlaDimensionElementPath(request, null);
        }

        public Task<List<XmlaDimension>> GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion)
        {
            BaseXmlaEditorRequest request = new BaseXmlaEditorRequest(dataSource, dataSourceItem, schemaVersion);
            return revealBackend.GetDimensions(request, null);
        }

        public Task<GlobalFilterValuesResult> GetGlobalFilterData(GlobalFilterDataRequest request)
        {
            // Same JSON round trip as CreateWidget.
            request = new GlobalFilterDataRequest(request.ToJson());
            return revealBackend.GetGlobalFilterData(request, null);
        }

        public Task<List<XmlaHierarchy>> GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, string elementUniqueName)
        {
            XmlaEditorHierarchiesRequest request = new XmlaEditorHierarchiesRequest(dataSource, dataSourceItem, schemaVersion, elementUniqueName);
            return revealBackend.GetXmlaHierarchies(request, null);
        }

        public Task<List<XmlaHierarchyLevel>> GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, string elementUniqueName)
        {
            XmlaEditorHierarchyLevelsRequest request = new XmlaEditorHierarchyLevelsRequest(dataSource, dataSourceItem, schemaVersion, elementUniqueName);
            return revealBackend.GetXmlaHierarchyLevels(request, null);
        }

        public Task<List<XmlaMeasure>> GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, System.DateTime? schemaVersion)
        {
            // The measures request's fourth argument is null here, whereas the hierarchy, level
            // and set lookups pass the caller's elementUniqueName in that position.
            XmlaEditorMeasuresRequest request = new XmlaEditorMeasuresRequest(ds, dsItem, schemaVersion, null);
            return revealBackend.GetMeasures(request, null);
        }

        public Task<ValuesResult> GetQuickFilterData(QuickFilterDataRequest request)
        {
            // Same JSON round trip as CreateWidget.
            request = new QuickFilterDataRequest(request.ToJson());
            return revealBackend.GetQuickFilterData(request, null);
        }

        public Task<List<Field>> GetSchema(ProviderSchemaRequest request)
        {
            // Same JSON round trip; the result is the list of fields the backend reports.
            request = new ProviderSchemaRequest(request.ToJson());
            return revealBackend.GetSchema(request, null);
        }

        public Task<List<XmlaSet>> GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, string elementUniqueName)
        {
            XmlaEditorSetsRequest request = new XmlaEditorSetsRequest(dataSource, dataSourceItem, schemaVersion, elementUniqueName);
            return revealBackend.GetXmlaSets(request, null);
        }

        public Task<ValuesResult> GetWidgetFieldValues(WidgetFieldDataRequest request)
        {
            // Same JSON round trip as CreateWidget.
            request = new WidgetFieldDataRequest(request.ToJson());
            return revealBackend.GetWidgetFieldValues(request, null);
        }

        public Task<Dictionary<string, object>> SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm)
        {
            // Both flags and the search term travel in one request, and the result is a
            // string-keyed dictionary rather than a typed list.
            XmlaEditorSearchRequest request = new XmlaEditorSearchRequest(dataSource, dataSourceItem, schemaVersion, showLevels, showSets, searchTerm);
            return revealBackend.SearchXmlaDimensionElements(request, null);
        }
    }

    /// <summary>
    /// Talks to the credentials endpoints over HTTP, with each method appending its own path to the
    /// factory's credentials builder, for example "associate" or "oauth/authorizationUrl".
    /// TaskScheduler.FromCurrentSynchronizationContext throws InvalidOperationException on a thread
    /// with no synchronization context, so these methods must be called from a thread that has one.
    /// The continuations then run back on that context.
    /// </summary>
    public class RemoteCredentialManagerClient : ICredentialManagerClient
    {
        private readonly BackendClientRequestBuilderFactory rbFactory;

        public RemoteCredentialManagerClient(BackendClientRequestBuilderFactory rbFactory)
        {
            this.rbFactory = rbFactory;
        }

        /// <summary>
        /// Called once per request, so each method starts its chain from a builder supplied by the
        /// factory rather than from one kept in a field.
        /// </summary>
        private HttpRequestBuilder2 RequestBuilder()
        {
            return this.rbFactory.CredentialsRequestBuilder();
        }

        public Task AssociateCredential(string credentialsId, string dataSourceId)
        {
            // Posts both ids to "associate". The continuation reads the "id" field, but the
            // method's return type is the non-generic Task, so callers awaiting it through this
            // signature only observe completion.
            return RequestBuilder()
                .AppendStringToUrl("associate")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeAssociateCredentialsRequest(credentialsId, dataSourceId))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    // The explicit cast turns a null id into null, while a non-string value throws
                    // InvalidCastException inside the continuation.
                    return (string)NativeDataLayerUtility.ParseJson(response.ResponseText)["id"];
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<string> CreateOAuthCredential(string providerKey, string finalUrl, string redirectUri)
        {
            // Posts to "oauth" and returns the "id" of the credential the server creates for the
            // provider.
            return RequestBuilder()
                .AppendStringToUrl("oauth")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeCreateOAuthCredentialsRequest(providerKey, finalUrl, redirectUri))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return (string)NativeDataLayerUtility.ParseJson(response.ResponseText)["id"];
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<LabelIdentifierPair> GetCredential(string credentialsId)
        {
            // The credentials id is appended as the last path segment with no keyword before it,
            // so a single credential is fetched by GET on base/credentialsId.
            return RequestBuilder()
                .AppendStringToUrl(credentialsId)
                .SetMethod("GET")
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return RestApiDeserializers.DeserializeGetCredentialsInfoResponse(response.ResponseText);
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<List<LabelIdentifierPair>> GetFilteredCredentials(CredentialsFilter credentialsFilter)
        {
            // Filtering happens on the server: the filter is posted to "query" and the reply is
            // read as a list of label/identifier pairs.
            return RequestBuilder()
                .AppendStringToUrl("query")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeCredentialsFilter(credentialsFilter))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return RestApiDeserializers.DeserializeLabelIdentifierPairList(response.ResponseText);
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<string> GetOAuthAuthorizationUrl(string providerKey, string redirectUri)
        {
            // The provider key and redirect URI go in the query string rather than in a body.
            return RequestBuilder()
                .AppendStringToUrl("oauth/authorizationUrl")
                .AddQueryParameter("providerKey", providerKey)
                .AddQueryParameter("redirectUri", redirectUri)
                .SetMethod("GET")
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    // The response body is returned verbatim as the URL, with no JSON parsing,
                    // unlike the id-returning calls.
                    return response.ResponseText;
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<string> SaveCredential(Credential credentials)
        {
            // No path segment is appended, so saving posts straight to the credentials base URL.
            // The new credential's id comes back in the "id" field.
            return RequestBuilder()
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeCredentials(credentials))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return (string)NativeDataLayerUtility.ParseJson(response.ResponseText)["id"];
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }
    }

    /// <summary>
    /// Browses data source metadata by posting JSON bodies to the dashboard builder's
    /// editor/datasource endpoints and parsing the reply text. The synchronization context rule
    /// described for the credentials client applies here too.
    /// </summary>
    public class RemoteDataSourceBrowserSupportClient : IDataSourceBrowserSupportClient
    {
        private readonly BackendClientRequestBuilderFactory rbFactory;

        public RemoteDataSourceBrowserSupportClient(BackendClientRequestBuilderFactory rbFactory)
        {
            this.rbFactory = rbFactory;
        }

        public Task<List<PropertyDescriptor>> GetParameters(string dataSourceId, BaseDataSourceItem dsi)
        {
            throw new System.Exception("not implemented");
        }

        public Task<ProviderMetadata> GetProviderMetadata(string providerKey)
        {
            // The provider key travels in the body, under "providerName", rather than in the URL.
            return rbFactory.DashboardRequestBuilder()
                .AppendStringToUrl("editor/datasource/metadataprovider")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeGetProviderMetadataRequest(providerKey))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return RestApiDeserializers.ParseGetProviderMetadataResponse(response.ResponseText);
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<MetadataItem> GetRoot(string dataSourceId)
        {
            // Only the data source id is passed; the serializer wraps it into a minimal data
            // source object.
            return rbFactory.DashboardRequestBuilder()
                .AppendStringToUrl("editor/datasource/getroot")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeGetRootRequest(dataSourceId))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return RestApiDeserializers.ParseGetRootResponse(response.ResponseText);
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<List<MetadataItem>> GetChildren(string dataSourceId, MetadataItem parent, bool forceRefresh)
        {
            throw new System.Exception("not implemented");
        }
    }

    /// <summary>
    /// Supports editing a data source by posting it with a credentials id to the editor endpoints.
    /// </summary>
    public class RemoteDataSourceEditionSupportClient : IDataSourceEditionSupportClient
    {
        private readonly BackendClientRequestBuilderFactory rbFactory;

        public RemoteDataSourceEditionSupportClient(BackendClientRequestBuilderFactory rbFactory)
        {
            this.rbFactory = rbFactory;
        }

        public Task<List<MetadataItem>> GetAdditionalMetadata(BaseDataSource ds, string credentialsId, string parameter)
        {
            // The caller's parameter is sent under the key "identifier", next to the nested data
            // source and the credentials id.
            return rbFactory.DashboardRequestBuilder()
                .AppendStringToUrl("editor/datasource/getadditionalmetadata")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeGetAdditionalMetadataRequest(ds, credentialsId, parameter))
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return RestApiDeserializers.ParseGetAdditionalMetadataResponse(response.ResponseText);
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        /// <summary>
        /// There is no continuation here: the returned task is the one ExecuteAsync gives back. No
        /// response text is read and FromCurrentSynchronizationContext is never called, so no
        /// synchronization context is required.
        /// </summary>
        public Task VerifyConnection(BaseDataSource ds, string credentialsId)
        {
            return rbFactory.DashboardRequestBuilder()
                .AppendStringToUrl("editor/datasource/verifycredentials")
                .SetMethod("POST")
                .SetBody(RestApiSerializers.SerializeVerifyCredentials(ds, credentialsId))
                .Build()
                .ExecuteAsync();
        }
    }

    /// <summary>
    /// Lists data source items through its own builder from the factory.
    /// </summary>
    public class RemoteDataSourceItemManagerClient : IDataSourceItemManagerClient
    {
        private readonly BackendClientRequestBuilderFactory rbFactory;

        public RemoteDataSourceItemManagerClient(BackendClientRequestBuilderFactory rbFactory)
        {
            this.rbFactory = rbFactory;
        }

        public Task<IEnumerable<DataSourceItemInfo>> GetDataSourceItemsAvailableForSelection()
        {
            // Nothing is appended to the URL, so a plain GET on the items base lists what can be
            // selected.
            return rbFactory.DataSourceItemsRequestBuilder()
                .SetMethod("GET")
                .Build()
                .ExecuteAsync()
                .Then(response =>
                {
                    return RestApiDeserializers.ParseDataSourceItemInfoListResponse(response.ResponseText);
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }
    }

    /// <summary>
    /// Lists and adds data sources. Both methods share one base URL and differ only by HTTP method.
    /// </summary>
    public class RemoteDataSourceManagerClient : IDataSourceManagerClient
    {
        private readonly BackendClientRequestBuilderFactory rbFactory;

        public RemoteDataSourceManagerClient(BackendClientRequestBuilderFactory rbFactory)
        {
            this.rbFactory = rbFactory;
        }

        public Task<IEnumerable<DataSourceInfo>> GetDataSourcesAvailableForSelection()
        {
            // A GET on the data sources base returns the selectable list.
            return rbFactory.DataSourcesRequestBuilder()
                 .SetMethod("GET")
                 .Build()
                 .ExecuteAsync()
                 .Then(response =>
                 {
                     return RestApiDeserializers.ParseDataSourceInfoListResponse(response.ResponseText);
                 }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        public Task<string> AddDataSource(DataSource ds)
        {
            // A POST to the same base adds a data source. The body is the data source's JSON and
            // the server's id is read from "id".
            return rbFactory.DataSourcesRequestBuilder()
                 .SetMethod("POST")
                 .SetBody(RestApiSerializers.SerializeSaveDataSourceRequest(ds))
                 .Build()
                 .ExecuteAsync()
                 .Then(response =>
                 {
                     return (string)NativeDataLayerUtility.ParseJson(response.ResponseText)["id"];
                 }, TaskScheduler.FromCurrentSynchronizationContext());
        }
    }

    /// <summary>
    /// Builds the JSON request bodies for the remote clients. Key names and casing are part of the
    /// wire format. Credentials requests use PascalCase such as "ProviderKey", while editor
    /// requests use camelCase such as "dataSource", so renaming a key changes what the server
    /// receives.
    /// </summary>
    public class RestApiSerializers
    {
        #region Credentials APIs

        internal static string SerializeCredentialsFilter(CredentialsFilter credentialsFilter)
        {
            // Three PascalCase keys carry the provider key and the two include flags.
            CPJSONObject filterJsonObject = new CPJSONObject();
            filterJsonObject.SetValueForKey("ProviderKey", credentialsFilter.ProviderKey);
            filterJsonObject.SetValueForKey("IncludeOAuth", credentialsFilter.IncludeOAuth);
            filterJsonObject.SetValueForKey("IncludeUserPassword", credentialsFilter.IncludeUserPassword);

            return filterJsonObject.ConvertToString();
        }

        #endregion

        internal static string SerializeGetAdditionalMetadataRequest(BaseDataSource ds, string credentialsId, string parameter)
        {
            CPJSONObject jsonObject = new CPJSONObject();

            // The data source's ToJson output is wrapped in a CPJSONObject and nested under
            // "dataSource".
            jsonObject.SetJSONForKey("dataSource", new CPJSONObject(ds.ToJson()));
            jsonObject.SetValueForKey("identifier", parameter);
            jsonObject.SetValueForKey("credentialsId", credentialsId);

            return jsonObject.ConvertToString();
        }

        internal static string SerializeGetProviderMetadataRequest(string providerKey)
        {
            // A one-entry object maps "providerName" to the caller's provider key.
            return NativeDataLayerUtility.SerializeJson(new Dictionary<string, object>
            {
                {"providerName", providerKey}
            });
        }

        internal static string SerializeGetRootRequest(string dataSourceId)
        {
            Dictionary<string, object> jsonObject = new Dictionary<string, object>();
            // The server gets a data source object built from the id alone; every other property
            // keeps DataSource's default.
            BaseDataSource ds = new DataSource { Id = dataSourceId };
            JsonUtility.SaveJsonObject(jsonObject, "dataSource", ds.ToJson());

            // Errors reported to the callback are rethrown through CreateException, so they
            // propagate out of this method to the client call that needed the body.
            return  NativeDataLayerUtility.SerializeToJson(jsonObject, false, e => { throw e.CreateException(); });
        }

        internal static string SerializeVerifyCredentials(BaseDataSource ds, string credentialsId)
        {
            // The credentials id is sent under "accountId" here, unlike the "credentialsId" key in
            // the additional metadata request.
            return NativeDataLayerUtility.SerializeToJson(new Dictionary<string, object>()
            {
                {"dataSource", ds.ToJson()},
                {"accountId", credentialsId}
            }, false, e => { throw e.CreateException(); });
        }

        internal static string SerializeSaveDataSourceRequest(BaseDataSource ds)
        {
            // The body is the data source's own JSON with no wrapper key, unlike the root and
            // verify requests, which nest it under "dataSource".
            return NativeDataLayerUtility.SerializeToJson(ds.ToJson(), false, e => { throw e.CreateException(); });
        }

        internal static string SerializeAssociateCredentialsRequest(string credentialsId, string dataSourceId)
        {
            // PascalCase keys, matching the other credentials endpoints.
            return NativeDataLayerUtility.SerializeJson(new Dictionary<string, object>
            {
                { "CredentialsId", credentialsId },
                { "DataSourceId", dataSourceId }
            });
        }

        internal static string SerializeCredentials(Credential credentials)
        {
            // The credential's JSON shape is left entirely to CredentialsSerializer; this method
            // only turns that object into text.
            return NativeDataLayerUtility.SerializeJson(CredentialsSerializer.ToJsonObject(credentials));
        }

        internal static string SerializeCreateOAuthCredentialsRequest(string providerKey, string finalUrl, string redirectUri)
        {
            // All three arguments are sent as PascalCase keys, including the URL to finish on and
            // the redirect URI.
            return NativeDataLayerUtility.SerializeJson(new Dictionary<string, object>
            {
                { "ProviderKey", providerKey },
                { "FinalUrl", finalUrl },
                { "RedirectUri", redirectUri },
            });
        }
    }
}
