using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer.Providers.JSON
{
    /// <summary>
    /// Abstract CPE class used to load data flattened as specified by a JSONPropertiesMapping.
    /// </summary>
    /// <remarks>
    /// To avoid loading all data in-memory, the JSONClient notifies each row read from the JSON wire format by calling JSONFlattener.HandlePushItem
    /// (asynchronously or not) it is the client's job to make sure each row is handled synchronously (e.g. call the IrSADataLoader.AppendRow right away).
    /// </remarks>
    public abstract class JSONClient
    {
        private SimpleRequestManager _reqManager;

        /// <summary>
        /// Creates the reveal request to be sent.
        /// </summary>
        /// <param name="requestContext">The query context.</param>
        /// <param name="offset">Offset used for the paging.</param>
        /// <param name="path">Request path.</param>
        /// <param name="parameters">The dashboard parameters.</param>
        /// <param name="jsonPushEventHandler">The response handler.</param>
        /// <param name="rsb">The request success block.</param>
        /// <param name="errorHandler">The error handler.</param>
        /// <returns>The custom (non Reveal) request.</returns>
        protected abstract IRequest CreateRequest(IDataLayerRequestContext requestContext, string offset, string path,
            CPDictionary parameters, JSONPushEventHandlerWithInfo jsonPushEventHandler, RequestSuccessBlock rsb, RequestErrorBlock errorHandler);

        /// <summary>
        /// Given a JSON Dictionary of paging information, we need to optionally calculate the next page follow-up's request parameter to continue
        /// to the next page and potentially retrieve it.
        /// </summary>
        /// <param name="pagingInfo">The paging info.</param>
        /// <param name="lastPageRowCount">The last page row count.</param>
        /// <param name="rowCountSoFar">The row count so far.</param>
        /// <returns>The next page key parameter.</returns>
        protected abstract string GetNextPageParameter(CPDictionary pagingInfo, int lastPageRowCount, int rowCountSoFar);

        #region Public Properties

        /// <summary>
        /// Gets or sets the Request path.
        /// </summary>
        public string Path { get; set; }

        /// <summary>
        /// Gets or sets JSON Properties mapping.
        /// </summary>
        public JSONPropertiesMapping PropertiesMapping { get; set; }

        /// <summary>
        /// Gets or sets the security token state used with the requests.
        /// </summary>
        public TokenState TokenState { get; set; }

        /// <summary>
        /// Gets or sets the page size used to split the data load over multiple requests.
        /// </summary>
        public int PageSize { get; set; }

        /// <summary>
        /// Gets or sets the name of the query parameter used to send to run query to the next page.
        /// </summary>
        public string LimitParameterName { get; set; }

        /// <summary>
        /// Gets or sets the named of the attribute in the OData response that specified the offset of the following request.
        /// </summary>
        public string OffsetResultAttributeName { get; set; }

        /// <summary>
        /// Gets or sets the name of the query parameter used to specify the next page offset.
        /// </summary>
        public string OffsetParameterName { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether whether or not we need to pass the properties to read through a query parameter.
        /// </summary>
        public bool SupportsPropertySelection { get; set; }

        /// <summary>
        /// Gets or sets the next page token, if server gave it to us.
        /// This is typically part of the JSON data received, at the top level.
        /// </summary>
        public string NextPageToken { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether or not we need another page.
        /// </summary>
        public string HasMoreResultAttributeName { get; set; }

        /// <summary>
        /// Gets or sets the DateTime format used when parsing dates coming from JSON to output datetime (w/o specificy df= custom format specifier in JSONProperty).
        /// </summary>
        public string DateTimeFormat { get; set; }

        /// <summary>
        /// Gets or sets the DateTime Format used when parsing dates coming from JSON to output date (w/o specificy df= custom format specifier in JSONProperty).
        /// </summary>
        public string DateFormat { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether dates are received from JSON encoded as unix timestamps.
        /// </summary>
        public bool DateIsUnixTimestamp { get; set; }

        public CPList JSONKeysForPagingInfo { get; set; }

        public int IterationDepth { get; set; }

        public CPList IterationPath { get; set; }

        public CPList JSONPathListeners { get; set; }

        public CPDictionary CollectedInfo { get; set; }

        public ILogger Logger { get; set; }

        #endregion
        
        // -------------------------------------------------------------------------------------------------------------

        #region Constructors

        public JSONClient()
        {
            // By default, rows are read one level deep. Dates are parsed as "yyyy-MM-dd HH:mm:ss"
            // for date-time columns and "yyyy-MM-dd" for date columns.
            this.IterationDepth = 1;
            this.DateTimeFormat = "yyyy-MM-dd HH:mm:ss";
            this.DateFormat = "yyyy-MM-dd";
            this._reqManager = new SimpleRequestManager();
        }

        #endregion

        protected string ExecuteReq(Request req)
        {
            return this._reqManager.ExecuteAndManage(req);
        }

        protected void CancelReq(string key)
        {
            this._reqManager.CancelRequest(key);
        }

        private string CreateJSONFlattenerColumnKey(CPList path)
        {
            // Builds a key such as "/a/b" from the path element names, in path order.
            string s = "";
            for (int i = 0; i < path.Count; i++)
            {
                s += "/" + ((JSONPathElement)path[i]).Name;
            }
            return s;
        }

        private CPList CreateJSONFlattenerKeyComponents(JSONProperty prop)
        {
            CPList path = prop.Path;
            CPList pathList = new CPList();
            for (int pi = 0; pi < path.Count; pi++)
            {
                JSONPathElement ppe = (JSONPathElement)path[pi];
                // An ArrayIndex of -1 marks an array element chosen by an attribute name and
                // value, so a matcher follows the name. An array lookup adds the numeric index,
                // plus the attribute name when one is set.
                if (ppe.ArrayIndex == -1)
                {
                    pathList.Add(ppe.Name);
                    pathList.Add(new JSONArraySelectorMatcher(ppe.AttributeName, ppe.AttributeValue));
                }
                else if (ppe.ArrayLookup)
                {
                    pathList.Add(ppe.Name);
                    pathList.Add(ppe.ArrayIndex);
                    if (ppe.AttributeName != null)
                    {
                        pathList.Add(ppe.AttributeName);
                    }
                }
                else
                {
                    pathList.Add(ppe.Name);
                }
            }
            return pathList;
        }

        /// <summary>
        /// Loads the data for an entity.
        /// </summary>
        /// <param name="context">The query context.</param>
        /// <param name="requestContext">The query context.</param>
        /// <param name="parameters">The parameters.</param>
        /// <param name="selectedProperties">The selected properties.</param>
        /// <param name="loader">The data loader.</param>
        /// <param name="maxRows">The max allowed rows to be loaded</param>
        /// <param name="handler">The success block.</param>
        /// <param name="errorHandler">The error block.</param>
        public TaskHandle LoadDataForEntity(IDataLayerContext context, IDataLayerRequestContext requestContext, NativeTypedDictionary parameters, System.Collections.Generic.List<string> selectedProperties, IDataLoader loader, int maxRows, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // construct property metadata and the output schema
            System.Collections.Generic.List<object> outputProperties = this.GetOutputProperties(selectedProperties);
            System.Collections.Generic.List<TableSchemaColumn> outputSchema = GetOutputSchema(outputProperties);

            IDataRow dataRow = loader.Prepare(outputSchema, context, errorHandler);
            // A null row from Prepare ends the load with an empty task handle and sends no
            // request. Neither handler is called here.
            if (dataRow == null)
            {
                return new TaskHandle();
            }

            // create the JSON mapping
            var mdTot = new CPList();
            int opc = outputProperties.Count;
            for (int i = 0; i < opc; i++)
            {
                JSONProperty prop = (JSONProperty)outputProperties[i];
                JSONMetadataEntry md = new JSONMetadataEntry();
                md.Key = this.CreateJSONFlattenerColumnKey(prop.Path);
                md.KeyComponents = CreateJSONFlattenerKeyComponents(prop);
                md.Type = prop.Type;

                // set the date formatter
                if (prop.DateTimeFormat != null)
                {
                    md.DateFormatter = new CPDateTimeFormatter(prop.DateTimeFormat);
                }
                else if (this.DateIsUnixTimestamp)
                {
                    md.DateIsUnixTimestamp = true;
                }
                else if (prop.Type == DashboardDataType.DateTime)
                {
                    // prop.DateTimeFormat is always null on this branch, so the client-wide format
                    // is always the one used.
                    md.DateFormatter = new CPDateTimeFormatter(prop.DateTimeFormat != null ? prop.DateTimeFormat : this.DateTimeFormat);
                }
                else if (prop.Type == DashboardDataType.Date)
                {
                    md.DateFormatter = new CPDateTimeFormatter(prop.DateTimeFormat != null ? prop.DateTimeFormat : this.DateFormat);
                }

                // set the value converter
                md.ValueConverter = prop.ValueConverter;

                mdTot.Add(md);
            }
            
            //UI-38811, we need CallBack scope to set collected info(which is being cached at ResultModel initialization)
            //that is, when invoked, we make sure the collected info is up-to-date with the JSONResult.
            DataLayerObjectSuccessBlock wrapper = (object collectedInfo) =>
            {
                // CollectedInfo is set before the loader finishes, so anything reading it during
                // completion sees the last response. If Finished returns false, the success
                // handler is never called.
                this.CollectedInfo = (CPDictionary)collectedInfo;
                if (!loader.Finished(false, errorHandler))
                {
                    return;
                }
                handler();
            };

            return this.RunRequests(requestContext, parameters, selectedProperties, null, mdTot, dataRow, loader, 0, maxRows, wrapper, errorHandler);
        }

        //clients may subclass this to differentiate errors
        protected virtual ReportPlusError CreateError(CloudError error)
        {
            return new ReportPlusError(error.ErrorMessage);
        }

        /// <summary>
        /// Recursively executes requests to service, generating offsets for each page, in order to optimize loading large results.
        /// </summary>
        /// <param name="requestContext">The query context.</param>
        /// <param name="parameters">The dashboard parameters.</param>
        /// <param name="selectedProperties">The selected properties.</param>
        /// <param name="offset">The offset used by the paging.</param>
        /// <param name="columnsSpec">Columns metadata.</param>
        /// <param name="dataRow">The data row.</param>
        /// <param name="loader">The data loader.</param>
        /// <param name="rowCountSoFar">Loaded rows count.</param>
        /// <param name="maxRows">The max number of rows to be loaded.</param>
        /// <param name="completionHandler">The record iteration completion handler.</param>
        /// <param name="errorHandler">The error handler.</param>
        private TaskHandle RunRequests(IDataLayerRequestContext requestContext, NativeTypedDictionary parameters, System.Collections.Generic.List<string> selectedProperties, string offset, CPList columnsSpec, IDataRow dataRow, IDataLoader loader, int rowCountSoFar, int maxRows, DataLayerObjectSuccessBlock completionHandler, DataLayerErrorBlock errorHandler)
        {
            TaskHandle task = new TaskHandle();
            // Each page has its own counter. A page that reads zero rows ends paging.
            var currentRequestReadRows = 0;
            var singleRecHandlerWrapper = new ExecutionBlock(() =>
            {
                // currentRequestReadRows will differentiate immutable rows count from the current request from that of the complete dataset.
                // we need this in order to advance to next page and properly limit the first data fetch using maxRows prop.
                if (maxRows > 0 && (rowCountSoFar + currentRequestReadRows) >= maxRows)
                {
                    //max Rows are read, just freeze the operation
                    return;
                }
                // If appending a row fails, the whole task, including later pages, is cancelled
                // before the error reaches the caller.
                loader.AppendRow((e) => { task.Cancel(); errorHandler(e);});
                // Counted only after a row is appended, so the completion block sees how many rows
                // this request added.
                currentRequestReadRows++;
            });

            // create the JSON flattener callback
            var flattener = new JSONFlattener(this.IterationDepth, false, columnsSpec, this.IterationPath, dataRow, singleRecHandlerWrapper, new ExecutionBlock(() =>
            {
                loader.Flush();

            }));
            if (this.JSONKeysForPagingInfo != null)
            {
                int jc = this.JSONKeysForPagingInfo.Count;
                for (int i = 0; i < jc; i++)
                {
                    string key = (string)this.JSONKeysForPagingInfo[i];
                    // Each paging key becomes a top-level path listener, so its value from the
                    // response is gathered into the flattener's CollectedInfo for
                    // GetNextPageParameter.
                    JSONPathValueListener l = new JSONPathValueListener { PathComponents = new string[] { key } };
                    flattener.PathListeners.Add(l);
                }
            }
            if (this.JSONPathListeners != null)
            {
                flattener.PathListeners.AddRange(this.JSONPathListeners);
                for (int pi = 0; pi < this.JSONPathListeners.Count; pi++)
                {
                    JSONPathValueListener l = (JSONPathValueListener)this.JSONPathListeners[pi];
                    // These listeners are shared by every page request. They are cleared so a
                    // value from an earlier page is not read as if it came from this page.
                    l.LastValue = null;
                }
            }

            // create the reveal request
            IRequest req = this.CreateRequest(requestContext, offset, this.Path, this.GetRequestParameters(parameters, selectedProperties, offset), flattener, 
                (r, value) =>
            {
                #region Request optimizations

                //we always want to avoid executing new requests if last executed rows count = 0. We also want to avoid sending another request, if we've read more than expected rows. 
                //this may happen in the first programatically build request, where we limit results per call using the Top property of the loaders.
                if (currentRequestReadRows > 0)
                {
                    // A maxRows of zero or less means no limit. Otherwise another page is
                    // requested only while fewer than maxRows rows are loaded. For example, with
                    // maxRows 100, 60 rows loaded before and 40 read now, the total is 100 and
                    // paging stops.
                    if (maxRows <= 0 || (rowCountSoFar + currentRequestReadRows) < maxRows)
                    {
                        //here we confirm sending another request only if we have data that we didn't fetch yet.
                        //this checks are made to accomadate services that have more data to show, but in their definition there's no explicit PAGE back/forth parameter. They always push as much as possible in a manner of chunked requests.
                        string nextPageParam = this.GetNextPageParameter(flattener.CollectedInfo, currentRequestReadRows, rowCountSoFar + currentRequestReadRows);
                        if (nextPageParam != null)
                        {
                            // The next page starts counting from the rows loaded so far, so the
                            // row limit covers the whole chain of pages. Its task is added to this
                            // one, so cancelling the first handle also cancels the later pages.
                            TaskHandle nextPageJob = RunRequests(requestContext, parameters, selectedProperties, nextPageParam, columnsSpec, dataRow, loader, rowCountSoFar + currentRequestReadRows, maxRows, completionHandler, errorHandler);
                            task.AddInternalTask(nextPageJob);
                            return;
                        }
                    }
                }
                #endregion

                // Reached when the last page read no rows, the row limit is met, or
                // GetNextPageParameter returns null. The completion handler then runs once for the
                // whole chain of pages, so the loader is finished only after the final page.
                completionHandler(flattener.CollectedInfo2);
            }, 
                (r, ce) =>
            {
                if(this.Logger != null)
                    this.Logger.Error("[JSONClient] Request finished with error. ErrorMessage: {}", ce.ErrorMessage);
                errorHandler(this.CreateError(ce));
            });

            //not all implementations may support / indicate !Canceled on completion handler
            string reqKey = this.ExecuteReq((Request)req);
            // The request key lets cancelling the task cancel the request through the request
            // manager.
            task.AddInternalTask(new TaskHandle(() => { CancelReq(reqKey); }));
            return task;
        }

        protected virtual CPDictionary GetRequestParameters(NativeTypedDictionary dsParameters, System.Collections.Generic.List<string> selectedProperties, string offset)   
        {
            CPDictionary result = new CPDictionary();

            if (dsParameters != null)
            {
                foreach (string key in dsParameters.GetAllKeys())
                {
                    object param = dsParameters.GetObjectValue(key);
                    // A list value is sent as one comma-joined string of its items. For example,
                    // items 1, 2 and 3 become "1,2,3".
                    if (param is CPList)
                    {
                        CPList params1 = (CPList)param;
                        int c = params1.Count;
                        System.Text.StringBuilder sb = new System.Text.StringBuilder();
                        for (int i = 0; i < c; i++)
                        {
                            if (i > 0)
                                sb.Append(",");
                            sb.Append(params1[i].ToString());
                        }
                        result[key] = NativeDataLayerUtility.GetStringFromBuilder(sb);
                    }
                    else
                    {
                        result[key] = param;
                    }
                }
            }

            if (this.SupportsPropertySelection)
            {
                // When some properties are selected, only the selectable ones that exist in the
                // mapping are sent. If none of them qualify, the parameter is left out. When
                // nothing is selected, every selectable property is listed.
                if (selectedProperties != null && selectedProperties.Count > 0)
                {
                    CPList propsList = new CPList();
                    foreach (string selectedProperty in selectedProperties)
                    {
                        JSONProperty prop = PropertiesMapping.GetPropertyWithName(selectedProperty);
                        if (prop != null && prop.IsSelectable)
                        {
                            propsList.Add(selectedProperty);
                        }
                    }
                    if (propsList.Count > 0)
                    {
                        result[PropertiesQueryParameterName] = propsList;
                    }
                }
                else
                {
                    var queryProps = PropertiesMapping.GetAllProperties();
                    int queryPropsCount = queryProps.Count;
                    var propsList = new CPList();
                    for (int i = 0; i < queryPropsCount; i++)
                    {
                        var queryProp = (JSONProperty)queryProps[i];
                        if (queryProp.IsSelectable)
                        {
                            propsList.Add(queryProp.Name);
                        }
                    }
                    result[PropertiesQueryParameterName] = propsList;
                }
            }

            if (this.LimitParameterName != null)
            {
                // The limit is sent only when a parameter name is configured. PageSize is sent as
                // it is, even when it is zero.
                result[this.LimitParameterName] = this.PageSize;
            }
            // An explicit offset for the next page wins over a stored NextPageToken. Both are sent
            // under OffsetParameterName.
            if (offset != null)
            {
                result[this.OffsetParameterName] = offset;
            }
            else if (this.NextPageToken != null)
            {
                result[this.OffsetParameterName] = this.NextPageToken;
            }
            return result;
        }

        protected virtual string PropertiesQueryParameterName
        {
            get { return "properties"; }
        }

        protected virtual System.Collections.Generic.List<object> GetOutputProperties(System.Collections.Generic.List<string> selectedProperties)
        {
            System.Collections.Generic.List<object> allProperties = PropertiesMapping.GetAllProperties();
            int count = allProperties.Count;
            bool applySelectedProps = this.SupportsPropertySelection && selectedProperties != null && selectedProperties.Count > 0;
            System.Collections.Generic.List<object> outputProperties = new System.Collections.Generic.List<object>();
            for (int i = 0; i < count; i++)
            {
                JSONProperty prop = (JSONProperty)allProperties[i];
                // Properties that are not selectable are always output. Selectable ones are
                // filtered only when property selection is supported and a non-empty selection is
                // given.
                if (!prop.IsSelectable || !applySelectedProps || JSONClient.IsSelectedProperty(selectedProperties, prop.Name))
                {
                    outputProperties.Add(prop);
                }
            }
            return outputProperties;
        }

        /// <summary>
        /// Gets the output schema from the specific outputProperties.
        /// </summary>
        /// <param name="outputProperties">The properties.</param>
        public static System.Collections.Generic.List<TableSchemaColumn> GetOutputSchema(System.Collections.Generic.List<object> outputProperties)
        {
            int count = outputProperties.Count;
            System.Collections.Generic.List<TableSchemaColumn> result = new System.Collections.Generic.List<TableSchemaColumn>();
            for (int i = 0; i < count; i++)
            {
                JSONProperty prop = (JSONProperty)outputProperties[i];
                TableSchemaColumn col = new TableSchemaColumn();
                col.Name = prop.Name;
                col.Type = prop.Type;
                col.Label = prop.Label;
                result.Add(col);
            }
            return result;
        }

        private static bool IsSelectedProperty(System.Collections.Generic.List<string> selectedProperties, string name)
        {
            // A null or empty selection matches every name.
            if (selectedProperties == null || selectedProperties.Count == 0)
            {
                return true;
            }
            foreach (string propertyName in selectedProperties)
            {
                if (propertyName == name)
                {
                    return true;
                }
            }
            return false;
        }
    }
}
