/*
 * Turns each data-layer call into a remote request. Most methods build a typed request object with
 * a success lambda and a cloud-error lambda, then hand it to the shared request manager. The
 * global filter, quick filter and cube info calls instead build raw POST requests through the API
 * builder. Success lambdas unwrap the response, send any embedded error to the caller's error
 * block and otherwise pass the result on, while transport failures are converted into the data
 * layer's error type. Most methods return a TaskHandle whose action cancels the request, either by
 * id through the manager or directly on the built request.
 */
using System.Collections.Generic;
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Every request it issues carries a context id: either the one given to the constructor or the
    /// ContextId of the dashboard passed to the call.
    /// </summary>
    public class DataClientRemote : IDataClient
    {
        /// <summary>
        /// Shared by every managed request. ExecuteAndManage returns the id that CancelRequest
        /// later takes, so id-based cancellation reaches only requests started through this
        /// manager.
        /// </summary>
        private SimpleRequestManager _reqManager;
        /// <summary>
        /// Fixed at construction and also given to the request manager, so managed requests and
        /// builder-made requests use the same context.
        /// </summary>
        private string _contextId;

        /// <summary>
        /// Creates the request manager for the given context; the two fields are the only state the
        /// class holds.
        /// </summary>
        public DataClientRemote(string contextId)
        {
            _contextId = contextId;
            _reqManager = new SimpleRequestManager(contextId);
        }

        /// <summary>
        /// Read by the builder requests and the XMLA calls; calls given a dashboard pass the
        /// dashboard's ContextId to their request object instead.
        /// </summary>
        private string ContextId
        {
            get { return _contextId; }
        }

        /// <summary>
        /// Takes the id returned by ExecuteAndManage; every TaskHandle built here over a managed
        /// request calls this from its cancel action.
        /// </summary>
        private void CancelRequest(string reqId)
        {
            _reqManager.CancelRequest(reqId);
        }

        /// <summary>
        /// Requests the cached resource date for a data source item. The result dictionary's "date"
        /// entry becomes a DateTime for notify. No handle is returned, so the caller cannot cancel
        /// this request.
        /// </summary>
        public void GetCachedResourceDate(BaseDataSource ds, BaseDataSourceItem dsItem, ObjectBlock notify, DataLayerErrorBlock errorBlock)
        {
            var req = new ReportPlusGetCachedResourceDateRequest(ContextId, ds, dsItem,
                (RequestBase r, object o) =>
                {
                    var response = (ReportPlusResponse)o;
                    // An error inside an otherwise successful response is converted the same way
                    // as a transport error, and the early return keeps notify from running.
                    if (response.Error != null)
                    {
                        var error = response.Error;
                        errorBlock(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(error));
                        return;
                    }

                    if (response.Result != null)
                    {
                        // Only the "date" key of the result dictionary is read; a null Result
                        // reaches notify as null rather than as an error.
                        notify(JsonUtility.LoadDateTime((Dictionary<string, object>)response.Result, "date"));
                    }
                    else
                        notify(null);
                },
                (RequestBase r, CloudError e) =>
                {
                    if (errorBlock != null)
                    {
                        errorBlock(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
                    }
                });
            // The request id returned here is discarded.
            _reqManager.ExecuteAndManage(req);
        }

        /// <summary>
        /// Shorthand that loads without forcing a refresh.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows)
        {
            return LoadDataForWidget(proxy, false, notify, errorBlock, maxRows);
        }

        /// <summary>
        /// Shorthand that loads with no row limit, passing null for maxRows.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock)
        {
            return LoadDataForWidget(proxy, refresh, notify, errorBlock, null);
        }

        /// <summary>
        /// Delegates to the overload that takes a dashboard and a WidgetWrapper, then stores the
        /// result on the wrapper through DataLoaded before calling notify. Notify takes no
        /// arguments, so callers read the loaded data from proxy.Data.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows)
        {
            return
                LoadDataForWidget(proxy._dashboard, proxy, maxRows, refresh,
                    o =>
                    {
                        // Only a DataTableResult exposes TotalRowCount here. ToInt narrows the
                        // long count before it becomes the wrapper's paging total.
                        if (o is DataTableResult) {
                            DataTableResult typedResult = (DataTableResult)o;

                            long trc = typedResult.TotalRowCount;
                            proxy.PagingTotalItems = trc.ToInt();


                        }

                        DataLoaded(proxy, o, notify);
                    },
                    e =>
                    {
                        // Errors pass through unchanged; with a null errorBlock they are dropped.
                        if (errorBlock != null)
                        {
                            errorBlock(e);
                        }
                    }
                );
        }

        /// <summary>
        /// Loads a widget's data in up to two passes. The first pass keeps highlighting filters. If
        /// the widget type supports highlighted data, a second pass runs with those filters
        /// excluded, and handleMerge combines both tables; successBlock then gets the second-pass
        /// result and the merged table. When originalData is supplied, it stands in for the second
        /// pass and no extra request is made. Widget types without support get the first result and
        /// null.
        /// </summary>
        public TaskHandle LoadDataWithHighlightForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows, bool refresh, IDataTableResult originalData, DataLayerHighlightedWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            // Set by the first pass before handleMerge runs. handleMerge reads its Table, so
            // firstCallResult must be assigned before handleMerge is called or the second request
            // is started.
            IDataTableResult firstCallResult = null;
            // Read only inside the callbacks. The second request's handle is attached to it with
            // AddInternalTask, and its IsCancelled flag decides whether that second request starts
            // at all.
            TaskHandle resultTask = null;


            // Combines the result it receives with the first-pass table and reports both the plain
            // result and the merged copy.
            DataLayerWidgetSuccessBlock handleMerge = (result) =>
            {
                // The merge takes the current table and the first-pass table and returns a flat
                // value list. The rebuilt table keeps the current table's columns and row count
                // and takes its values from that list.
                List<object> sortedUnhighlightedValues = DataTableResultHelper.MergeHighlightedDataColumns(result.Table, firstCallResult.Table);
                var sortedData = new ClientDataTable(result.Table.Columns, sortedUnhighlightedValues, result.Table.RowCount, true);
                // The merged table is wrapped with the widget's Id and the MaxCells value of the
                // current result.
                var sortedDataResult = new DataTableResult(((BaseWidget)proxy.Widget).Id, sortedData, result.MaxCells);
                successBlock(result, sortedDataResult);
            };

            // Runs on the first pass's result and decides between delivering it directly, merging
            // it with originalData, or starting the second pass.
            DataLayerWidgetSuccessBlock loadRemainingData = (data) =>
            {
                // Support is decided by the widget type alone.
                if (RVUtility.IsHighlightedDataSupported(proxy.WidgetType))
                {
                    // A caller that already holds the unhighlighted data passes it here, and it is
                    // merged at once with the first-pass result.
                    if (originalData != null)
                    {
                        firstCallResult = data;
                        handleMerge(originalData);
                    }
                    else if (!resultTask.IsCancelled)
                    {
                        firstCallResult = data;
                        // Passing true excludes highlighting filters, which gives the
                        // unhighlighted data that handleMerge combines with firstCallResult.
                        resultTask.AddInternalTask(LoadDataForWidgetInternal(dashboard, proxy.Widget, proxy, maxRows, refresh, true, handleMerge, errorBlock));
                    }
                }
                else
                {
                    // These widget types get no merged table, so the second argument is null.
                    successBlock(data, null);
                }
            };
            resultTask = LoadDataForWidgetInternal(dashboard, proxy.Widget, proxy, maxRows, refresh, false, loadRemainingData, errorBlock);
            return resultTask;
        }

        /// <summary>
        /// Single path for widget data requests. It sends the dashboard, widget, refresh flag, row
        /// limit, the MaxCellsRestriction cap and the highlight flag. On success it unwraps either
        /// the response's nested error or its result table and updates the wrapper's paging count
        /// when a wrapper is given. It returns a handle that cancels by request id.
        /// </summary>
        private TaskHandle LoadDataForWidgetInternal(IDashboardDocument dashboard, Widget widget, WidgetWrapper wrapper, int? maxRows, bool refresh, bool excludeHighlightingFilters, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            var req = new ReportPlusGetWidgetDataRequest(dashboard.ContextId, dashboard, widget, refresh, maxRows,
                RVUtility.MaxCellsRestriction.WrapInt(),
                excludeHighlightingFilters,
                (RequestBase r, object o) =>
                {
                    var typedResult = (WidgetRequestDataResult)o;
                    var err = typedResult.Error;
                    if (err != null)
                    {
                        // The nested Error already holds a data-layer error and is passed on as
                        // is. This method calls errorBlock without a null check, so callers must
                        // supply one.
                        var re = err.Error;
                        errorBlock(re);
                    }
                    else
                    {
                        var result = typedResult.ResultTable;
                        if (result != null)
                        {
                            // The wrapper is null for the overload that takes a bare Widget, and
                            // only then is the paging count left untouched.
                            if (wrapper != null)
                            {
                                long trc = result.TotalRowCount;
                                wrapper.PagingTotalItems = trc.ToInt();
                            }
                            successBlock(result);
                        }
                        else
                        {
                            // A response with neither an error nor a table is reported as an error
                            // naming the widget Id, so successBlock always receives a non-null
                            // table.
                            errorBlock(new ReportPlusError("No result received for widget " + ((BaseWidget)widget).Id));
                        }
                    }
                },
            (RequestBase r, CloudError ce) =>
                {
                    // Transport failures go through the same cloud-error conversion used across
                    // this class.
                    errorBlock(
                        MetadataProviderNativeClientRemote.CreateErrorFromCloudError(
                            ce));
                });
            // The wrapper is attached to the request object as well as captured by the success
            // lambda above.
            req.WidgetWrapper = wrapper; 
            var requestId = _reqManager.ExecuteAndManage(req);
            // The handle only cancels; results arrive through the callbacks.
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Passes no wrapper, so no paging count is updated.
        /// </summary>
        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, Widget widget, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            return LoadDataForWidgetInternal(dashboard, widget, null, maxRows, refresh, false, successBlock, errorBlock);
        }
        
        /// <summary>
        /// Passes the wrapper, so its PagingTotalItems follows each result's TotalRowCount.
        /// </summary>
        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, WidgetWrapper wrapper, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            return LoadDataForWidgetInternal(dashboard, wrapper.Widget, wrapper, maxRows, refresh, false, successBlock, errorBlock);

        }

        /// <summary>
        /// Sends the widget with the cell cap but with no row limit or refresh flag, and only
        /// signals completion. notify receives no data, and nothing is stored on the wrapper.
        /// </summary>
        public TaskHandle PreLoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock)
        {
            var req = new ReportPlusPreLoadWidgetDataRequest(proxy._dashboard.ContextId, proxy._dashboard, proxy.Widget,
                RVUtility.MaxCellsRestriction.WrapInt(),
                (RequestBase r, object o) =>
                {
                    // The response is read only for its nested error; any table it carries is
                    // ignored.
                    var err = ((WidgetRequestDataResult)o).Error;
                    if (err != null)
                    {
                        var re = err.Error;
                        errorBlock(re);
                    }
                    else
                    {
                        notify();
                    }
                },
                (RequestBase r, CloudError e) =>
                {
                    if (errorBlock != null)
                    {
                        errorBlock(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
                    }
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Stores the data on the wrapper before signalling, so the block can read wrapper.Data
        /// when it runs.
        /// </summary>
        private static void DataLoaded(WidgetWrapper wrapper, IDataTableResult data, DataLayerSuccessBlock dataLoadedBlock)
        {
            wrapper.Data = data;
            dataLoadedBlock();
        }

        /// <summary>
        /// Fetches a widget resource in two steps. The first request returns a content type and a
        /// resource URL. A second builder request then downloads the file at that URL, and notify
        /// receives a ResourceResult holding the content type, the widget's asset URL and an input
        /// stream over the downloaded file.
        /// </summary>
        public void LoadResource(IDashboardDocument dashboard, Widget widget, bool refresh, ObjectBlock notify, DataLayerErrorBlock errorBlock)
        {
            var req = new ReportPlusGetWidgetResourceRequest(dashboard.ContextId, dashboard, widget, refresh,
                (RequestBase r, object o) =>
                {
                    var result = (ReportPlusResourceResult)o;
                    if (result.Error != null)
                    {
                        if (errorBlock != null)
                        {
                            errorBlock(result.Error);
                        }
                    }
                    else
                    {
                        var resourceResult = new ResourceResult();
                        resourceResult.ContentType = result.ContentType;
                        resourceResult.AssetUrl = DashboardModelUtils.GetAssetUrl(widget);
                        // Substring(1) drops the first character of the resource URL before it is
                        // appended to the builder's base URL.
                        var removeSlash = ReportPlusGetResourceRequest.GetResourceUrl(result.Url).Substring(1);
                        // This download is not tracked by the request manager and the method
                        // returns no handle, so neither step can be cancelled through this class.
                        InfragisticsAPIRequestBase.CreateBuilder(ContextId).
                            AppendStringToURL(removeSlash)
                            .SetFileDownloadedHandler(new FileDownloadedBlock(
                                (string path) =>
                                {
                                    // The stream is opened on the local path of the downloaded
                                    // file, and notify runs only after the download completes.
                                    resourceResult.Stream = NativeRequestUtility.Utility().GetFileInputStream(path);
                                    notify(resourceResult);
                                }
                                )
                            )
                            .SetErrorHandler(new CloudErrorBlock(e =>
                            {
                                // Download failures use the same cloud-error conversion as the
                                // first request.
                                errorBlock(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
                            }))
                            .SetRetainRequest(true)
                            .BuildAndExecute();
                    }
                },
                (RequestBase r, CloudError e) =>
                {
                    if (errorBlock != null)
                    {
                        errorBlock(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
                    }
                });
            _reqManager.ExecuteAndManage(req);
        }

        /// <summary>
        /// Serializes every data source of the dashboard, each tagged with a provider id for the
        /// dashboard's context, and sends them with the target data source item and an optional
        /// data spec to create a widget. The dictionary that comes back is wrapped in a Widget.
        /// </summary>
        public TaskHandle CreateWidget(IDashboardDocument dashboard, BaseDataSourceItem dataSourceItem, TabularDataSpec dataSpec, int expiration, ObjectBlock success, DataLayerErrorBlock error)
        {
            var cpList = new CPList();
            // Each entry is cast to DataSource, so every item in DataSources must be one; an empty
            // collection sends an empty list.
            for(int i = 0; i < dashboard.DataSources.Count;i ++)
            {
                var dsWithProviderId = RPDatasourceHelper.GenerateDataSourceWithProviderId(dashboard.ContextId, (DataSource)dashboard.DataSources[i]);
                cpList.Add(dsWithProviderId.ToJson());
            }

            var targetDs = new CPJSONObject(((IDashboardModelObject)dataSourceItem).ToJson());
            CPJSONObject specJson = null;
            // A null dataSpec is sent as null rather than as an empty object.
            if (dataSpec != null)
            {
                specJson = new CPJSONObject(dataSpec.ToJson());
            }

            var req = new ReportPlusCreateWidgetRequest(dashboard.ContextId, cpList, targetDs, specJson, expiration, 
                (RequestBase r, object w) => {
                    // The success payload is read as a read-only dictionary of widget properties.
                    var widget = new Widget((IReadOnlyDictionary<string, object>)w);
                    success(widget);
                },
                (RequestBase r, CloudError e) =>
                {
                    // The error callback is invoked without a null check, so a caller must pass
                    // one.
                    error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// POSTs the request's serialized JSON to the global filter endpoint. The returned handle
        /// cancels the built request directly, because this request does not go through the
        /// manager.
        /// </summary>
        public TaskHandle GetGlobalFilterData(GlobalFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            var req = InfragisticsAPIRequestBase.CreateBuilder(ContextId)
                .AppendStringToURL("Dashboard/editor/filters/global")
                .SetHttpMethod(SessionHTTPMethod.POST)
                .SetBody(request.ToJson().Serialize())
                .SetRetainRequest(true)
                .SetJSONSuccessHandler(new CPJSONObjectBlock(
                    json =>
                    {
                        // Parsing and error routing are done in a helper, so errors in the body
                        // and transport failures both end at dataError.
                        ProcessGetGlobalFilterDataResponse(dataReady, dataError, json);
                    }))
                .SetErrorHandler(new CloudErrorBlock(
                    err =>
                    {
                        dataError(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                    }))
                .BuildAndExecute();
            return new TaskHandle(() =>
                         {
                             req.Cancel();
                         }
                         );
        }

        /// <summary>
        /// Wraps the JSON body in a GlobalFilterValuesResponse. A set Error takes precedence, and
        /// Result is then not delivered.
        /// </summary>
        private static void ProcessGetGlobalFilterDataResponse(ObjectBlock dataReady, DataLayerErrorBlock dataError, CPJSONObject json)
        {
            var response = new GlobalFilterValuesResponse((Dictionary<string, object>)json.JSONObject);
            if (response.Error != null)
            {
                dataError(response.Error);
                return;
            }

            dataReady(response.Result);
        }

        /// <summary>
        /// Forwards the error to dataError.
        /// </summary>
        private void HandleError(string contextId, IRequest request, ReportPlusError error, DataLayerErrorBlock dataError)
        {
            dataError(error);
        }

        /// <summary>
        /// Requests the filter schema of a data source item, sending all dashboard data sources
        /// with it and honoring forceRefresh. The result object reaches dataReady as received, and
        /// either callback may be null.
        /// </summary>
        public TaskHandle GetFilterSchema(IDashboardDocument db, BaseDataSourceItem dsItem, bool forceRefresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            var req = new ReportPlusGetFilterSchemaRequest(db.ContextId, db.DataSources, dsItem, forceRefresh,
                (RequestBase request, object result) =>
                {
                    if (dataReady != null)
                    {
                        dataReady(result);
                    }
                },
                (RequestBase request, CloudError err) =>
                {
                    if (dataError != null)
                    {
                        dataError(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                    }
                }
                );
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            }
                        );
        }

        /// <summary>
        /// Requests the values of one field for a widget's filter, flagged as a quick filter or
        /// not. A non-null Result is delivered first; only without one is the Error sent through
        /// HandleError. With a null dataReady, the response is not examined at all.
        /// </summary>
        public TaskHandle GetFilterFieldValues(Widget widget, IDashboardDocument dashboard, string fieldName, bool isQuickFilter, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            var req = new ReportPlusGetFilterFieldValuesRequest(dashboard.ContextId, widget, dashboard, fieldName, isQuickFilter,
                (RequestBase request, object result) =>
                {
                    if (dataReady != null)
                    {
                        var typedResult = (QuickFilterValuesResponse)result;
                        if (typedResult.Result != null)
                        {
                            dataReady(typedResult.Result);
                        }
                        else if (typedResult.Error != null)
                        {
                            HandleError(dashboard.ContextId, request, typedResult.Error, dataError);
                        }
                    }
                },
                (RequestBase request, CloudError err) =>
                {
                    if (dataError != null)
                    {
                        dataError(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                    }
                }
                );
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
                        {
                            CancelRequest(requestId);
                        }
                        );
        }

        /// <summary>
        /// Same shape as the global filter call but POSTs to the quick filter endpoint; the handle
        /// likewise cancels the built request itself.
        /// </summary>
        public TaskHandle GetQuickFilterData(QuickFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            var req = InfragisticsAPIRequestBase.CreateBuilder(ContextId)
                .AppendStringToURL("Dashboard/filters/quick")
                .SetHttpMethod(SessionHTTPMethod.POST)
                .SetBody(request.ToJson().Serialize())
                .SetRetainRequest(true)
                .SetJSONSuccessHandler(new CPJSONObjectBlock(
                    json =>
                    {
                        ProcessQuickFilterDataResponse(dataReady, dataError, json);
                    }))
                .SetErrorHandler(new CloudErrorBlock(
                    err =>
                    {
                        dataError(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                    }))
                .BuildAndExecute();
            return new TaskHandle(() =>
                         {
                             req.Cancel();
                         }
                         );
        }

        /// <summary>
        /// Wraps the JSON body in a QuickFilterValuesResponse; a set Error wins over Result.
        /// </summary>
        private static void ProcessQuickFilterDataResponse(ObjectBlock dataReady, DataLayerErrorBlock dataError, CPJSONObject json)
        {
            QuickFilterValuesResponse response = new QuickFilterValuesResponse((Dictionary<string, object>)json.JSONObject);
            if (response.Error != null)
            {
                dataError(response.Error);
                return;
            }

            dataReady(response.Result);
        }

        /// <summary>
        /// Builds the XMLA request body from the data source and item, with null as the third
        /// argument, and POSTs it to the cube info endpoint. The JSON success handler is wrapped by
        /// DataLayerResultCommonBlock together with errorHandler before the payload becomes an
        /// XmlaCubeInfo.
        /// </summary>
        public TaskHandle GetCubeInfo(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler)
        {
            var json = ReportPlusXmlaRequestBase.CreateRequestJson(dataSource, dataSourceItem, null).JSONObject;
            var req = InfragisticsAPIRequestBase.CreateBuilder(ContextId)
                .AppendStringToURL("Dashboard/editor/xmla/cubeInfo")
                .SetHttpMethod(SessionHTTPMethod.POST)
                .SetBody(json.Serialize())
                .SetRetainRequest(true)
                .SetJSONSuccessHandler(RevealServerApiClient.DataLayerResultCommonBlock(
                    new CPJSONObjectBlock(
                        json2 =>
                        {
                            handler(new XmlaCubeInfo((Dictionary<string, object>)json2.JSONObject));
                        }), errorHandler))
                .SetErrorHandler(new CloudErrorBlock(
                    err =>
                    {
                        errorHandler(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                    }))
                .BuildAndExecute();
            return new TaskHandle(() =>
                         {
                             req.Cancel();
                         }
                         );
        }

        /// <summary>
        /// Starts the group of XMLA metadata requests that share one pattern. Each request object
        /// takes an operation string, the data source, the item and the schema version, and a
        /// static processor sends Error or Result onward. Transport failures become a
        /// VALIDATION_ERROR that carries only the cloud error's message.
        /// </summary>
        public TaskHandle GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var req = new ReportPlusXmlaDimensionsRequest(_contextId,
                "GetDimensions",
                dataSource,
                dataSourceItem,
                schemaVersion,
                (RequestBase r, object o) =>
                {
                    ProcessGetDimensionsResponse(success, errorHandler, o);
                },
                (RequestBase r, CloudError err) =>
                {
                    // Only ErrorMessage is kept; every other part of the cloud error is discarded.
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Error takes precedence; otherwise success receives Result, even when Result is null.
        /// </summary>
        private static void ProcessGetDimensionsResponse(ListBlock success, DataLayerErrorBlock errorHandler, object o)
        {
            var response = (XmlaElementsResponse)o;
            if (response.Error != null)
            {
                errorHandler(response.Error);
            }
            else
            {
                success(response.Result);
            }
        }

        /// <summary>
        /// Like GetDimensions, but uses the GetHierarchies operation and adds elementUniqueName to
        /// pick the element being listed.
        /// </summary>
        public TaskHandle GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var req = new ReportPlusXmlaHierarchiesRequest(ContextId,
                "GetHierarchies",
                dataSource,
                dataSourceItem,
                schemaVersion,
                elementUniqueName,
                (RequestBase r, object o) =>
                {
                    ProcessGetHierarchiesResponse(success, errorHandler, o);
                },
                (RequestBase r, CloudError err) =>
                {
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Same Error-first routing as the dimensions processor.
        /// </summary>
        private static void ProcessGetHierarchiesResponse(ListBlock success, DataLayerErrorBlock errorHandler, object o)
        {
            var response = (XmlaElementsResponse)o;
            if (response.Error != null)
            {
                errorHandler(response.Error);
            }
            else
            {
                success(response.Result);
            }
        }

        /// <summary>
        /// Uses the GetSets operation with the element named by elementUniqueName; the response is
        /// read as an XmlaElementsResponse list.
        /// </summary>
        public TaskHandle GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var req = new ReportPlusXmlaSetsRequest(ContextId,
                "GetSets",
                dataSource,
                dataSourceItem,
                schemaVersion,
                elementUniqueName,
                (RequestBase r, object o) =>
                {
                    ProcessGetSetsResponse(success, errorHandler, o);
                },
                (RequestBase r, CloudError err) =>
                {
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Same Error-first routing as the dimensions processor.
        /// </summary>
        private static void ProcessGetSetsResponse(ListBlock success, DataLayerErrorBlock errorHandler, object o)
        {
            var response = (XmlaElementsResponse)o;
            if (response.Error != null)
            {
                errorHandler(response.Error);
            }
            else
            {
                success(response.Result);
            }
        }

        /// <summary>
        /// Sends the GetLevels operation string, while the method and its processor are named for
        /// hierarchy levels.
        /// </summary>
        public TaskHandle GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var req = new ReportPlusXmlaLevelsRequest(ContextId,
                "GetLevels",
                dataSource,
                dataSourceItem,
                schemaVersion,
                elementUniqueName,
                (RequestBase r, object o) =>
                {
                    ProcessGetHierarchyLevelsResponse(success, errorHandler, o);
                },
                (RequestBase r, CloudError err) =>
                {
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Same Error-first routing as the dimensions processor.
        /// </summary>
        private static void ProcessGetHierarchyLevelsResponse(ListBlock success, DataLayerErrorBlock errorHandler, object o)
        {
            var response = (XmlaElementsResponse)o;
            if (response.Error != null)
            {
                errorHandler(response.Error);
            }
            else
            {
                success(response.Result);
            }
        }

        /// <summary>
        /// Passes showLevels, showSets and searchTerm through with the usual XMLA arguments. The
        /// result is read from an XmlaSearchElementsResponse and delivered as a single object
        /// rather than a list.
        /// </summary>
        public TaskHandle SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, ObjectBlock success, DataLayerErrorBlock errorHandler)
        {
            var req = new ReportPlusXmlaSearchRequest(ContextId,
                "SearchDimensionElements",
                dataSource,
                dataSourceItem,
                schemaVersion,
                showLevels,
                showSets,
                searchTerm,
                (RequestBase r, object o) =>
                {
                    ProcessSearchDimensionElementsResponse(success, errorHandler, o);
                },
                (RequestBase r, CloudError err) =>
                {
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Error takes precedence; otherwise success receives the search Result object.
        /// </summary>
        private static void ProcessSearchDimensionElementsResponse(ObjectBlock success, DataLayerErrorBlock errorHandler, object o)
        {
            var response = (XmlaSearchElementsResponse)o;
            if (response.Error != null)
            {
                errorHandler(response.Error);
            }
            else
            {
                success(response.Result);
            }
        }

        /// <summary>
        /// Both callbacks are ObjectBlock here, so the element path and errors arrive through the
        /// same delegate type, unlike the list-based XMLA calls.
        /// </summary>
        public TaskHandle GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element, ObjectBlock handler, ObjectBlock errorHandler)
        {
            var req = new ReportPlusXmlaDimensionElementPathRequest(ContextId,
                "GetDimensionElementPath",
                ds,
                dsItem,
                schemaVersion,
                element,
                (RequestBase r, object o) =>
                {
                    ProcessGetDimensionElementPathResponse(handler, errorHandler, o);
                },
                (RequestBase r, CloudError err) =>
                {
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// The response is read as an XmlaElementsResponse, though handler receives its Result as a
        /// plain object.
        /// </summary>
        private static void ProcessGetDimensionElementPathResponse(ObjectBlock handler, ObjectBlock errorHandler, object o)
        {
            var response = (XmlaElementsResponse)o;
            if (response.Error != null)
            {
                errorHandler(response.Error);
            }
            else
            {
                handler(response.Result);
            }
        }

        /// <summary>
        /// Processes the response inline rather than through a static helper, with the same
        /// Error-first rule and the same VALIDATION_ERROR mapping for transport failures.
        /// </summary>
        public TaskHandle GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, ListBlock handler, ObjectBlock errorHandler)
        {
            var req = new ReportPlusXmlaMeasuresRequest(_contextId,
                "GetMeasures",
                ds,
                dsItem,
                schemaVersion,
                (RequestBase r, object o) =>
                {
                    var response = (XmlaElementsResponse)o;
                    if (response.Error != null)
                    {
                        errorHandler(response.Error);
                    }
                    else
                    {
                        handler(response.Result);
                    }
                },
                (RequestBase r, CloudError err) =>
                {
                    errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, err.ErrorMessage));
                });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() => 
            {
                CancelRequest(requestId);
            });
        }

        /// <summary>
        /// Requests deletion dependencies for the named element of the given type within the
        /// widget. The payload is cast straight to CPList and passed on with no error field
        /// checked, and transport failures become a VALIDATION_ERROR carrying the cloud message.
        /// </summary>
        public TaskHandle GetDeletionDependencies(Widget widget, string name, DashboardElementType type, ListBlock handler, ObjectBlock errorHandler)
        {
            var req = new ReportPlusGetDeletionDependenciesRequest(_contextId,
                widget,
                name,
                type,
            (RequestBase r, object o) =>
            {
                var deps = (CPList)o;
                handler(deps);
            },
            (RequestBase r, CloudError e) =>
            {
                errorHandler(new ReportPlusError(ReportPlusErrorCode.VALIDATION_ERROR, e.ErrorMessage));
            });
            var requestId = _reqManager.ExecuteAndManage(req);
            return new TaskHandle(() =>
            {
                CancelRequest(requestId);
            });
        }
    }
}
