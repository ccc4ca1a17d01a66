/*
 * Adapts a callback-style data client interface onto a task-based visualization support client.
 * Each public method builds or forwards a request, calls the wrapped client, and attaches a
 * continuation. A faulted task goes to the error callback through ReportPlusError.CreateError, a
 * completed task's result goes to the success callback, and a cancelled task invokes neither.
 * Continuations are scheduled with TaskScheduler.FromCurrentSynchronizationContext, which throws
 * when the calling thread has no synchronization context, so callers must be on such a thread.
 * Highlighted loads are handed to DataInteractor, which may issue two fetches and merge their
 * tables.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus;
namespace Infragistics
{       
    /// <summary>
    /// This is an API shim that allows us to intercept all of the "old" data layer calls
    /// and re-route them to the new SW. This will allow us to slowly sever those 2 packages
    /// so that we can swap out the DataLayer
    /// </summary>
    public class DataClientAdapter : IDataClient
    {
        /// <summary>
        /// Not used by the adapter's own calls; it is only handed to each DataInteractor created
        /// for highlighted loads.
        /// </summary>
        private readonly IDataLayerContext dataLayerContext;
        /// <summary>
        /// Task-based client that performs every supported call; the adapter only translates its
        /// tasks into callbacks.
        /// </summary>
        private readonly IVisualizationSupportClient wrapped;

        public DataClientAdapter(IDataLayerContext dataLayerContext, IVisualizationSupportClient wrapped)
        {
            this.dataLayerContext = dataLayerContext;
            this.wrapped = wrapped;
        }

        /// <summary>
        /// The returned handle is a new instance that the continuation never references. The
        /// success callback receives the task result unchanged.
        /// </summary>
        public TaskHandle CreateWidget(IDashboardDocument dashboard, BaseDataSourceItem dataSourceItem, TabularDataSpec dataSpec, int expiration, ObjectBlock success, DataLayerErrorBlock error)
        {
            // The RequestContext is built empty here, unlike GetFilterSchema, which seeds it with
            // the dashboard's data source list.
            var request = new CreateWidgetRequest(new RequestContext(), dataSourceItem, dataSpec, expiration);
            var th = new TaskHandle();

            wrapped.CreateWidget(request).ContinueWith(task => {
                if (task.IsFaulted)
                {
                    error.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    success.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return th;
        }

        public void GetCachedResourceDate(BaseDataSource ds, BaseDataSourceItem dsItem, ObjectBlock notify, DataLayerErrorBlock errorBlock)
        {
            // Reports lack of support by throwing synchronously to the caller rather than through
            // errorBlock.
            throw new NotSupportedException();
        }

        /// <summary>
        /// Runs synchronously on the calling thread, with no continuation. If the wrapped call
        /// throws, errorHandler gets the wrapped error and handler is skipped. Because handler is
        /// invoked outside the try block, an exception it raises propagates to the caller.
        /// </summary>
        public TaskHandle GetDeletionDependencies(Widget widget, string name, DashboardElementType type, ListBlock handler, ObjectBlock errorHandler)
        {
            List<Object> result;

            try
            {
                result = wrapped.GetDeletionDependencies(widget, name, type);
            }
            catch (Exception e)
            {
                errorHandler.Invoke(ReportPlusError.CreateError(e));
                return new TaskHandle();
            }
            handler.Invoke(new CPList(result));
            return new TaskHandle();
        }

        /// <summary>
        /// Shared continuation for the XMLA list queries. On completion, the typed list is passed
        /// as IEnumerable&lt;object&gt; to NativeListToCPList, and the resulting CPList goes to
        /// success. The returned handle is fresh and is not tied to t_.
        /// </summary>
        TaskHandle ContinueXmlaListTask<T>(Task<List<T>> t_, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            t_.ContinueWith(task =>
            {
                if (task.IsFaulted)
                {
                    errorHandler.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    // The conversion runs inside the continuation, so it happens on the
                    // synchronization context, not on the thread that finished the task.
                    success.Invoke(NativeDataLayerUtility.NativeListToCPList((IEnumerable<object>)task.Result));
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return new TaskHandle();
        }

        /// <summary>
        /// The request carries a widget context created from the dashboard, plus the quick-filter
        /// flag.
        /// </summary>
        public TaskHandle GetFilterFieldValues(Widget widget, IDashboardDocument dashboard, string fieldName, bool isQuickFilter, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            var request = new WidgetFieldDataRequest(widget, fieldName, dashboard.CreateWidgetContext())
            {
                IsQuickFilter = isQuickFilter
            };
            wrapped.GetWidgetFieldValues(request).ContinueWith(task =>
            {
                if (task.IsFaulted)
                {
                    dataError.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    dataReady.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return new TaskHandle();
        }

        public TaskHandle GetFilterSchema(IDashboardDocument db, BaseDataSourceItem dsItem, bool forceRefresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            // With forceRefresh true, the offset is 0 minutes. With false, it is -60, so a cached
            // schema up to about an hour old can satisfy the not-older-than cutoff.
            var cacheSettings = RequestCacheSettings.CreateNotOlderThanSettings(NativeDataLayerUtility.GetDateTimeWithMinutesFromNow(forceRefresh ? 0 : -60));
            // Gives the schema request the dashboard's data sources.
            var context = new RequestContext(db.DataSources.GetDataSourcesList());
            var request = new ProviderSchemaRequest(context, dsItem, cacheSettings);
            wrapped.GetSchema(request).ContinueWith(task =>
            {
                if (task.IsFaulted)
                {
                    dataError.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    dataReady.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return new TaskHandle();
        }

        /// <summary>
        /// Forwards the caller's request unchanged. Only the callback plumbing is added.
        /// </summary>
        public TaskHandle GetGlobalFilterData(GlobalFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            wrapped.GetGlobalFilterData(request).ContinueWith(task =>
            {
                if (task.IsFaulted)
                {
                    dataError.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    dataReady.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return new TaskHandle();
        }

        /// <summary>
        /// Same pass-through pattern as GetGlobalFilterData, using the quick-filter endpoint.
        /// </summary>
        public TaskHandle GetQuickFilterData(QuickFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            wrapped.GetQuickFilterData(request).ContinueWith(task =>
            {
                if (task.IsFaulted)
                {
                    dataError.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    dataReady.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return new TaskHandle();
        }

        /// <summary>
        /// Optional-maxRows overload. It fixes refresh to false and delegates to the five-argument
        /// overload.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows = default(int?))
        {
            return LoadDataForWidget(proxy, false, notify, errorBlock, maxRows);
        }

        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock)
        {
            // This overload passes null for maxRows. The lambda stores the table on proxy.Data
            // before calling notify, so the notify handler already sees the new data.
            return LoadDataForWidgetInternal(proxy._dashboard, proxy.Widget, null, refresh, proxy.PagingEnabled,proxy.PagingPageSize,proxy.PagingStartIndex, (table) =>
            {
                proxy.Data = table;
                notify.Invoke();
            }, errorBlock);
        }

        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows)
        {
            // Same as the overload above, but forwards the caller's maxRows.
            return LoadDataForWidgetInternal(proxy._dashboard, proxy.Widget, maxRows, refresh, proxy.PagingEnabled, proxy.PagingPageSize, proxy.PagingStartIndex, (table) =>
            {
                proxy.Data = table;
                notify.Invoke();
            }, errorBlock);
        }

        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, Widget widget, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            // Loads without paging. Passing pagingEnabled false means the null page size and start
            // index are never applied.
            return LoadDataForWidgetInternal(dashboard, widget, maxRows, refresh, false, null, null, successBlock, errorBlock);
        }

        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            // Takes the dashboard from the argument rather than proxy._dashboard, while paging
            // settings still come from the proxy.
            return LoadDataForWidgetInternal(dashboard, proxy.Widget, maxRows, refresh, proxy.PagingEnabled, proxy.PagingPageSize, proxy.PagingStartIndex, successBlock, errorBlock);
        }

        /// <summary>
        /// Single path behind every LoadDataForWidget overload. It builds the widget request,
        /// optionally overlays paging, fetches, and reports back on the synchronization context.
        /// </summary>
        private TaskHandle LoadDataForWidgetInternal(IDashboardDocument dashboard, Widget widget, int? maxRows, bool refresh, bool pagingEnabled, int? pagingPageSize, int? pagingStartIndex,DataLayerWidgetSuccessBlock success, DataLayerErrorBlock errorBlock)
        {
            var request = DataClientLocal.CreateWidgetDataRequest(dashboard, widget, maxRows, refresh);
            // Paging values are copied only when paging is enabled, and they are copied as given,
            // so nulls are passed through. Otherwise the request keeps whatever
            // CreateWidgetDataRequest set.
            if (pagingEnabled)
            {
                request.PagingStartIndex = pagingStartIndex;
                request.PagingPageSize = pagingPageSize;
                
            }
            var th = new TaskHandle();
            wrapped.GetDataForWidget(request).ContinueWith(task => {
                if (task.IsFaulted)
                {
                    errorBlock.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    success.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return th;
        }

        public void LoadResource(IDashboardDocument dashboard, Widget widget, bool refresh, ObjectBlock notify, DataLayerErrorBlock errorBlock)
        {
            // Unsupported. The exception reaches the caller directly, and errorBlock is not
            // called.
            throw new NotSupportedException();
        }

        public TaskHandle PreLoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock)
        {
            // Unsupported, like LoadResource.
            throw new NotSupportedException();
        }

        public TaskHandle GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element, ObjectBlock handler, ObjectBlock errorHandler)
        {
            // The ObjectBlock handlers are wrapped in lambdas so they match the ListBlock and
            // DataLayerErrorBlock parameters of the shared helper.
            return ContinueXmlaListTask(wrapped.GetDimensionElementPath(ds, dsItem, schemaVersion, element),
                r => { handler.Invoke(r); },
                e => { errorHandler.Invoke(e); });
        }

        public TaskHandle GetCubeInfo(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler)
        {
            // Returns a null handle without calling either handler, so callers must tolerate null
            // and must not wait for a callback.
            return null;
        }

        public TaskHandle GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            // Same list-continuation pattern is used by GetHierarchies, GetHierarchyLevels and
            // GetSets, each adding the element unique name where needed.
            return ContinueXmlaListTask(wrapped.GetDimensions(dataSource, dataSourceItem, schemaVersion), success, errorHandler);
        }

        public TaskHandle GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            return ContinueXmlaListTask(wrapped.GetHierarchies(dataSource, dataSourceItem, schemaVersion, elementUniqueName), success, errorHandler);
        }

        public TaskHandle GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            return ContinueXmlaListTask(wrapped.GetHierarchyLevels(dataSource, dataSourceItem, schemaVersion, elementUniqueName), success, errorHandler);
        }

        public TaskHandle GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, ListBlock handler, ObjectBlock errorHandler)
        {
            // Only the error handler needs adapting here, because handler is already a ListBlock.
            return ContinueXmlaListTask(wrapped.GetMeasures(ds, dsItem, schemaVersion), handler, e => { errorHandler.Invoke(e); });
        }

        public TaskHandle GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            return ContinueXmlaListTask(wrapped.GetSets(dataSource, dataSourceItem, schemaVersion, elementUniqueName), success, errorHandler);
        }

        public TaskHandle SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, ObjectBlock success, DataLayerErrorBlock errorHandler)
        {
            // The search result is passed to success as a plain object, not converted into a
            // CPList like the list queries.
            wrapped.SearchDimensionElements(dataSource, dataSourceItem, schemaVersion, showLevels, showSets, searchTerm).ContinueWith(task =>
            {
                if (task.IsFaulted)
                {
                    errorHandler.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    success.Invoke(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return new TaskHandle();
        }

        public TaskHandle LoadDataWithHighlightForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows,
            bool refresh, IDataTableResult originalData, DataLayerHighlightedWidgetSuccessBlock successBlock,
            DataLayerErrorBlock errorBlock)
        {
            // A new DataInteractor is created per call, so no state carries over between
            // highlighted loads.
            return new DataInteractor(dataLayerContext, wrapped).LoadDataWithHighlightForWidget(dashboard, proxy, maxRows,
                refresh, originalData, successBlock, errorBlock);
        }
    }

    /// <summary>
    /// Loads a widget's highlighted (cross-filtered) data and pairs it with unfiltered base data,
    /// merging the two into one table for widget types that support highlighting.
    /// </summary>
    class DataInteractor
    {
        private readonly IDataLayerContext dataLayerContext;
        private readonly IVisualizationSupportClient visualizationSupportClient;

        public DataInteractor(IDataLayerContext dataLayerContext, IVisualizationSupportClient visualizationSupportClient)
        {
            this.dataLayerContext = dataLayerContext;
            this.visualizationSupportClient = visualizationSupportClient;
        }

        /// <summary>
        /// Fetches the request as built, with cross filters in place. If originalData is supplied,
        /// that single result is merged with it. If not, the same request is refetched with cross
        /// filters removed to obtain base data. The success block always receives the base result
        /// first and the merged or null highlighted result second.
        /// </summary>
        internal TaskHandle LoadDataWithHighlightForWidget(IDashboardDocument dashboard, WidgetWrapper widgetWrapper, int? maxRows,
            bool refresh, IDataTableResult originalData, DataLayerHighlightedWidgetSuccessBlock successBlock,
            DataLayerErrorBlock errorBlock)
        {
            // The continuation captures this handle, so cancelling it before the first fetch
            // completes suppresses every callback from that fetch.
            var th = new TaskHandle();
            // No paging is applied to highlighted loads, unlike LoadDataForWidgetInternal.
            var request = DataClientLocal.CreateWidgetDataRequest(dashboard, widgetWrapper.Widget, maxRows, refresh);
            visualizationSupportClient.GetDataForWidget(request).ContinueWith(task =>
            {
                if (th.IsCancelled) return;

                if (task.IsFaulted)
                {
                    errorBlock.Invoke(ReportPlusError.CreateError(task.Exception));
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    // The widget type decides between merging and returning the raw result.
                    if (RVUtility.IsHighlightedDataSupported(widgetWrapper.WidgetType))
                    {
                        if (originalData != null)
                        {
                            // The caller's originalData is handed back unchanged as the base
                            // result, and only the newly fetched highlighted data is merged into
                            // it.
                            successBlock(originalData, DataTableResultByMergingResults(widgetWrapper, originalData, task.Result));
                        }
                        else // Highlight added but still original data is in progress, So fetch original data and then succ block
                        {
                            // Mutates the same request object. This is safe here because the
                            // highlighted result is already held in task.Result before the
                            // refetch.
                            request.Context.RemoveCrossFilters();
                            visualizationSupportClient.GetDataForWidget(request).ContinueWith(task2 =>
                            {
                                if (task2.IsFaulted)
                                {
                                    errorBlock.Invoke(ReportPlusError.CreateError(task2.Exception));
                                }
                                else if (task2.Status == TaskStatus.RanToCompletion)
                                {
                                    // task2 supplies the unfiltered base and task the highlighted
                                    // data, so the argument order of the merge is base first,
                                    // filtered second.
                                    successBlock.Invoke(task2.Result, DataTableResultByMergingResults(widgetWrapper, task2.Result, task.Result));
                                }
                            }, TaskScheduler.FromCurrentSynchronizationContext());
                        }
                    }
                    else
                    {
                        // For widget types without highlight support, the fetched result is
                        // passed back as the data, and the highlighted part is null.
                        successBlock.Invoke(task.Result, null);
                    }
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

            return th;
        }

        /// <summary>
        /// Builds a table whose columns come from the base table merged with the highlighted
        /// columns. Row count and the totals-row flag are taken from the base, so the layout
        /// follows the unfiltered data.
        /// </summary>
        IDataTableResult DataTableResultByMergingResults(WidgetWrapper widgetWrapper, IDataTableResult baseDataResult,IDataTableResult filteredDataResult)
        {           
            var dataColumns =DataTableResultHelper.MergeHighlightedDataColumns(baseDataResult.Table, filteredDataResult.Table);
            var dataTable = new DataTable(dataLayerContext,baseDataResult.Table.Columns,dataColumns, baseDataResult.Table.RowCount,baseDataResult.Table.HasTotalsRow());
            // The result id comes from the widget viewed as BaseWidget, and MaxCells is copied
            // from the base result.
            var dataTableResult = new DataTableResult((widgetWrapper.Widget as BaseWidget).Id, dataTable, baseDataResult.MaxCells);
            // TotalRowCount is copied only when the base result is the concrete DataTableResult
            // type. For any other implementation it keeps its default.
            if (baseDataResult is DataTableResult)
                dataTableResult.TotalRowCount = (baseDataResult as DataTableResult).TotalRowCount;
            return dataTableResult;
        }
    }
}
