/*
 * Loads data for dashboard widgets through a data-layer context that is looked up by this window's
 * context id, and hands results back through caller callbacks. Each request is built from a widget
 * and a widget context, then run on the context's task executor or passed to the data-layer or
 * editor services. Most callbacks are posted to the main thread before the caller's blocks run.
 * Paged grids take an extra first step: a count-only query sets the total row count, the widget
 * specs are put back, and then the real page is fetched. Highlighted widgets merge a
 * cross-filtered result with an unfiltered one.
 */
using System;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Implements IDataClient for one context id. The only instance state is that id, so each call
    /// looks up the data-layer context again.
    /// </summary>
    public class DataClientLocal : IDataClient
    {

        // The id of the context to which the dashboards in this window belong to
        private readonly string _contextId;

        public DataClientLocal(string contextId)
        {
            _contextId = contextId;
        }

        private string ContextId
        {
            get { return _contextId; }
        }

        private IDataLayerContext DataLayerContext
        {
            get
            {
                // The context is fetched from the manager on every read and not cached. A lambda
                // that reads this property on a worker thread does its own lookup there.
                return DataLayerContextManager.Context(ContextId);
            }
        }

        /// <summary>
        /// Loads without forcing a refresh. maxRows is passed through unchanged, so null means no
        /// row cap is set on the request.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows)
        {
            return LoadDataForWidget(proxy, false, notify, errorBlock, maxRows);
        }

        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock)
        {
            // Same as the full overload, with maxRows null so the request carries no row limit.
            return LoadDataForWidget(proxy, refresh, notify, errorBlock, null);
        }

        /// <summary>
        /// Builds a fresh widget context from the dashboard, so the request sees the dashboard's
        /// current filters at the time of the call.
        /// </summary>
        public static WidgetDataRequest CreateWidgetDataRequest(IDashboardDocument dashboard, Widget widget, int? maxRows, bool refresh)
        {
            var widgetContext = DashboardDocumentUtils.CreateWidgetContext(dashboard);
            return CreateWidgetDataRequest(widget, maxRows, refresh, widgetContext);
        }

        private static WidgetDataRequest CreateWidgetDataRequest(Widget widget, int? maxRows, bool refresh, WidgetContext widgetContext)
        {
            // MaxCells is always set to the shared restriction, whatever maxRows is.
            var request = new WidgetDataRequest(widget, widgetContext) { MaxRows = maxRows, MaxCells = RVUtility.MaxCellsRestriction };

            if (refresh)
            {
                // A refresh sets the cache cutoff to the moment of the call, so cached results
                // from before this request are not accepted.
                request.CacheSettings.NotOlderThan = DateTime.Now;
            }

            return request;
        }

        /// <summary>
        /// Main widget load. It tries the paged-grid path first and falls back to a single fetch.
        /// On success the data is stored on the proxy and notify runs on the main thread.
        /// </summary>
        public TaskHandle LoadDataForWidget(WidgetWrapper proxy, bool refresh, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock, int? maxRows)
        {
            var request = CreateWidgetDataRequest(proxy._dashboard, proxy.Widget, maxRows, refresh);

            var dataSuccess = new DataLayerWidgetSuccessBlock(data => { DataLoaded(proxy, data, notify); });

            // Errors are marshaled to the main thread only when the caller supplied a block. With
            // a null errorBlock, failures are dropped.
            DataLayerErrorBlock widgetErrorBlock = error =>
            {
                if (errorBlock != null)
                {
                    ErrorRetrieved(error, errorBlock);
                }
            };

            // A non-null handle means the paged path has taken over, including the count query and
            // the chained page fetch. Null means paging does not apply, and the request is fetched
            // directly. That request may still carry the page size and start index that the paged
            // path set.
            var th = GetPagedWidgetData(proxy, request, dataSuccess, widgetErrorBlock);
            if (th != null)
            {
                return th;
            }

            return GetWidgetDataOnSeparateThread(request, dataSuccess, widgetErrorBlock);
        }

        /// <summary>
        /// Returns a handle right away. Its InternalTask is only assigned when the executor runs
        /// the action, so it is not set until then. errorBlock is also given to the executor
        /// alongside the action.
        /// </summary>
        private TaskHandle GetWidgetDataOnSeparateThread(WidgetDataRequest request, DataLayerWidgetSuccessBlock dataSuccess, DataLayerErrorBlock errorBlock)
        {
            var th = new TaskHandle();

            DataLayerContext.TaskExecutor.ExecuteAsync(() =>
            {
                // DataLayerContext is read inside the action, so the context lookup runs on the
                // executor's thread.
                th.InternalTask = DataLayerContextManager.Service().GetWidgetData(DataLayerContext, request, dataSuccess, errorBlock);
            }, errorBlock);
            return th;
        }

        /// <summary>
        /// Rewrites the request's widget so the query returns a single Count aggregate over the
        /// given column's field. The visualization spec is cleared so no grid layout is applied.
        /// This changes request.Widget in place, so the original specs must be restored before the
        /// page is fetched.
        /// </summary>
        private SummarizationSpec ApplyRowCountSummarizationSpec(TabularColumnSpec column, WidgetDataRequest request)
        {
            var summarizationSpec = new SummarizationSpec();
            var valueField = new SummarizationValueField();
            valueField.AggregationType = DashboardAggregationType.Count;
            valueField.FieldName = column.FieldName;
            summarizationSpec.Values.Add(valueField);

            ((TabularDataSpec)request.Widget.DataSpec).SummarizationSpec = summarizationSpec;
            request.Widget.VisualizationDataSpec = null;
            return summarizationSpec;
        }

        private void StatsLoadedForPaging(WidgetWrapper proxy, WidgetDataRequest request, TabularDataSpec dataSpec, GridVisualizationDataSpec visDataSpec, int rowCount)
        {
            // The total is only assigned when it differs, which avoids a redundant property set
            // when the count has not changed.
            if (proxy.PagingTotalItems != rowCount)
            {
                proxy.PagingTotalItems = rowCount;
            }

            // Puts the cloned, unmodified specs back on the request's widget. This undoes
            // ApplyRowCountSummarizationSpec so the following fetch returns grid rows and not the
            // count.
            request.Widget.DataSpec = dataSpec;
            request.Widget.VisualizationDataSpec = visDataSpec;
        }

        /// <summary>
        /// Returns a handle only for a paged grid on its first page. The count query runs first,
        /// then the page fetch. In every other case it returns null, and the caller does a normal
        /// fetch.
        /// </summary>
        private TaskHandle GetPagedWidgetData(WidgetWrapper proxy, WidgetDataRequest request, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            if (proxy.PagingEnabled && request.Widget.VisualizationDataSpec is GridVisualizationDataSpec)
            {
                // These are set as soon as paging applies, even if the count step below is
                // skipped. The caller's fallback request is therefore still paged.
                request.PagingPageSize = proxy.PagingPageSize;
                request.PagingStartIndex = proxy.PagingStartIndex;

                // If it's a grid with paging, we need to first retrieve the row count and update the total row count indicator in the grid
                int rowCount = -1;

                TabularDataSpec tds = request.Widget.DataSpec as TabularDataSpec;
                GridVisualizationDataSpec vds = request.Widget.VisualizationDataSpec as GridVisualizationDataSpec;

                // The clones are taken before the specs are rewritten for counting. They are what
                // StatsLoadedForPaging restores afterwards.
                TabularDataSpec tdsClone = (TabularDataSpec)tds.Clone();
                GridVisualizationDataSpec vdsClone = proxy.Widget.VisualizationDataSpec != null ? (GridVisualizationDataSpec)vds.Clone() : null;

                // The count query only runs when the start index is present and equal to 0. Later
                // pages skip it and rely on the PagingTotalItems already stored on the proxy. A
                // grid with no columns also skips it, because the count needs column 0's field.
                if (vdsClone != null && vdsClone.Columns.Count > 0 && !NativeNullableUtility.IsNullInt(request.PagingStartIndex) && NativeDataLayerUtility.UnwrapInt(request.PagingStartIndex) == 0)
                {
                    // First retrieve the stats
                    ApplyRowCountSummarizationSpec(vdsClone.Columns[0], request);

                    var th = new TaskHandle();

                    th.AddInternalTask(GetWidgetDataOnSeparateThread(request, data =>
                    {
                        // The count is read from cell (0,0) of the aggregate result. If that cell
                        // is not convertible, -1 is used, and -1 becomes PagingTotalItems. For
                        // example, 250 matching rows give PagingTotalItems = 250.
                        rowCount = NativeDataLayerUtility.ToInt(DataTableResultHelper.GetCellValue(data, 0, 0), -1);

                        StatsLoadedForPaging(proxy, request, tdsClone, vdsClone, rowCount);

                        // The page fetch is started from inside the count callback, so it runs
                        // only after the specs are restored. It is added to the same handle the
                        // caller holds. If the count query fails, errorBlock runs and no page is
                        // fetched.
                        th.AddInternalTask(GetWidgetDataOnSeparateThread(request, successBlock, errorBlock));
                    }, errorBlock));

                    return th;
                }
            }

            return null;
        }

        /// <summary>
        /// Loads a widget with cross-filters applied. For widget types that support highlighting,
        /// it pairs that result with unfiltered data. It uses originalData when given, otherwise it
        /// runs a second load with cross-filters removed. Callbacks here are not marshaled to the
        /// main thread.
        /// </summary>
        public TaskHandle LoadDataWithHighlightForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows, bool refresh, IDataTableResult originalData, DataLayerHighlightedWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            var widgetContext = DashboardDocumentUtils.CreateWidgetContext(dashboard);

            // Needed to keep the first return until cross-filters are completed too
            IDataTableResult firstCallResult = null;

            // Merges columns of the unfiltered result with the filtered firstCallResult. The row
            // count is taken from the unfiltered table. successBlock receives the unfiltered
            // result first and the merged table second. firstCallResult must be assigned before
            // this runs.
            DataLayerWidgetSuccessBlock handleDataMerge = result =>
            {
                var mergedColumns = DataTableResultHelper.MergeHighlightedDataColumns(result.Table, firstCallResult.Table);
                var newTable = new DataTable(DataLayerContext, result.Table.Columns, mergedColumns, result.Table.RowCount, useCustomRowCount: true);
                var latestResult = new DataTableResult(proxy.Widget.Id, newTable, result.MaxCells);

                successBlock(result, latestResult);
            };

            DataLayerWidgetSuccessBlock dataSuccess = result =>
            {
                if (RVUtility.IsHighlightedDataSupported(proxy.WidgetType))
                {
                    if (originalData != null)
                    {
                        // The caller already has the unfiltered data, so no second request is
                        // made. The merge runs at once with originalData as the unfiltered side.
                        firstCallResult = result;

                        handleDataMerge(originalData);
                    }
                    else
                    {
                        // The cross-filtered result is kept, and the unfiltered data comes from
                        // the second load below.
                        firstCallResult = result;

                        // Disable cross-filters for the second call
                        widgetContext.RemoveCrossFilters();

                        // Removing the filters changes the shared widgetContext after the first
                        // load has already returned. The second load is built from that changed
                        // context. Its handle is not returned to the caller.
                        LoadDataForWidgetInternal(widgetContext, proxy.Widget, maxRows, refresh, handleDataMerge, errorBlock);
                    }
                }
                else
                {
                    // Widget types without highlighting support get the filtered result alone,
                    // with null for the merged data.
                    successBlock(result, null);
                }
            };

            // First get original data for the widget. It will be used to cross-filter other widgets
            return LoadDataForWidgetInternal(widgetContext, proxy.Widget, maxRows, refresh, dataSuccess, errorBlock);
        }

        /// <summary>
        /// Plain load from a fresh widget context. There is no paging, no null checks and no
        /// main-thread marshaling, so successBlock runs on whatever thread the data layer calls
        /// back on.
        /// </summary>
        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, Widget widget, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            var widgetContext = DashboardDocumentUtils.CreateWidgetContext(dashboard);

            return LoadDataForWidgetInternal(widgetContext, widget, maxRows, refresh, successBlock, errorBlock);
        }

        private TaskHandle LoadDataForWidgetInternal(WidgetContext widgetContext, Widget widget, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            var request = CreateWidgetDataRequest(widget, maxRows, refresh, widgetContext);

            return GetWidgetDataOnSeparateThread(request, successBlock, errorBlock);
        }

        /// <summary>
        /// Same paging and fallback flow as the WidgetWrapper overload above. The difference is
        /// that the data goes to successBlock and is not stored on the proxy.
        /// </summary>
        public TaskHandle LoadDataForWidget(IDashboardDocument dashboard, WidgetWrapper proxy, int? maxRows, bool refresh, DataLayerWidgetSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            var request = CreateWidgetDataRequest(dashboard, proxy.Widget, maxRows, refresh);

            DataLayerErrorBlock widgetErrorBlock = error =>
            {
                if (errorBlock != null)
                {
                    ErrorRetrieved(error, errorBlock);
                }
            };

            DataLayerWidgetSuccessBlock dataSuccess = data =>
            {
                // Sometimes this is being executed on the native main thread, because of the call to the native data layer layer
                // Invoking the client's success block without marshaling it to the RenderingThread causes crashes, 
                // because the PivotView doesn't create Datahandler and fails when we invoke DataHandler.LoadData
                if (successBlock != null)
                {
                    NativeRPUIUtility.ExecuteOnMainThread(() =>
                    {
                        successBlock(data);
                    });
                }
            };

            var th = GetPagedWidgetData(proxy, request, dataSuccess, widgetErrorBlock);
            if (th != null)
            {
                return th;
            }

            return GetWidgetDataOnSeparateThread(request, dataSuccess, widgetErrorBlock);
        }

        public TaskHandle PreLoadDataForWidget(WidgetWrapper proxy, DataLayerSuccessBlock notify, DataLayerErrorBlock errorBlock)
        {
            DashboardDocumentUtils.CreateWidgetContext(proxy._dashboard);
            // Preloads with no row cap and no forced refresh. notify takes no data and only
            // signals completion on the main thread.
            var request = CreateWidgetDataRequest(proxy._dashboard, proxy.Widget, null, false);
            return DataLayerContextManager.Service().PreLoadWidgetData(DataLayerContext, request, () =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    notify();
                });
            }, error =>
            {
                // ErrorRetrieved posts to the main thread itself, so this error is posted there
                // twice.
                if (errorBlock != null) { NativeRPUIUtility.ExecuteOnMainThread(() => { ErrorRetrieved(error, errorBlock); }); }
            });
        }

        /// <summary>
        /// Invokes errorBlock without a null check. Every caller in this class checks for null
        /// before calling it.
        /// </summary>
        private static void ErrorRetrieved(ReportPlusError error, DataLayerErrorBlock errorBlock)
        {
            NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                errorBlock(error);
            });
        }

        private static void DataLoaded(WidgetWrapper wrapper, IDataTableResult data, DataLayerSuccessBlock dataLoadedBlock)
        {
            // Data is assigned on the callback thread before the main-thread post, so it is
            // already set when dataLoadedBlock runs. dataLoadedBlock is not null-checked.
            wrapper.Data = data;
            NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                dataLoadedBlock();
            });
        }

        /// <summary>
        /// Returns nothing, so the caller cannot cancel this request. The date reaches notify on
        /// the main thread. notify is not null-checked, but errorBlock is.
        /// </summary>
        public void GetCachedResourceDate(BaseDataSource ds, BaseDataSourceItem dsItem, ObjectBlock notify, DataLayerErrorBlock errorBlock)
        {
            var request = new CachedResourceDateRequest(ds, dsItem);
            // Ties the request to this window's context id, as the XMLA requests below also do.
            request.Context.ApplicationContextId = ContextId;
            DataLayerContextManager.Service().GetCachedResourceDate(DataLayerContext, request, date =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    notify(date);
                });
            }, error =>
            {
                if (errorBlock != null)
                {
                    NativeRPUIUtility.ExecuteOnMainThread(() =>
                    {
                        errorBlock(error);
                    });
                }
            });
        }

        public void LoadResource(IDashboardDocument dashboard, Widget widget, bool refresh, ObjectBlock notify, DataLayerErrorBlock errorBlock)
        {
            var resourceContext = DashboardDocumentUtils.CreateResourceContext(dashboard);
            var request = new WidgetResourceRequest(widget, resourceContext);
            // The asset URL is computed before the request is sent and captured for the result, so
            // it reflects the widget as it was at the time of the call.
            string assetUrl = DashboardModelUtils.GetAssetUrl(widget);

            if (refresh)
            {
                // Same cache cutoff as widget data: a refresh rejects cached copies older than
                // now.
                request.CacheSettings.NotOlderThan = DateTime.Now;
            }

            DataLayerContextManager.Service().LoadResource(DataLayerContext, request, (info, streamableResource) =>
            {
                // Wraps the streamed content, its content type and the asset URL into one result
                // for notify.
                var resource = new ResourceResult();
                resource.Stream = streamableResource.Stream;
                resource.ContentType = info.ContentType;
                resource.AssetUrl = assetUrl;

                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    notify(resource);
                });
            }, error =>
            {
                if (errorBlock != null)
                {
                    NativeRPUIUtility.ExecuteOnMainThread(() =>
                    {
                        errorBlock(error);
                    });
                }
            });
        }

        /// <summary>
        /// Asks the editor service to create a widget from a data source item and a tabular spec.
        /// Both callbacks go to the main thread and neither is null-checked.
        /// </summary>
        public TaskHandle CreateWidget(IDashboardDocument dashboard, BaseDataSourceItem dataSourceItem, TabularDataSpec dataSpec, int expiration, ObjectBlock success, DataLayerErrorBlock error)
        {
            var widgetContext = DashboardDocumentUtils.CreateWidgetContext(dashboard);

            return DataLayerContextManager.EditorService().CreateWidget(DataLayerContext, widgetContext, dataSourceItem, widgetContext, dataSourceItem, dataSpec, expiration, w =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    success(w);
                });
            }, e =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    error(e);
                });
            });
        }

        public TaskHandle GetGlobalFilterData(GlobalFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            // The null check on dataReady runs inside the main-thread action, not before the post.
            var success = new DataLayerGlobalFilterSuccessBlock(result =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    if (dataReady != null)
                        dataReady(result);
                });
            });

            var error = new DataLayerErrorBlock(err =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    if (dataError != null)
                        dataError(err);
                });
            });

            return DataLayerContextManager.Service().GetGlobalFilterData(DataLayerContext, request, success, error);
        }

        public TaskHandle GetFilterSchema(IDashboardDocument db, BaseDataSourceItem dsItem, bool forceRefresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            // A forced refresh sets the cutoff at now, so only fresh data is accepted. Otherwise
            // the cutoff is 60 minutes back, so a schema cached up to an hour ago is accepted.
            var cacheSettings = RequestCacheSettings.CreateNotOlderThanSettings(NativeDataLayerUtility.GetDateTimeWithMinutesFromNow((forceRefresh ? 0 : -60)));
            // The request context carries every data source of the dashboard, along with this
            // window's context id.
            var context = new RequestContext(DashboardDocumentUtils.GetDataSourcesList(db.DataSources))
            {
                ApplicationContextId = ContextId
            };

            var request = new ProviderSchemaRequest(context, dsItem, cacheSettings);
            // Unlike the sibling methods, these callbacks are not posted to the main thread. They
            // run on the service's callback thread.
            return DataLayerContextManager.EditorService().GetSchema(DataLayerContext, request, fields =>
            {
                if (dataReady != null)
                {
                    dataReady(fields);
                }
            }, error =>
            {
                if (dataError != null)
                {
                    dataError(error);
                }
            });
        }

        public TaskHandle GetFilterFieldValues(Widget widget, IDashboardDocument dashboard, string fieldName, bool isQuickFilter, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            var context = DashboardDocumentUtils.CreateWidgetContext(dashboard);
            // IsQuickFilter is passed through to the data layer, which decides how it changes the
            // field values returned.
            var request = new WidgetFieldDataRequest(widget, fieldName, context) { IsQuickFilter = isQuickFilter };

            return DataLayerContextManager.EditorService().GetWidgetFieldValues(DataLayerContext, request, values =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    if (dataReady != null)
                        dataReady(values);
                });
            }, err =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    if (dataError != null)
                        dataError(err);
                });
            });
        }

        public TaskHandle GetQuickFilterData(QuickFilterDataRequest request, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            // Same pattern as GetGlobalFilterData: main-thread post, then a null check inside it.
            DataLayerQuickFilterSuccessBlock success = result =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    if (dataReady != null)
                        dataReady(result);
                });
            };

            DataLayerErrorBlock error = err =>
            {
                NativeRPUIUtility.ExecuteOnMainThread(() =>
                {
                    if (dataError != null)
                        dataError(err);
                });
            };

            return DataLayerContextManager.Service().GetQuickFilterData(DataLayerContext, request, success, error);
        }

        public TaskHandle GetCubeInfo(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler)
        {
            // No schema version is given for cube info. Both callbacks are posted through
            // NativeThreadUtility and are not null-checked.
            var r = new BaseXmlaEditorRequest(dataSource, dataSourceItem, null);
            r.Context.ApplicationContextId = ContextId;
            return DataLayerContextManager.EditorService().GetCubeInfo(DataLayerContext, r, response =>
            {
                NativeThreadUtility.ExecuteOnMainThread(delegate
                {
                    handler(response);
                });
            }, e =>
            {
                NativeThreadUtility.ExecuteOnMainThread(delegate
                {
                    errorHandler(e);
                });
            });
        }

        public TaskHandle GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var request = new BaseXmlaEditorRequest(dataSource, dataSourceItem, schemaVersion);
            request.Context.ApplicationContextId = ContextId;
            // The native list is converted before success runs, so callers receive the converted
            // list type. The same conversion is used for hierarchies, sets, levels, element paths
            // and measures below.
            var t = DataLayerContextManager.EditorService().GetDimensions(DataLayerContext, request, l => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                success(NativeDataLayerUtility.NativeListToCPList(l));
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        public TaskHandle GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var request = new XmlaEditorHierarchiesRequest(dataSource, dataSourceItem, schemaVersion, elementUniqueName);
            request.Context.ApplicationContextId = ContextId;
            var t = DataLayerContextManager.Service().GetHierarchies(DataLayerContext, request, l => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                success(NativeDataLayerUtility.NativeListToCPList(l));
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        public TaskHandle GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var request = new XmlaEditorSetsRequest(dataSource, dataSourceItem, schemaVersion, elementUniqueName);
            request.Context.ApplicationContextId = ContextId;
            var t = DataLayerContextManager.Service().GetSets(DataLayerContext, request, l => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                success(NativeDataLayerUtility.NativeListToCPList(l));
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        public TaskHandle GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName, ListBlock success, DataLayerErrorBlock errorHandler)
        {
            var request = new XmlaEditorHierarchyLevelsRequest(dataSource, dataSourceItem, schemaVersion, elementUniqueName);
            request.Context.ApplicationContextId = ContextId;
            var t = DataLayerContextManager.Service().GetHierarchyLevels(DataLayerContext, request, l => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                success(NativeDataLayerUtility.NativeListToCPList(l));
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        public TaskHandle SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, ObjectBlock success, DataLayerErrorBlock errorHandler)
        {
            var request = new XmlaEditorSearchRequest(dataSource, dataSourceItem, schemaVersion, showLevels, showSets, searchTerm);
            request.Context.ApplicationContextId = ContextId;
            // The search result is passed through as is, with no list conversion.
            var t = DataLayerContextManager.Service().SearchDimensionElements(DataLayerContext, request, o => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                success(o);
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        /// <summary>
        /// Both the result and the error go to ObjectBlock handlers. The error reaches its handler
        /// unconverted.
        /// </summary>
        public TaskHandle GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element, ObjectBlock handler, ObjectBlock errorHandler)
        {
            var request = new XmlaEditorElementPathRequest(ds, dsItem, schemaVersion, element);
            request.Context.ApplicationContextId = ContextId;
            var t = DataLayerContextManager.Service().GetDimensionElementPath(DataLayerContext, request, l => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                handler(NativeDataLayerUtility.NativeListToCPList(l));
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        public TaskHandle GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, ListBlock handler, ObjectBlock errorHandler)
        {
            // No element name is given, so the measures request is not narrowed to one element.
            var request = new XmlaEditorMeasuresRequest(ds, dsItem, schemaVersion, null);
            request.Context.ApplicationContextId = ContextId;
            var t = DataLayerContextManager.EditorService().GetMeasures(DataLayerContext, request, l => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                handler(NativeDataLayerUtility.NativeListToCPList(l));
            }), e => NativeThreadUtility.ExecuteOnMainThread(delegate
            {
                errorHandler(e);
            }));

            return t;
        }

        /// <summary>
        /// Runs synchronously: handler receives the list before this returns. The returned handle
        /// is new and tracks no work.
        /// </summary>
        public TaskHandle GetDeletionDependencies(Widget widget, string name, DashboardElementType type, ListBlock handler, ObjectBlock errorHandler)
        {
            var list = DashboardModelUtils.GetDeletionDependencies(widget, name, type);
            handler(list);
            return new TaskHandle();
        }
    }
}
