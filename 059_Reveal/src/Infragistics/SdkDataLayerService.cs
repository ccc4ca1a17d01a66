/*
 * Intercepts data-layer, editor-support and XMLA editor calls and forwards each one to a wrapped
 * IEditorSupportService. For many request types, when RevealSdkSettings.DataSourceProvider is set,
 * it first rebuilds the request from its ToJson dictionary. It then runs
 * DashboardModelFactory.ProcessDataSourceItemAsync or ProcessDataSourceItemsAsync with that
 * provider and writes any returned data sources and item into the rebuilt request. Only after that
 * does it call the wrapped service from a task continuation. The TaskHandle it returns is created
 * before the mapping finishes, and the wrapped call's handle is attached to it later. A faulted
 * mapping task goes to errorHandler, and in that case the wrapped call is not made.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.Types;
using Reveal.Sdk;
using Reveal.Sdk.Data;

namespace Infragistics
{
    /// <summary>
    /// Implements three interfaces but stores one wrapped object, so every method casting wrapped
    /// to IDataLayerService or IXmlaEditorSupport needs that object to implement the interface too;
    /// otherwise the cast throws InvalidCastException when the method runs.
    /// </summary>
    internal class SdkDataLayerService : IEditorSupportService, IDataLayerService, IXmlaEditorSupport
    {
        /// <summary>
        /// Receives every call after any data source mapping; this class holds no other state, so
        /// it is the only instance field.
        /// </summary>
        private readonly IEditorSupportService wrapped;

        public SdkDataLayerService(IEditorSupportService wrapped)
        {
            // No null check is made here, so a null wrapped object only fails later, at the first
            // forwarded call.
            this.wrapped = wrapped;
        }

        /// <summary>
        /// Cache clearing needs no data source mapping and is forwarded as is.
        /// </summary>
        public void ClearCache(IDataLayerContext context, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            ((IDataLayerService)wrapped).ClearCache(context, handler, errorHandler);
        }

        /// <summary>
        /// The two ignoreme_ parameters are never read; this method builds its own replacement
        /// context and item and passes those to the wrapped call instead.
        /// </summary>
        public TaskHandle CreateWidget(IDataLayerContext context, RequestContext requestContext, BaseDataSourceItem dsItemOriginal, RequestContext ignoreme_requestContextWithReplacements, BaseDataSourceItem ignoreme_dsItemWithReplacements, TabularDataSpec dataSpec, int expiration, DataLayerNewWidgetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The provider is read on every call rather than captured, so setting or clearing it
            // takes effect on the next request.
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                // Builds a new DataSourceItem from the original's JSON dictionary, so mapped
                // values are assigned to this object and not to dsItemOriginal. The wrapped call
                // then gets both the untouched original and the replaced version.
                BaseDataSourceItem dataSourceItemWithReplacements = new DataSourceItem((IReadOnlyDictionary<string, object>)(Dictionary<string, object>)dsItemOriginal.ToJson());
                // The request context is rebuilt the same way, so assigning DataSources below
                // changes only this new context and leaves requestContext as it was.
                RequestContext requestContextWithReplacements =
                    new RequestContext((IReadOnlyDictionary<string, object>)(Dictionary<string, object>)requestContext.ToJson());

                // This handle is returned right away, while the mapping may still be running; the
                // wrapped call's handle is added to it only inside the continuation.
                var th = new TaskHandle();

                // The continuation has no scheduler or options, so it runs on the default task
                // scheduler, not on the caller's thread.
                DashboardModelFactory.ProcessDataSourceItemAsync(requestContextWithReplacements.DataSources, dataSourceItemWithReplacements, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
                {
                    // Result does not block here, because the continuation only runs once the
                    // mapping task has finished. If that task faulted, the failure is reported
                    // through errorHandler and the wrapped call is not made.
                    if (t.IsFaulted)
                    {
                        // GetBaseException unwraps the AggregateException that a faulted task
                        // carries, so the error handler sees the innermost exception rather than
                        // the wrapper.
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    DataSourceItemMappingResult result = t.Result;
                    // A null result means the mapping returned nothing to apply, so the copies
                    // built above are passed on without changes.
                    if (result != null)
                    {
                        requestContextWithReplacements.DataSources = result.DataSources;
                        dataSourceItemWithReplacements = result.DataSourceItem;

                    }
                    // The original context and item go in the first two positions and the replaced
                    // ones in the next two, so the wrapped service gets both versions.
                    th.AddInternalTask(wrapped.CreateWidget(context, requestContext, dsItemOriginal, requestContextWithReplacements, dataSourceItemWithReplacements, dataSpec, expiration, handler, errorHandler));
                });
                return th;
            }
            // With no provider, the original context and item are passed into both the original
            // and the with-replacements slots, so the wrapped service sees no replacement.
            return wrapped.CreateWidget(context, requestContext, dsItemOriginal, requestContext, dsItemOriginal, dataSpec, expiration, handler, errorHandler);
        }


        /// <summary>
        /// This is the request-object form of CreateWidget. Its ignoreme_requestWithReplacements
        /// parameter is not read; the copy built below takes its place.
        /// </summary>
        public TaskHandle CreateWidget(IDataLayerContext context, CreateWidgetRequest requestOriginal, CreateWidgetRequest ignoreme_requestWithReplacements, DataLayerNewWidgetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                // Rebuilding the request from its JSON dictionary gives a separate request, so the
                // assignments to Context.DataSources and DataSourceItem below don't touch
                // requestOriginal.
                CreateWidgetRequest requestCopy = new CreateWidgetRequest((Dictionary<string, object>)requestOriginal.ToJson());

                var th = new TaskHandle();

                // The copy's own data source list and item are the inputs to the mapping, so the
                // result matches the objects it replaces.
                DashboardModelFactory.ProcessDataSourceItemAsync(requestCopy.Context.DataSources, requestCopy.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
                {
                    if (t.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    DataSourceItemMappingResult result = t.Result;
                    if (result != null)
                    {
                        requestCopy.Context.DataSources = result.DataSources;
                        requestCopy.DataSourceItem = result.DataSourceItem;
                    }
                    // The wrapped service gets requestOriginal unchanged next to the mapped copy.
                    th.AddInternalTask(wrapped.CreateWidget(context, requestOriginal, requestCopy, handler, errorHandler));

                });
                return th;
            }
            // Without a provider, the same request object fills both the original and the replaced
            // slot.
            return wrapped.CreateWidget(context, requestOriginal, requestOriginal, handler, errorHandler);
        }



        /// <summary>
        /// Returns void and no TaskHandle, so a caller can't track the mapping or the wrapped call;
        /// results come only through handler or errorHandler.
        /// </summary>
        public void GetCachedResourceDate(IDataLayerContext context, CachedResourceDateRequest requestOriginal, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                // The JSON rebuild is followed by CopyFromContext, which carries the original
                // context's state onto the rebuilt context before mapping.
                CachedResourceDateRequest requestCopy = new CachedResourceDateRequest((Dictionary<string, object>)requestOriginal.ToJson());
                requestCopy.Context.CopyFromContext(requestOriginal.Context);

                // The request holds one data source, so it is wrapped in a one-element list to fit
                // the list-based mapping call.
                DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { requestCopy.DataSource }, requestCopy.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
                {
                    if (t.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    DataSourceItemMappingResult result = t.Result;
                    if (result != null)
                    {
                        // Index 0 matches the one-element list passed in. For example, for the
                        // list { DataSource }, the mapped entry at position 0 replaces
                        // requestCopy.DataSource.
                        requestCopy.DataSource = result.DataSources[0];
                        requestCopy.DataSourceItem = result.DataSourceItem;
                    }
                    // Otherwise/either way
                    ((IDataLayerService)wrapped).GetCachedResourceDate(context, requestCopy, handler, errorHandler);
                });
            }
            else
            {
                ((IDataLayerService)wrapped).GetCachedResourceDate(context, requestOriginal, handler, errorHandler);
            }
        }

        /// <summary>
        /// Statistics requests are forwarded with no mapping, even when a provider is set.
        /// </summary>
        public TaskHandle GetDataStats(IDataLayerContext context, DataStatsRequest request, DataLayerStatsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ((IDataLayerService)wrapped).GetDataStats(context, request, handler, errorHandler);
        }

        /// <summary>
        /// Synchronous and done by the wrapped service; no mapping is done for URL binding
        /// expressions.
        /// </summary>
        public string GetDefaultUrlBindingExpression(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            return wrapped.GetDefaultUrlBindingExpression(ds, dsItem);
        }

        /// <summary>
        /// Unlike the request-copy methods, the XMLA editor methods run the mapping whether or not
        /// a provider is configured, and they change the caller's request object itself instead of
        /// a copy.
        /// </summary>
        public TaskHandle GetDimensionElementPath(IDataLayerContext context, XmlaEditorElementPathRequest request, DataLayerXmlaDimensionElementListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            // The request's single data source is put in a one-element list, and
            // UpdateDataSourceItem later reads index 0 of the result.
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
             {
                 if (t.IsFaulted)
                 {
                     errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                     return;
                 }
                 // Update datasource and item
                 UpdateDataSourceItem(request, t);
                 th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetDimensionElementPath(context, request, handler, errorHandler));
             });
            return th;
        }

        /// <summary>
        /// Same flow as GetDimensionElementPath: map the request's data source and item in place,
        /// then forward the request to the wrapped XMLA editor service.
        /// </summary>
        public TaskHandle GetCubeInfo(IDataLayerContext context, BaseXmlaEditorRequest request, Action<XmlaCubeInfo> handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
            {
                if (t.IsFaulted)
                {
                    errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                    return;
                }
                // Update datasource and item
                UpdateDataSourceItem(request, t);
                th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetCubeInfo(context, request, handler, errorHandler));
            });
            return th;
        }

        /// <summary>
        /// Same flow as the other XMLA editor methods: map the request in place, then forward; a
        /// mapping fault stops the wrapped call.
        /// </summary>
        public TaskHandle GetDimensions(IDataLayerContext context, BaseXmlaEditorRequest request, DataLayerXmlaDimensionListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
            {
                if (t.IsFaulted)
                {
                    errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                    return;
                }
                // Update datasource and item
                UpdateDataSourceItem(request, t);
                th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetDimensions(context, request, handler, errorHandler));
            });
            return th;
        }

        /// <summary>
        /// Expression conversion, expression info, the function list and result-type lookups have
        /// no data source and are forwarded with no change.
        /// </summary>
        public string GetEditorExpression(string internalExpression, CPList fields)
        {
            return wrapped.GetEditorExpression(internalExpression, fields);
        }

        public void GetEditorExpressionInfo(string expression, Field currentField, CPList fields, CPList variables, List<string> availableFunctions, DataLayerObjectSuccessBlock resultBlock, DataLayerErrorBlock errorBlock)
        {
            wrapped.GetEditorExpressionInfo(expression, currentField, fields, variables, availableFunctions, resultBlock, errorBlock);
        }

        public CPList GetExpressionFunctions()
        {
            return wrapped.GetExpressionFunctions();
        }

        /// <summary>
        /// This overload takes a currentField; the one below does not. Each is passed to the
        /// matching overload on the wrapped service.
        /// </summary>
        public void GetExpressionResultType(string expression, Field currentField, CPList fieldList, CPList globalVariablesList, List<string> availableFunctions, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            wrapped.GetExpressionResultType(expression, currentField, fieldList, globalVariablesList, availableFunctions, handler, errorHandler);
        }

        public void GetExpressionResultType(string expression, CPList fieldList, CPList globalVariablesList, List<string> availableFunctions, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            wrapped.GetExpressionResultType(expression, fieldList, globalVariablesList, availableFunctions, handler, errorHandler);
        }

        /// <summary>
        /// Mapping runs in two stages: first the item of every data-source-based global filter in
        /// the context, then the item of the global filter the request is for.
        /// </summary>
        public TaskHandle GetGlobalFilterData(IDataLayerContext context, GlobalFilterDataRequest requestOriginal, DataLayerGlobalFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                GlobalFilterDataRequest requestCopy =
                    new GlobalFilterDataRequest((Dictionary<string, object>)requestOriginal.ToJson());
                // After the JSON rebuild, the context state, the CacheSettings and the
                // ExecutionInfo are copied over from the original one by one. The copy therefore
                // shares these objects with requestOriginal instead of holding rebuilt ones.
                requestCopy.Context.CopyFromContext(requestOriginal.Context);
                requestCopy.CacheSettings = requestOriginal.CacheSettings;
                requestCopy.Context.ExecutionInfo = requestOriginal.Context.ExecutionInfo;

                var th = new TaskHandle();
                // The second mapping starts only in this continuation, so it begins after every
                // global filter in the context has been processed.
                ReplaceDataSourceInGlobalFiltersAsync(requestCopy.Context, RevealSdkSettings.DataSourceProvider).ContinueWith(t1 =>
                {
                    // The null-conditional passes a null item when the request has no
                    // GlobalFilter.
                    DashboardModelFactory.ProcessDataSourceItemAsync(requestCopy.Context.DataSources, requestCopy.GlobalFilter?.DataSourceItemX, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
                    {
                            if (t.IsFaulted)
                            {
                                errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                                return;
                            }
                            DataSourceItemMappingResult result = t.Result;
                            if (result != null)
                            {
                                // A mapped data source list replaces the copy's context list,
                                // while the filter's own item is replaced separately.
                                requestCopy.Context.DataSources = result.DataSources;
                                requestCopy.GlobalFilter.DataSourceItemX = result.DataSourceItem;
                            }
                        // Otherwise - keep the original datasources, possibly unmodified

                        th.AddInternalTask(((IDataLayerService)wrapped).GetGlobalFilterData(context, requestCopy, handler, errorHandler));
                    });
                });
                // Returned before either mapping stage has finished; the wrapped handle is
                // attached after both.
                return th;
            }
            return ((IDataLayerService)wrapped).GetGlobalFilterData(context, requestOriginal, handler, errorHandler);
        }

        /// <summary>
        /// Goes through the context's global filters one after another, awaiting each mapping
        /// before the next starts. For example, with three filters of which two are
        /// DataSourceBasedGlobalFilter, two mapping calls run in turn and the third filter is
        /// skipped.
        /// </summary>
        private async Task ReplaceDataSourceInGlobalFiltersAsync(GlobalFilterContext context,
            IRVDataSourceProvider provider)
        {
            // A null filter collection ends the method at once with a task that has already
            // completed.
            if (context.GlobalFilters != null)
            {
                foreach (GlobalFilter g in context.GlobalFilters)
                {
                    if (g is DataSourceBasedGlobalFilter gf)
                    {
                        // Every filter is mapped against the same context.DataSources list, and
                        // that list itself is not replaced here; only each filter's item is.
                        var result = await DashboardModelFactory.ProcessDataSourceItemAsync(context.DataSources,
                            gf?.DataSourceItemX, provider);

                        // A null result leaves that filter's item as it was, and the loop moves on
                        // to the next filter.
                        if (result != null)
                        {
                            // An exception from an awaited mapping leaves the loop and faults the
                            // returned task, so later filters are not processed.
                            gf.DataSourceItemX = result.DataSourceItem;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same XMLA flow: map the request's single data source and item in place, then forward.
        /// </summary>
        public TaskHandle GetHierarchies(IDataLayerContext context, XmlaEditorHierarchiesRequest request, DataLayerXmlaHierarchyListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
            {
                if (t.IsFaulted)
                {
                    errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                    return;
                }
                UpdateDataSourceItem(request, t);
                th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetHierarchies(context, request, handler, errorHandler));
            });
            return th;
        }

        /// <summary>
        /// Same XMLA flow as GetHierarchies, forwarding to the wrapped GetHierarchyLevels after the
        /// request is updated.
        /// </summary>
        public TaskHandle GetHierarchyLevels(IDataLayerContext context, XmlaEditorHierarchyLevelsRequest request, DataLayerXmlaLevelListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
            {
                if (t.IsFaulted)
                {
                    errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                    return;
                }
                UpdateDataSourceItem(request, t);
                th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetHierarchyLevels(context, request, handler, errorHandler));
            });
            return th;
        }

        /// <summary>
        /// Forwarded directly with no mapping step, unlike the other XMLA editor methods in this
        /// class.
        /// </summary>
        public TaskHandle GetMeasureGroups(IDataLayerContext context, XmlaEditorMeasureGroupsRequest request, DataLayerXmlaMeasureGroupListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ((IXmlaEditorSupport)wrapped).GetMeasureGroups(context, request, handler, errorHandler);
        }

        /// <summary>
        /// Same XMLA flow: the request's data source and item are replaced in place before the
        /// wrapped GetMeasures call.
        /// </summary>
        public TaskHandle GetMeasures(IDataLayerContext context, XmlaEditorMeasuresRequest request, DataLayerXmlaMeasureListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
            {
                if (t.IsFaulted)
                {
                    errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                    return;
                }
                UpdateDataSourceItem(request, t);
                th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetMeasures(context, request, handler, errorHandler));
            });
            return th;
        }

        /// <summary>
        /// Metadata lookup by provider id is forwarded as is and needs no data source mapping.
        /// </summary>
        public ProviderMetadata GetProviderMetadata(IDataLayerContext context, string providerId)
        {
            return ((IDataLayerService)wrapped).GetProviderMetadata(context, providerId);
        }

        /// <summary>
        /// Query building is passed straight through with the given data source and item, whether
        /// or not a provider is set.
        /// </summary>
        public TaskHandle GetQuery(IDataLayerContext context, IDataLayerUserContext userContext, BaseDataSource ds, BaseDataSourceItem dsItem, DataSpec dataSpec, DataLayerQuerySuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return wrapped.GetQuery(context, userContext, ds, dsItem, dataSpec, handler, errorHandler);
        }

        /// <summary>
        /// Uses the plural ProcessDataSourceItemsAsync, which is given the context's data sources,
        /// the widget's data spec and the dashboard id instead of one item.
        /// </summary>
        public TaskHandle GetQuickFilterData(IDataLayerContext context, QuickFilterDataRequest requestOriginal, DataLayerQuickFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                QuickFilterDataRequest requestCopy =
                    new QuickFilterDataRequest((Dictionary<string, object>)requestOriginal.ToJson());
                // Context state, CacheSettings and ExecutionInfo are copied from the original
                // after the JSON rebuild, so the copy keeps them.
                requestCopy.Context.CopyFromContext(requestOriginal.Context);
                requestCopy.CacheSettings = requestOriginal.CacheSettings;
                requestCopy.Context.ExecutionInfo = requestOriginal.Context.ExecutionInfo;

                var th = new TaskHandle();
                // No mapping result is read back here. The wrapped call receives requestCopy,
                // whose DataSources list and Widget.DataSpec are the same objects handed to the
                // mapping call, and it is made whatever state the mapping task ends in.
                DashboardModelFactory.ProcessDataSourceItemsAsync(requestCopy.Context.DataSources, requestCopy.Widget.DataSpec, RevealSdkSettings.DataSourceProvider, requestOriginal.DashboardId).ContinueWith(t =>
                {
                    th.AddInternalTask(((IDataLayerService)wrapped).GetQuickFilterData(context, requestCopy, handler, errorHandler));
                });
                return th;
            }
            return ((IDataLayerService)wrapped).GetQuickFilterData(context, requestOriginal, handler, errorHandler);
        }

        /// <summary>
        /// Uses RequestContext rather than Context, but otherwise follows the single-item pattern:
        /// copy, map, write back, forward.
        /// </summary>
        public TaskHandle GetSchema(IDataLayerContext context, ProviderSchemaRequest requestOriginal, DataLayerFieldsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                ProviderSchemaRequest requestCopy =
                    new ProviderSchemaRequest((Dictionary<string, object>)requestOriginal.ToJson());
                // Restores context state that the JSON rebuild may not carry, before CacheSettings
                // and ExecutionInfo are copied over from the original.
                requestCopy.RequestContext.CopyFromContext(requestOriginal.RequestContext);

                requestCopy.CacheSettings = requestOriginal.CacheSettings;
                requestCopy.RequestContext.ExecutionInfo = requestOriginal.RequestContext.ExecutionInfo;

                var th = new TaskHandle();
                DashboardModelFactory.ProcessDataSourceItemAsync(requestCopy.RequestContext.DataSources, requestCopy.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
                {
                    if (t.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    DataSourceItemMappingResult result = t.Result;
                    if (result != null)
                    {
                        requestCopy.RequestContext.DataSources = result.DataSources;
                        requestCopy.DataSourceItem = result.DataSourceItem;
                    }
                    // The wrapped service only ever sees the copy here, never requestOriginal.
                    th.AddInternalTask(wrapped.GetSchema(context, requestCopy, handler, errorHandler));
                });
                return th;
            }
            return wrapped.GetSchema(context, requestOriginal, handler, errorHandler);
        }

        /// <summary>
        /// Same XMLA flow: map in place, then forward to the wrapped GetSets.
        /// </summary>
        public TaskHandle GetSets(IDataLayerContext context, XmlaEditorSetsRequest request, DataLayerXmlaSetListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
            {
                if (t.IsFaulted)
                {
                    errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                    return;
                }
                UpdateDataSourceItem(request, t);
                th.AddInternalTask(((IXmlaEditorSupport)wrapped).GetSets(context, request, handler, errorHandler));
            });
            return th;
        }

        /// <summary>
        /// Shared by the XMLA methods; callers check IsFaulted first, so reading Result here does
        /// not surface a mapping exception.
        /// </summary>
        private void UpdateDataSourceItem(BaseXmlaEditorRequest request, Task<DataSourceItemMappingResult> t)
        {
            DataSourceItemMappingResult result = t.Result;
            // A null result leaves the request's data source and item as they were.
            if (result != null)
            {
                // Index 0 is used because each caller maps a one-element list built from
                // request.DataSource.
                request.DataSource = result.DataSources[0];
                request.DataSourceItem = result.DataSourceItem;
            }
        }

        /// <summary>
        /// Builds its copy from a clone of the widget plus a data source list taken from a
        /// WidgetContext rebuilt from the request context's JSON. Mapping therefore works on
        /// objects separate from the incoming request.
        /// </summary>
        public TaskHandle GetWidgetData(IDataLayerContext context, WidgetDataRequest request, DataLayerWidgetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                WidgetDataRequest requestCopy = request.CopyWithWidgetAndNewDataSources((Widget)request.Widget.Clone(),
                    new WidgetContext((IReadOnlyDictionary<string, object>)(Dictionary<string, object>)((RequestContext)request.Context).ToJson()).DataSources);    
                
                var th = new TaskHandle();
                // The dashboard id comes from the incoming request, and the data sources and data
                // spec come from the copy.
                DashboardModelFactory.ProcessDataSourceItemsAsync(requestCopy.Context.DataSources, requestCopy.Widget.DataSpec, RevealSdkSettings.DataSourceProvider, request.DashboardId).ContinueWith(t =>
                {
                    // Called from the continuation without looking at the mapping task, so
                    // requestCopy is forwarded in every case.
                    th.AddInternalTask(((IDataLayerService)wrapped).GetWidgetData(context, requestCopy, handler, errorHandler));
                });
                return th;
            }
            return ((IDataLayerService)wrapped).GetWidgetData(context, request, handler, errorHandler);
        }

        /// <summary>
        /// Dataset requests are forwarded unmapped, even though GetWidgetData, which has the same
        /// request type, maps its request.
        /// </summary>
        public TaskHandle GetWidgetDataset(IDataLayerContext context, WidgetDataRequest request, DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ((IDataLayerService)wrapped).GetWidgetDataset(context, request, handler, errorHandler);
        }

        /// <summary>
        /// Follows the same copy-and-plural-mapping pattern as GetQuickFilterData, then forwards to
        /// the wrapped GetWidgetFieldValues.
        /// </summary>
        public TaskHandle GetWidgetFieldValues(IDataLayerContext context, WidgetFieldDataRequest requestOriginal, DataLayerQuickFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                WidgetFieldDataRequest requestCopy =
                    new WidgetFieldDataRequest((Dictionary<string, object>)requestOriginal.ToJson());
                requestCopy.Context.CopyFromContext(requestOriginal.Context);
                requestCopy.CacheSettings = requestOriginal.CacheSettings;
                requestCopy.Context.ExecutionInfo = requestOriginal.Context.ExecutionInfo;

                var th = new TaskHandle();
                // The dashboard id is read from requestOriginal; the copy keeps the original's
                // CacheSettings and ExecutionInfo.
                DashboardModelFactory.ProcessDataSourceItemsAsync(requestCopy.Context.DataSources, requestCopy.Widget.DataSpec, RevealSdkSettings.DataSourceProvider, requestOriginal.DashboardId).ContinueWith(t =>
                {
                    th.AddInternalTask(wrapped.GetWidgetFieldValues(context, requestCopy, handler, errorHandler));
                });
                return th;
            }
            return wrapped.GetWidgetFieldValues(context, requestOriginal, handler, errorHandler);
        }

        /// <summary>
        /// Maps only the item on the widget's data spec; the null-conditionals pass a null item to
        /// the mapping call when Widget or DataSpec is missing.
        /// </summary>
        public TaskHandle LoadResource(IDataLayerContext context, WidgetResourceRequest requestOriginal, DataLayerResourceSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                WidgetResourceRequest requestCopy =
                    new WidgetResourceRequest((Dictionary<string, object>)requestOriginal.ToJson());
                requestCopy.Context.CopyFromContext(requestOriginal.Context);
                requestCopy.CacheSettings = requestOriginal.CacheSettings;
                requestCopy.Context.ExecutionInfo = requestOriginal.Context.ExecutionInfo;

                var th = new TaskHandle();
                DashboardModelFactory.ProcessDataSourceItemAsync(requestCopy.Context.DataSources, requestCopy.Widget?.DataSpec?.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
                {
                    if (t.IsFaulted)
                    {
                        errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                        return;
                    }
                    DataSourceItemMappingResult result = t.Result;
                    if (result != null)
                    {
                        requestCopy.Context.DataSources = result.DataSources;
                        // Only the copy's widget data spec gets the mapped item, together with the
                        // copy's context data sources.
                        requestCopy.Widget.DataSpec.DataSourceItem = result.DataSourceItem;
                    }
                    th.AddInternalTask(((IDataLayerService)wrapped).LoadResource(context, requestCopy, handler, errorHandler));
                });
                return th;
            }
            return ((IDataLayerService)wrapped).LoadResource(context, requestOriginal, handler, errorHandler);
        }

        /// <summary>
        /// Preloading uses the same copy and plural mapping as GetWidgetFieldValues before
        /// forwarding.
        /// </summary>
        public TaskHandle PreLoadWidgetData(IDataLayerContext context, WidgetDataRequest requestOriginal, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (RevealSdkSettings.DataSourceProvider != null)
            {
                WidgetDataRequest requestCopy =
                    new WidgetDataRequest((Dictionary<string, object>)requestOriginal.ToJson());
                requestCopy.Context.CopyFromContext(requestOriginal.Context);
                requestCopy.CacheSettings = requestOriginal.CacheSettings;
                requestCopy.Context.ExecutionInfo = requestOriginal.Context.ExecutionInfo;

                var th = new TaskHandle();
                // The continuation forwards requestCopy without checking the mapping task's
                // outcome.
                DashboardModelFactory.ProcessDataSourceItemsAsync(requestCopy.Context.DataSources, requestCopy.Widget.DataSpec, RevealSdkSettings.DataSourceProvider, requestOriginal.DashboardId).ContinueWith(t =>
                {
                    th.AddInternalTask(((IDataLayerService)wrapped).PreLoadWidgetData(context, requestCopy, handler, errorHandler));
                });
                return th;
            }
            return ((IDataLayerService)wrapped).PreLoadWidgetData(context, requestOriginal, handler, errorHandler);
        }

        /// <summary>
        /// Same XMLA flow: map the request's data source and item in place, then forward the
        /// search.
        /// </summary>
        public TaskHandle SearchDimensionElements(IDataLayerContext context, XmlaEditorSearchRequest request, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            DashboardModelFactory.ProcessDataSourceItemAsync(new List<BaseDataSource> { request.DataSource }, request.DataSourceItem, RevealSdkSettings.DataSourceProvider).ContinueWith(t =>
             {
                 if (t.IsFaulted)
                 {
                     errorHandler(ReportPlusError.CreateError(t.Exception.GetBaseException()));
                     return;
                 }
                 // Update datasource and item
                 UpdateDataSourceItem(request, t);
                 th.AddInternalTask(((IXmlaEditorSupport)wrapped).SearchDimensionElements(context, request, handler, errorHandler));
             });
            return th;
        }

        /// <summary>
        /// The URL binding check, expression validation, connection check and metadata-provider
        /// calls below are forwarded with no mapping.
        /// </summary>
        public bool SupportsUrlBinding(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            return wrapped.SupportsUrlBinding(ds, dsItem);
        }

        public ReportPlusError ValidateExpression(string expression)
        {
            return wrapped.ValidateExpression(expression);
        }

        public TaskHandle VerifyConnection(IDataLayerContext context, ProviderVerifyConnectionRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return wrapped.VerifyConnection(context, request, handler, errorHandler);
        }

        public TaskHandle GetParameters(IDataLayerContext context, MetadataProviderParametersRequest request, DataLayerPropertyDescriptorListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return wrapped.GetParameters(context, request, handler, errorHandler);
        }

        public TaskHandle GetParameterValues(IDataLayerContext context, MetadataProviderParameterValuesRequest request, DataLayerValueDescriptorListSuccessBlock successHandler, DataLayerErrorBlock errorHandler)
        {
            return wrapped.GetParameterValues(context, request, successHandler, errorHandler);
        }

        public TaskHandle GetChildren(IDataLayerContext context, MetadataProviderChildrenRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return wrapped.GetChildren(context, request, handler, errorHandler);
        }

        /// <summary>
        /// Only the root lookup casts to IDataLayerService; the other metadata-provider calls go
        /// through the wrapped IEditorSupportService directly.
        /// </summary>
        public TaskHandle GetRoot(IDataLayerContext context, MetadataProviderRootRequest request, DataLayerItemMetadataSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ((IDataLayerService)wrapped).GetRoot(context, request, handler, errorHandler);
        }
    }
}
