/*
 * Reads OData entity sets as streamed JSON through the JSONClient base, building one GET request
 * per page. The constructor links the paging strategy back to this client and registers the
 * response keys for the next link and item count as paging info. For each page, CreateRequest lets
 * the strategy add headers and query parameters and possibly replace the path. It then resolves
 * the path against BaseURL or treats it as absolute, and adds $select, $expand and $filter unless
 * a next-link path was returned. The version-specific key and preference names live in resolver
 * subclasses, and the two strategies page either by server next links or by $top/$skip against a
 * total count.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    internal class ODataJSONClient : JSONClient
    {
        private ODataParameterNameResolver ParameterNameResolver { get; set; }
        private string SelectValue { get; set; }
        private string ExpandValue { get; set; }
        private string FilterValue { get; set; }
        private CPDictionary QueryParameters { get; set; }
        private ODataPagingStrategy PagingStrategy { get; set; }
        private ODataJSONOpenTypeAnalyzer OpenTypeAnalyzer { get; set; }

        public ODataJSONClient(string baseUrl,
            string entityUrl,
            ODataParameterNameResolver parameterNameResolver,
            string selectValue,
            string expandValue,
            string filterValue,
            CPDictionary queryParameters,
            ODataJSONOpenTypeAnalyzer openTypeAnalyzer,
            ODataPagingStrategy pagingStrategy,
            int pageSize,
            bool preemptiveAuthentication)
        {
            this.BaseURL = baseUrl;
            this.Path = entityUrl;
            this.ParameterNameResolver = parameterNameResolver;
            this.SelectValue = selectValue;
            this.ExpandValue = expandValue;
            this.FilterValue = filterValue;
            this.QueryParameters = queryParameters;
            this.OpenTypeAnalyzer = openTypeAnalyzer;
            this.PagingStrategy = pagingStrategy;
            // The strategy reads PageSize through this back-reference. Strategies also keep
            // counters, so each client needs its own strategy instance.
            this.PagingStrategy.Client = this;
            this.PageSize = pageSize;
            this.PreemptiveAuthentication = preemptiveAuthentication;
            this.OffsetParameterName = "nextPageLink";
            this.LimitParameterName = "itemsPerPage";
            this.SupportsPropertySelection = true;
            // The resolver's next-link and count keys are collected from the response. The
            // strategy later reads them as pagingInfo. A null key is not added.
            this.JSONKeysForPagingInfo = new CPList();

            if (parameterNameResolver.NextLink != null)
            {
                this.JSONKeysForPagingInfo.Add(parameterNameResolver.NextLink);
            }

            if (parameterNameResolver.ItemsCount != null)
            {
                this.JSONKeysForPagingInfo.Add(parameterNameResolver.ItemsCount);
            }
        }

        public String BaseURL { get; set; }

        public Boolean PreemptiveAuthentication { get; set; }

        public AuthenticationInfo Credentials { get; set; }

        /// <summary>
        /// AuthenticationCredentials become basic-auth credentials, and AuthenticationToken becomes
        /// a generic OAuth provider with its token state. Any other value, including null, sets
        /// neither. The JSON Accept header is added only for the JSON and JSONChunked response
        /// types.
        /// </summary>
        public static HttpRequestBuilder CreateHttpRequestBuilder(
             IDataLayerRequestContext requestContext,
             String baseUrl,
             String path,
             SessionResponseType responseType,
             AuthenticationInfo authenticationInfo,
             CPDictionary queryParameters,
             JsonPushEventHandler jsonPushEventHandler,
             ProcessHeadersBlock headersHandler,
             Boolean preemptive,
             RequestSuccessBlock successBlock,
             RequestErrorBlock errorBlock)
        {
            RQCredentials credentials = null;
            OAuthProvider oauthProvider = null;
            TokenState oauthTokenState = null;

            if (authenticationInfo is AuthenticationCredentials)
            {
                AuthenticationCredentials authenticationCredentials = (AuthenticationCredentials)authenticationInfo;
                credentials = new RQCredentials(authenticationCredentials.User, authenticationCredentials.Password, authenticationCredentials.Domain);
            }
            else if (authenticationInfo is AuthenticationToken)
            {
                AuthenticationToken authenticationToken = (AuthenticationToken)authenticationInfo;
                oauthProvider = ProvidersHelper.CreateGenericOAuthProvider(requestContext.ApplicationContextId, authenticationToken);
                oauthTokenState = authenticationToken.TokenState;
            }

            HttpRequestBuilder httpRequestBuilder = HttpRequestBuilder.Create(oauthProvider, oauthTokenState)
                .SetURL(baseUrl)
                .AppendStringToURL(path)
                .SetHttpMethod(SessionHTTPMethod.GET)
                .SetResponseType(responseType)
                .ExpectJSONAndStreamParse(jsonPushEventHandler)
                .SetBasicAuthCredentials(credentials, preemptive)
                .SetQueryParametersToURL(queryParameters)
                .SetHeadersHandler(headersHandler)
                .SetRequestSuccessBlock(successBlock)
                .SetRequestErrorBlock(errorBlock);

            if (responseType == SessionResponseType.JSON || responseType == SessionResponseType.JSONChunked)
            {
                httpRequestBuilder.SetAccept("application/json");
            }

            return httpRequestBuilder;
        }

        protected override IRequest CreateRequest(IDataLayerRequestContext requestContext,
                    string offset,
                    string path,
                    CPDictionary parameters,
                    JSONPushEventHandlerWithInfo jsonPushEventHandler,
                    RequestSuccessBlock successHandler,
                    RequestErrorBlock errorHandler)
        {
            CPDictionary headers = new CPDictionary();
            CPDictionary queryParameters = new CPDictionary();

            // The strategy can add headers and query parameters. When the offset carries a next
            // link, it returns that link as a replacement path.
            string pagingPath = this.PagingStrategy.Process(offset, headers, queryParameters);

            if (pagingPath != null)
            {
                path = pagingPath;
            }

            string finalBaseURL = null;
            string finalPath = null;

            // Any path not starting with "http" counts as relative. For example, base "svc" and
            // path "Orders" become "svc/" and "Orders". An absolute next link becomes the base URL
            // itself, with an empty path.
            if (this.IsRelativePath(path))
            {
                finalBaseURL = this.CanonicalizeBaseUrl(this.BaseURL);
                finalPath = path;
            }
            else
            {
                finalBaseURL = path;
                finalPath = "";
            }

            // A next-link URL is used exactly as returned. The $top/$skip strategy returns no
            // path, so its requests still get select, expand, filter and the extra parameters.
            if (pagingPath == null)
            {
                this.AddQueryParameters(queryParameters);
            }

            // When an open-type analyzer is set, it becomes the stream handler instead of the
            // handler passed in.
            JsonPushEventHandler openTypeAnalyzer = this.OpenTypeAnalyzer;

            if (openTypeAnalyzer == null)
            {
                openTypeAnalyzer = jsonPushEventHandler;
            }

            HttpRequestBuilder httpRequestBuilder = CreateHttpRequestBuilder(
                requestContext,
                finalBaseURL,
                finalPath,
                SessionResponseType.JSONChunked,
                this.Credentials,
                queryParameters,
                openTypeAnalyzer,
                null,
                this.PreemptiveAuthentication,
                successHandler,
                errorHandler);

            // Headers from the paging strategy, such as Prefer, are added after the builder is
            // created.
            CPList headerKeys = NativeDictionaryUtility.GetKeys(headers);

            for (int i = 0; i < headerKeys.Count; i++)
            {
                string key = (string)headerKeys[i];
                httpRequestBuilder.AddHeader(key, (string)headers[key]);
            }

            return httpRequestBuilder.Build();
        }

        /// <summary>
        /// Adds the trailing slash so a relative path appends as a new segment.
        /// </summary>
        private string CanonicalizeBaseUrl(string url)
        {
            if (!url.EndsWith("/"))
            {
                url += "/";
            }
            return url;
        }

        private Boolean IsRelativePath(string path)
        {
            return !path.StartsWith("http");
        }

        /// <summary>
        /// Explicit options are written first, then all entries of QueryParameters are added to the
        /// same dictionary, which may already hold paging parameters from the strategy.
        /// </summary>
        private void AddQueryParameters(CPDictionary parameters)
        {
            if (this.SelectValue != null)
            {
                parameters["$select"] = this.SelectValue;
            }

            if (this.ExpandValue != null)
            {
                parameters["$expand"] = this.ExpandValue;
            }

            if (this.FilterValue != null)
            {
                parameters["$filter"] = this.FilterValue;
            }

            parameters.AddAll(this.QueryParameters);
        }

        /// <summary>
        /// The strategy alone decides the next offset from the paging info and the last page's row
        /// count; a null result means there is no further page.
        /// </summary>
        protected override String GetNextPageParameter(CPDictionary pagingInfo, int lastPageRowCount, int rowCountSoFar)
        {
            return PagingStrategy.GetNextPageParameter(pagingInfo, lastPageRowCount);
        }
    }

    /// <summary>
    /// Supplies the names that differ between OData versions: the Prefer max-page-size preference
    /// and the next-link and count keys in the response.
    /// </summary>
    internal abstract class ODataParameterNameResolver
    {
        public abstract String MaxPageSize { get; }

        public abstract String NextLink { get; }

        public abstract String ItemsCount { get; }
    }

    internal class ODataParameterNameResolverV3 : ODataParameterNameResolver
    {
        public override String MaxPageSize
        {
            get
            {
                return "maxpagesize";
            }
        }

        public override String NextLink
        {
            get
            {
                return "odata.nextLink";
            }
        }

        public override String ItemsCount
        {
            get
            {
                return "odata.count";
            }
        }
    }

    /// <summary>
    /// V4 names: the response keys carry the "@" prefix and the preference is "odata.maxpagesize".
    /// </summary>
    internal class ODataParameterNameResolverV4 : ODataParameterNameResolver
    {
        public override String MaxPageSize
        {
            get
            {
                return "odata.maxpagesize";
            }
        }

        public override String NextLink
        {
            get
            {
                return "@odata.nextLink";
            }
        }

        public override String ItemsCount
        {
            get
            {
                return "@odata.count";
            }
        }
    }

    /// <summary>
    /// Process is called while each request is built. GetNextPageParameter is called with the
    /// paging info of each page received. Process recognizes offsets in the form that
    /// GetNextPageParameter returns.
    /// </summary>
    internal abstract class ODataPagingStrategy
    {
        [WeakAttribute]
        private ODataJSONClient _client;

        public ODataJSONClient Client
        {
            get
            {
                return this._client;
            }
            set
            {
                this._client = value;
            }
        }

        public abstract string GetNextPageParameter(CPDictionary pagingInfo, int lastPageRowCount);

        public abstract String Process(string offset, CPDictionary queryHeaders, CPDictionary queryParameters);
    }

    internal class ODataPagingNextLinkStrategy : ODataPagingStrategy
    {
        /// <summary>
        /// This marker prefix labels offsets made by this strategy so that Process can tell them
        /// apart and strip them.
        /// </summary>
        private const string TOKEN = "##__ODataPagingNextLinkStrategy__##";

        protected ODataParameterNameResolver ParameterNameResolver { get; set; }

        public ODataPagingNextLinkStrategy(ODataParameterNameResolver parameterNameResolver)
        {
            this.ParameterNameResolver = parameterNameResolver;
        }

        /// <summary>
        /// Continues only when the response carried a next link, returning the marker followed by
        /// that link. Otherwise it returns null and paging stops.
        /// </summary>
        public override string GetNextPageParameter(CPDictionary pagingInfo, int lastPageRowCount)
        {
            if (pagingInfo.ContainsKey(this.ParameterNameResolver.NextLink))
            {
                return ODataPagingNextLinkStrategy.TOKEN + (string)pagingInfo[this.ParameterNameResolver.NextLink];
            }

            return null;
        }

        /// <summary>
        /// When PageSize is positive, sets Prefer on every request, for example
        /// "odata.maxpagesize=100" for V4 with a page size of 100. A marked offset gives back the
        /// bare link as the request path; any other offset gives null.
        /// </summary>
        public override String Process(string offset, CPDictionary queryHeaders, CPDictionary queryParameters)
        {
            if (this.Client.PageSize > 0)
            {
                queryHeaders["Prefer"] = this.ParameterNameResolver.MaxPageSize + "=" + this.Client.PageSize.ToString();
            }

            if (offset != null && NativeStringUtility.StartsWith(offset, ODataPagingNextLinkStrategy.TOKEN))
            {
                return NativeStringUtility.Substring(offset, ODataPagingNextLinkStrategy.TOKEN.Length, offset.Length - ODataPagingNextLinkStrategy.TOKEN.Length);
            }

            return null;
        }
    }

    /// <summary>
    /// Extends next-link paging with $top/$skip paging driven by a total count. It asks for the
    /// count on the first request, then pages by offset whenever no next link arrives. CurrentCount
    /// and TotalCount build up across pages, so an instance serves one pass.
    /// </summary>
    internal class ODataPagingTopStrategy : ODataPagingNextLinkStrategy
    {
        private const string TOKEN = "##__ODataPagingTopStrategy__##";

        private bool IsODataVersion3 { get; set; }
        private int CurrentCount { get; set; }
        private int TotalCount { get; set; }

        public ODataPagingTopStrategy(ODataParameterNameResolver parameterNameResolver, bool isODataVersion3)
            : base(parameterNameResolver)
        {
            this.IsODataVersion3 = isODataVersion3;
            this.CurrentCount = 0;
            // -1 means the total is unknown, which turns off $top/$skip paging.
            this.TotalCount = -1;
        }

        private bool IsTotalCountSupported
        {
            get { return this.TotalCount != -1; }
        }

        public override String GetNextPageParameter(CPDictionary pagingInfo, int lastPageRowCount)
        {
            // The count is read only from the first page, while nothing has been counted. A value
            // that cannot be parsed leaves -1.
            if (this.CurrentCount == 0 && pagingInfo.ContainsKey(this.ParameterNameResolver.ItemsCount))
            {
                string value = (string)pagingInfo[this.ParameterNameResolver.ItemsCount];
                this.TotalCount = NativeStringUtility.ConvertToInt(value, -1);
            }

            // Counted before the decision below, so the comparison includes the page just
            // received.
            this.CurrentCount += lastPageRowCount;

            String result = base.GetNextPageParameter(pagingInfo, lastPageRowCount);

            // A next link takes priority. Otherwise paging continues only while the last page was
            // non-empty and fewer rows than the total have arrived. For example, with total 250
            // and pages of 100, the marker is returned after 100 and 200 rows, and null after 250.
            if (result == null && this.IsTotalCountSupported && lastPageRowCount > 0 && this.CurrentCount < this.TotalCount)
            {
                result = ODataPagingTopStrategy.TOKEN;
            }

            return result;
        }

        public override String Process(string offset, CPDictionary queryHeaders, CPDictionary queryParameters)
        {
            // The base sets the Prefer header and handles next-link offsets. The $top/$skip logic
            // runs only when there is no next-link path and PageSize is positive, so a page size
            // of 0 never requests a count.
            String result = base.Process(offset, queryHeaders, queryParameters);

            if (result == null && this.Client.PageSize > 0)
            {
                // First request: V3 asks for the total with $inlinecount=allpages and V4 with
                // $count=true.
                if (offset == null && this.CurrentCount == 0)
                {
                    if (this.IsODataVersion3)
                    {
                        queryParameters["$inlinecount"] = "allpages";
                    }
                    else
                    {
                        queryParameters["$count"] = "true";
                    }
                }
                else if (offset != null && NativeStringUtility.StartsWith(offset, ODataPagingTopStrategy.TOKEN))
                {
                    // For example, after a first page of 100 rows with PageSize 100, this gives
                    // $top=100 and $skip=100.
                    queryParameters["$top"] = this.Client.PageSize;
                    queryParameters["$skip"] = this.CurrentCount;
                }
            }

            return result;
        }
    }
}
