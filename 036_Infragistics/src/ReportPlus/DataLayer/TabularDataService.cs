/*
 * Answers widget requests for tabular data, quick-filter values, global-filter values and dataset
 * statistics by combining a query planner, data providers, chained transformations and several
 * caches. For widget data, a cache key is generated asynchronously first, then the request is
 * rewritten by any request transformations, and the data transformations run in sequence; each
 * result is either kept as a dataset or turned into a data table and stored in the tabular cache.
 * Filter-value requests check their own caches, then ask the provider directly or run
 * transformations and read distinct values, trimming the list to the requested maximum. Work is
 * chained through TaskHandle objects, so cancelling an outer handle can reach the inner steps
 * attached to it.
 */
using System;
using System.Collections.Generic;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.AdHoc;
using Infragistics.ReportPlus.DataLayer.Engine.Transformations;

namespace Infragistics.ReportPlus.DataLayer
{
	internal class TabularDataService : ITabularDataService
	{
		/// <summary>
		/// Default cap on distinct filter values, used when user settings give no positive
		/// MaxFilterSize; GetFieldValuesMaxRows adds 2 to it, so the planner then receives 3002.
		/// </summary>
		private const int FILTER_LIMIT = 3000;

		/// <summary>
		/// Used only in RunTransformations, to log each transformation at debug level.
		/// </summary>
		private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("TabularDataService");

		public TabularDataService()
		{
		}

		/// <summary>
		/// Warms the dataset cache for a data source item. The key is built with empty field lists
		/// and both flags false, so it does not depend on the widget's fields. The handle is
		/// returned at once, and the load is attached to it only when the key callback fires.
		/// </summary>
		public TaskHandle PreLoadData(IDataLayerContext context,
			TabularDataServiceRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			TaskHandle task = new TaskHandle();
			CacheKeyGenerator.GetCacheKeyWithFilters(context, request.RequestContext,
				request.DataSource, request.DataSpec.DataSourceItem,
				request.RequestContext.DataSources,
				new List<Field>(), new List<Field>(), false, false,
				request.MaxRows, request.WidgetRequest?.PagingPageSize, request.WidgetRequest?.PagingStartIndex,
					(String cacheKey, DateTime? resourceLastModified) =>
					{
						// Stored before the load so that the ProviderDataRequest built from these
						// cache settings carries the resource timestamp.
						request.CacheSettings.ResourceLastModified = resourceLastModified;
						// Attaching the inner handle lets a cancel on the returned task reach the
						// provider load.
						task.AddInternalTask(PreLoadDataForRequestWithCacheKey(context, request, cacheKey, handler, errorHandler));
					}, errorHandler);
			return task;
		}

		/// <summary>
		/// Has the provider fill a fresh loader from the dataset, then stores the loaded dataset in
		/// the dataset cache under cacheKey. The success handler runs only after the cache add
		/// completes. Errors from the provider or from the cache go straight to errorHandler.
		/// </summary>
		private static TaskHandle PreLoadDataForRequestWithCacheKey(IDataLayerContext context,
			TabularDataServiceRequest request, string cacheKey, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			long startTime = NativeDataLayerUtility.GetCurrentTime();
			var loader = context.Dataset.GetNewDataLoader(false, true, request.RequestContext.UserContext);
			NativeDataLayerUtility.Assert(loader != null, "Failed to get a data loader");
			IDataLayerContext dlContext = context;
			ProviderDataRequest pdRequest = new ProviderDataRequest(
				request.RequestContext, request.WidgetId, request.DataSource,
				request.DataSpec.DataSourceItem, request.CacheSettings);
			return request.DataProvider.PreLoadData(dlContext, pdRequest, loader, () =>
			{
				var dataset = loader.GetDataset();
				// Row count is taken from the loader before the cache add, so it reflects the
				// loaded rows even if caching later fails.
				request.RequestContext.ExecutionInfo.RowsLoaded = loader.GetRowCount();
				dlContext.Cache.DatasetCache.AddDataset(cacheKey, dataset, (cachedDataset) =>
				{
					// Elapsed time counts from before the loader was created, so it includes both
					// the provider load and the cache add.
					request.RequestContext.ExecutionInfo.LoadingTime = NativeDataLayerUtility.GetElapsedMilliseconds(startTime);
					handler();
				}, errorHandler);
			}, errorHandler);
		}

		/// <summary>
		/// Wraps the computed object for the caller. With IsDatasetPreferred the object is passed
		/// as is. Otherwise it is cast to IDataTable and wrapped in a DataTableResult, which
		/// matches the IDataTable values the non-preferred branches below produce.
		/// </summary>
		public TaskHandle GetData(IDataLayerContext context,
			TabularDataServiceRequest request, DataLayerTabularServiceSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			return GetDataForRequest(context, request, (result) =>
			{
				if (request.IsDatasetPreferred)
				{
					handler(new TabularDataServiceResponse(request.WidgetId, result, request.MaxCells));
				}
				else
				{
					DataTableResult bridgeResult = new DataTableResult(request.WidgetId, (IDataTable)result, request.MaxCells);
					handler(new TabularDataServiceResponse(request.WidgetId, bridgeResult, request.MaxCells));
				}
			}, errorHandler);
		}

		/// <summary>
		/// Plans the query, generates the cache key, applies request transformations, and only then
		/// fetches or computes the data. The order matters: the key is computed from the request
		/// before request transformations rewrite it.
		/// </summary>
		internal TaskHandle GetDataForRequest(IDataLayerContext context,
			TabularDataServiceRequest request, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// Build a query plan
			TabularQueryPlan plan;
			// Remote agent requests skip the planner, so there is neither an empty-result shortcut
			// nor a planner-built transformation list; the plan holds a single remote
			// transformation.
			if (DataLayerService.IsRemoteAgentRequest(context, request.WidgetRequest))
			{
				plan = new TabularQueryPlan();
				plan.Transformations = new List<object>();
				plan.Transformations.Add(new RemoteAgentDataTransformation());
			}
			else
			{
				TabularQueryPlanner queryPlanner = new TabularQueryPlanner();
				plan = queryPlanner.Plan(context, request, errorHandler);
				// The planner was handed errorHandler, and a null plan here ends the request
				// without calling handler.
				if (plan == null)
				{
					return new TaskHandle(); // cancelled
				}
				if (plan.EmptyResult)
				{
					// An empty result is answered synchronously with a column-less, zero-row
					// table, and no cache lookup or key generation happens.
					handler(CreateEmptyDataTable(context));
					return new TaskHandle();
				}
			}

			// get data from cache or compute
			TaskHandle task = new TaskHandle();
			// The key covers the data spec, binding fields, row and cell limits and paging.
			// WidgetRequest is dereferenced directly here, so it must be set on this path.
			CacheKeyGenerator.GetCacheKey(context, request.RequestContext,
				request.DataSource, request.DataSpec.DataSourceItem,
				request.DataSpec, request.RequestContext.DataSources,
				request.BindingFields, true, true,
				request.MaxRows, request.MaxCells, request.WidgetRequest.PagingPageSize, request.WidgetRequest.PagingStartIndex,
					(String cacheKey, DateTime? resourceLastModified) =>
					{
						// Request transformations run inside the key callback; their output
						// request, not the original, is what gets computed.
						task.AddInternalTask(PreProcessRequest(context, request, plan, (r) =>
						{
							TabularDataServiceRequest preProcessedRequest = (TabularDataServiceRequest)r;
							// Set on the pre-processed request, which may be a different object
							// from the one the key was built for.
							preProcessedRequest.CacheSettings.ResourceLastModified = resourceLastModified;
							task.AddInternalTask(
								GetDataForRequestWithCacheKey(context, preProcessedRequest, plan, cacheKey, handler, errorHandler));
						}, errorHandler));
					}, errorHandler);
			return task;
		}

		/// <summary>
		/// Resolves data for one cache key. Date ad-hoc summaries are delegated to AdHocBuilder.
		/// Everything else goes through TaskExecutionUtility under the name "TabularData:" +
		/// cacheKey. There, a cache-lookup block and a compute block feed a finish block that calls
		/// handler.
		/// </summary>
		private TaskHandle GetDataForRequestWithCacheKey(IDataLayerContext context,
			TabularDataServiceRequest request, TabularQueryPlan plan, string cacheKey, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// The type check keeps InternalAdHocTabularDataServiceRequest instances out of this
			// branch so they take the normal path. This branch uses neither the tabular cache nor
			// the unique-operation executor, and it returns an empty handle that its cancel does
			// not reach.
			if (DashboardModelUtils.IsSummarizedWithDateAdHocHierarchy(request.DataSpec.SummarizationSpec) 
				&& !(request is InternalAdHocTabularDataServiceRequest))
			{
				AdHocBuilder.GetAdHocData(context, this, request,(IDataTable dataTable) =>
				{
					handler(dataTable);
				}, errorHandler);
				return new TaskHandle();
			}
			request.RequestContext.ExecutionInfo.AddLogEntry("dataCacheKey", cacheKey);

			// check if running a unique operation for result data
			bool isUniqueOperationExecutor = false;

			// skip cache is requested (local switch and cache settings)
			bool skipCache = request.CacheSettings.SkipCache || request.CacheSettings.SkipDataCache;

			// Measured from here to the moment the compute block starts, reported as
			// TabularDataWait.
			long startTime = NativeDataLayerUtility.GetCurrentTime();
			// The first block reports a cached value or null, the second computes, the third
			// delivers the result, and the fourth reports failures. The compute block sets
			// isUniqueOperationExecutor. If the finish block runs without that block having run in
			// this call, the result is counted as a hitchride.
			return TaskExecutionUtility.Instance.Execute(context.TaskExecutor,
				"TabularData:" + cacheKey,
				 // get cached tabularData or null if not found
				(cacheCallback, runningUniqueOperation) =>
				{
					// A null result means a miss, and also comes back when skipCache is set;
					// NotOlderThan limits how old an accepted entry may be.
					GetCachedTabularData(context, cacheKey, request.CacheSettings.NotOlderThan, skipCache, request.RequestContext.ExecutionInfo, (cachedTabularData) =>
					{
						// Counts a cache hit found while a unique operation is running.
						if (runningUniqueOperation && cachedTabularData != null)
						{
							request.RequestContext.ExecutionInfo.AddMetric("TabularData_cacheHitInUniqueOperation", 1);
						}
						cacheCallback(cachedTabularData);
					}, (e) => cacheCallback(e));
				}, (finishBlock) =>
				{
					request.RequestContext.ExecutionInfo.AddMetric("TabularDataWait", NativeDataLayerUtility.GetElapsedMilliseconds(startTime));
					isUniqueOperationExecutor = true;

					// Non-date ad-hoc summaries are computed here, inside the unique operation,
					// unlike the date case above. Their table is not written to the tabular cache
					// by this code.
					if (DashboardModelUtils.IsSummarizedWithAdHocHierarchy(request.DataSpec.SummarizationSpec) && !(request is InternalAdHocTabularDataServiceRequest))
					{
						AdHocBuilder.GetAdHocData(context, this, request, (IDataTable dataTable) => {
							finishBlock(true, dataTable);
						}, (e) => { finishBlock(false, e); });
						return;
					}
					// The chain starts at index 0 with no input dataset; RunTransformations reads
					// transformations[0] directly, so the plan must hold at least one
					// transformation.
					RunTransformations(context, request, null, plan.Transformations, 0,
					   // finish handler
						(result) =>
						{
							// Dataset-preferred results are never written to the tabular cache
							// here. A table result is converted to a dataset unless it is
							// truncated, in which case the request fails with a resource error.
							if (request.IsDatasetPreferred)
							{
								if (result is IDataTableResult)
								{
									IDataTableResult dataTable= (IDataTableResult)result;
									if(dataTable.Table.Truncated)
									{
										finishBlock(false, new ReportPlusError("The resource usage of this request is too high. " +
											"If possible, apply filters on the data in order to reduce the number of rows/columns in the result."));
									}
									else
									{
										DataLayerService.ConvertTableToDataset(context, request.RequestContext, dataTable.Table,
				(dataset) => {
					finishBlock(true, dataset);
				}, (e) => { finishBlock(false, e); });

									}
								}
								else
								{
									finishBlock(true, (TransformDataset)result);
								}
							}
							else
							{
								// A table produced directly by a transformation is cached and
								// returned as is.
								if (result is IDataTableResult)
								{
									IDataTable dataTable = ((IDataTableResult)result).Table;
									StoreTabularDataInCache(context, request, cacheKey, skipCache,
											() => { finishBlock(true, dataTable); }, (e) => { finishBlock(false, e); }, dataTable);
								}
								else
								{
									TransformDataset trDataset = (TransformDataset)result;

									// Derives the row limit passed to GetTabularData (held in
									// cols) from the cell budget and MaxRows. Example: 4 fields,
									// MaxCells 1000 and MaxRows 100 give 1000/4 = 250, then
									// min(250, 100) = 100. With MaxCells null, maxCells is 0 and
									// cols is 0, so cols becomes MaxRows. With zero fields, both
									// maxCells and cols are 0.
									int fields = trDataset.Dataset.GetMetadata().Fields.Count;
									int maxCells = fields == 0 ? 0 : NativeDataLayerUtility.UnwrapInt(request.MaxCells, 0);
									int cols = fields == 0 ? 0 : maxCells / fields;
									if (!NativeDataLayerUtility.IsNull(request.MaxRows))
									{
										int maxRows = NativeDataLayerUtility.UnwrapInt(request.MaxRows);
										if (cols <= 0)
										{
											cols = maxRows;
										}
										else
										{
											cols = Math.Min(cols, maxRows);
										}
									}
									long startTimeDS2Tab = NativeDateUtility.GetCurrentTime();
									trDataset.Dataset.GetTabularData(context, request.RequestContext, cols, (InMemoryDataTable) =>
									{
										request.RequestContext.ExecutionInfo.AddMetric("datasetToTabularDataTime", NativeDateUtility.GetElapsedMilliseconds(startTimeDS2Tab));
										// Builds column metadata from the data spec, then applies
										// the cell budget to the finished table before caching it.
										DataTable table = CreateDataTable(context, InMemoryDataTable, request.DataSpec, request.IgnoreMkFormatting, trDataset.TransposedFields);
										table.TruncateIfNeeded(maxCells);
										StoreTabularDataInCache(context, request, cacheKey, skipCache,
											() => { finishBlock(true, table); }, (e) => { finishBlock(false, e); }, table);
									}, (e) => { finishBlock(false, e); }		
									);
								}
							}
						},
						(e) => { // error handler
							finishBlock(false, e);
						});
				},
				// finish handler hit by server that executed the task when it is done with the task
				(o, ownsResult) =>
				{
					// Runs for every caller sharing this operation, including those whose compute
					// block did not run.
					if (!isUniqueOperationExecutor)
					{
						request.RequestContext.ExecutionInfo.AddMetric("TabularData_hitchride", 1);
					}
					handler(o);
				},
				// error hit if handler passed to execute was not hit (e.g. something went wrong on the server side)
				(e) =>
				{
					// Failures reaching this point are cast to ReportPlusError before being
					// reported.
					errorHandler((ReportPlusError)e);
				});
		}

		/// <summary>
		/// Reads the tabular cache unless skipCache is set, in which case it reports null without
		/// touching the cache. The fetch time is recorded for misses too. DataCacheHit is set only
		/// when a value comes back.
		/// </summary>
		private static void GetCachedTabularData(IDataLayerContext context, String cacheKey,
			DateTime? notOlderThan, bool skipCache, RequestExecutionInformation executionInfo,
			DataLayerCachedTabularDataSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			if (skipCache)
			{
				handler(null);
				return;
			}
			long startTimeDataCache = NativeDataLayerUtility.GetCurrentTime();
			context.Cache.TabularDataCache.GetCachedTabularData(cacheKey, notOlderThan, (o) =>
			{
				executionInfo.AddMetric("dataCacheFetchTime",
					NativeDataLayerUtility.GetElapsedMilliseconds(startTimeDataCache));
				if (o != null)
				{
					executionInfo.DataCacheHit = true;
				}
				handler(o);
			}, errorHandler);
		}

		/// <summary>
		/// Writes the table to the tabular cache and calls handler only after the write completes.
		/// With skipCache, the write is skipped and handler is called at once. A failed write goes
		/// to errorHandler, which in GetDataForRequestWithCacheKey fails the whole operation.
		/// </summary>
		private static void StoreTabularDataInCache(IDataLayerContext context, TabularDataServiceRequest request,
			string cacheKey, bool skipCache, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler,IDataTable dataTable)
		{
			if (skipCache)
			{
				handler();
				return;
			}
			long startTimeCache = NativeDateUtility.GetCurrentTime();
			context.Cache.TabularDataCache.AddData(cacheKey, dataTable, () =>
			{
				request.RequestContext.ExecutionInfo.AddMetric("cacheDataTableTime",
					NativeDateUtility.GetElapsedMilliseconds(startTimeCache));
				handler();
			}, errorHandler);
		}

		/// <summary>
		/// Runs the plan's request transformations in order. If there are none, handler is called
		/// synchronously with the same request and a fresh, unconnected handle is returned.
		/// </summary>
		private static TaskHandle PreProcessRequest(IDataLayerContext context,
			TabularDataServiceRequest request, TabularQueryPlan plan, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			if (plan.RequestTransformations != null && plan.RequestTransformations.Count > 0)
			{
				return RunRequestTransformations(context, request, plan.RequestTransformations, 0, handler, errorHandler);
			}
			else
			{
				TaskHandle taskHandle = new TaskHandle();
				handler(request);
				return taskHandle;
			}
		}

		/// <summary>
		/// Quick-filter values, cached in QuickFilterCache. SkipCache bypasses both key generation
		/// and the cache, for reads and writes. On a miss, the computed values are stored before
		/// handler is called; on a hit, DataCacheHit is set. The inner task is assigned rather than
		/// added, so the returned handle can follow the computation.
		/// </summary>
		public TaskHandle GetFieldData(IDataLayerContext context,
			TabularDataServiceFieldDataRequest request, DataLayerQuickFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			if (request.CacheSettings.SkipCache)
			{
				return GetFieldDataInternal(context, request, handler, errorHandler);
			}
			TaskHandle task = new TaskHandle();
			CacheKeyGenerator.GetTabularQuickFilterCacheKey(context, request,
					(String cacheKey, DateTime? resourceLastModified) =>
					{
						request.CacheSettings.ResourceLastModified = resourceLastModified;
				context.Cache.QuickFilterCache.GetCachedValues(cacheKey, request.CacheSettings.NotOlderThan,
					(cachedValues) =>
					{
						if (cachedValues == null)
						{
							task.InternalTask = GetFieldDataInternal(context, request, (fv) =>
							{
								context.Cache.QuickFilterCache.AddValues(cacheKey, fv, () => { handler(fv); }, errorHandler);
							}, errorHandler);
						}
						else
						{
							// set the isCached property 
							request.RequestContext.ExecutionInfo.DataCacheHit = true;
							handler(cachedValues);
						}
					}, errorHandler);
			}, errorHandler);
			return task;
		}

		/// <summary>
		/// Computes quick-filter values either through the provider or through the plan's
		/// transformations. The returned handle sets a shared flag that suppresses the handler and
		/// cancels the provider task if one started. The transformation chain's handle is not kept,
		/// so on that path cancelling only suppresses the handler.
		/// </summary>
		private static TaskHandle GetFieldDataInternal(IDataLayerContext context,
			TabularDataServiceFieldDataRequest request, DataLayerQuickFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			TaskHandle providerTask = null;
			bool cancelled = false;

			TabularFieldValuesQueryPlan plan;
			if (DataLayerService.IsRemoteAgentRequest(context, request.OriginalRequest))
			{
				plan = new TabularFieldValuesQueryPlan();
				plan.Transformations = new List<object>();
				plan.Transformations.Add(new RemoteAgentDataTransformation());
			}
			else
			{ 
				TabularQueryPlanner queryPlanner = new TabularQueryPlanner();
				// The limit comes from user settings (or FILTER_LIMIT) plus 2; see
				// GetFieldValuesMaxRows.
				int backstopMaxRows = GetFieldValuesMaxRows(context, request.RequestContext);
				plan = queryPlanner.PlanQuickFilter(context, request, backstopMaxRows, errorHandler);
				if (plan == null)
				{
					return new TaskHandle(); // cancelled
				}
			}
			// The provider loads distinct values straight into an in-memory loader, and no
			// transformations run.
			if (plan.ResolvedByProvider)
			{
				var fieldLoader = new InMemoryFieldDataLoader();
				var dataLoader = new FieldWrappedDataLoader(fieldLoader);
				providerTask = request.DataProvider.LoadDistinctValues(context, plan.ProviderRequest, dataLoader,
					() =>
					{
						if (!cancelled)
						{
							ValuesResult valuesResult = new ValuesResult();
							valuesResult.Values = QuickFilterResultBuilder.GetFilterValues(context, plan.Field, fieldLoader.Values);
							// Trimming to plan.MaxRows minus 2 marks the result as truncated when
							// the provider returned more than that.
							handler(GetQuickFilterValuesResult(valuesResult, plan.MaxRows, plan.Field.FieldType,false));
						}
					}, errorHandler);
			}
			else
			{
				RunTransformations(context, request, null, plan.Transformations, 0,
					(trDataset) =>
					{
						if (!cancelled)
						{
							if (trDataset is ValuesResult) // Bridge servers
							{
								handler((ValuesResult)trDataset);
							}
							else
							{
								var dataset = ((TransformDataset)trDataset).Dataset;
								var field = plan.Field;
								var maxRows = plan.MaxRows;
								// Quick filters request no extra columns and no value ordering;
								// maxRows bounds the distinct values read.
								dataset.GetFieldDistinctValues(context, request.RequestContext, 
									field.FieldName, field.FieldType, null, false, maxRows,
									(data) =>
									{
										ValuesResult valuesResult = new ValuesResult();
										valuesResult.Values = QuickFilterResultBuilder.GetFilterValuesFromData(context, field, data);
										handler(GetQuickFilterValuesResult(valuesResult, maxRows, field.FieldType,false));
									}, errorHandler);
							}

						}
					}, (e) => { errorHandler(e); });
			}
			return new TaskHandle(() =>
			{
				cancelled = true;
				if (providerTask != null)
				{
					providerTask.Cancel();
				}
			});
		}

		/// <summary>
		/// Same cache-then-compute flow as GetFieldData, but it uses GlobalFilterCache and does not
		/// set DataCacheHit on a hit.
		/// </summary>
		public TaskHandle GetGlobalFilterData(IDataLayerContext context,
			TabularDataServiceGlobalFilterRequest request, DataLayerGlobalFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			if (request.CacheSettings.SkipCache)
			{
				return GetGlobalFilterDataInternal(context, request, handler, errorHandler);
			}
			TaskHandle task = new TaskHandle();
			CacheKeyGenerator.GetTabularGlobalFilterCacheKey(context, request,
					(String cacheKey, DateTime? resourceLastModified) =>
					{
						request.CacheSettings.ResourceLastModified = resourceLastModified;
						context.Cache.GlobalFilterCache.GetCachedValues(cacheKey, request.CacheSettings.NotOlderThan,
							(cachedValues) =>
							{
								if (cachedValues == null)
								{
									task.InternalTask = GetGlobalFilterDataInternal(context, request, (gfv) =>
									{
										context.Cache.GlobalFilterCache.AddValues(cacheKey, gfv, () => { handler(gfv); }, errorHandler);
									}, errorHandler);
								}
								else
								{
									handler(cachedValues);
								}
							}, errorHandler);
					}, errorHandler);
			return task;
		}

		/// <summary>
		/// Global-filter counterpart of GetFieldDataInternal, with the same cancellation flag and
		/// provider handle. It also supports extra selected fields, label or value ordering, and
		/// hierarchical expansion.
		/// </summary>
		private static TaskHandle GetGlobalFilterDataInternal(IDataLayerContext context,
			TabularDataServiceGlobalFilterRequest request, DataLayerGlobalFilterSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			TaskHandle providerTask = null;
			bool cancelled = false;

			TabularFieldValuesQueryPlan plan;
			if (DataLayerService.IsRemoteAgentRequest(context, request.OriginalRequest))
			{
				plan = new TabularFieldValuesQueryPlan();
				plan.Transformations = new List<object>();
				plan.Transformations.Add(new RemoteAgentDataTransformation());
			}
			else
			{ 
				TabularQueryPlanner queryPlanner = new TabularQueryPlanner();
				int backstopMaxRows = GetFieldValuesMaxRows(context, request.RequestContext);
				plan = queryPlanner.PlanGlobalFilter(context, request, backstopMaxRows, errorHandler);
				if (plan == null)
				{
					return new TaskHandle(); // cancelled
				}

			}
			if (plan.ResolvedByProvider)
			{
				// The loader's limit is the provider request's MaxRows minus 2; for example, 3002
				// gives 3000.
				GlobalFilterDataLoader dataLoader = new GlobalFilterDataLoader(context, plan.Field,
					NativeDataLayerUtility.UnwrapInt(plan.ProviderRequest.MaxRows, 0) - 2);
				providerTask = request.DataProvider.LoadDistinctValues(context, plan.ProviderRequest, dataLoader,
					() =>
					{
						if (!cancelled)
						{
							handler(dataLoader.GetResult());
						}
					}, errorHandler);
			}
			else
			{
				// The global-filter request is converted to a data request because the
				// transformations take a TabularDataServiceRequest.
				RunTransformations(context, request.GetDataRequest(), null, plan.Transformations, 0,
					(trDataset) =>
					{
						if (!cancelled)
						{
							if (trDataset is GlobalFilterValuesResult) // Bridge servers
							{
								handler((GlobalFilterValuesResult)trDataset);
							}
							else
							{
								var dataset = ((TransformDataset)trDataset).Dataset;
								var field = plan.Field;
								var additionalSelectFields = plan.AdditionalSelectedFields;
								var maxRows = plan.MaxRows;
								// Values are ordered by value unless the filter sorts by label.
								var isOrderedByValue = !request.GlobalFilter.SortByLabel;
								dataset.GetFieldDistinctValues(context, request.RequestContext,
									field.FieldName, field.FieldType, additionalSelectFields, isOrderedByValue, maxRows,
									(data) =>
									{
										// Builds the value list, following ExpansionPath when the
										// plan is hierarchical. It is trimmed with the
										// global-filter flag, and the names of the columns
										// actually returned are recorded.
										var trnsDataset = GlobalFilterResultBuilder.LoadValues(context, data, field.FieldName, plan.Hierarchical, request.ExpansionPath);
										var rslt = GetGlobalFilterValuesResult(trnsDataset, maxRows, field.FieldType, true);
										rslt.IncludedFields = GlobalFilterResultBuilder.GetFieldNames(data.DataColumns);
										handler(rslt);
									}, errorHandler);
							}
						}
					}, (e) => { errorHandler(e); });
			}
			return new TaskHandle(() =>
			{
				cancelled = true;
				if (providerTask != null)
				{
					providerTask.Cancel();
				}
			});
		}

		private static int GetFieldValuesMaxRows(IDataLayerContext context,
			IDataLayerRequestContext requestContext)
		{
			// Make sure isDataTruncated is hit (if data will be truncated)
			int fvlimit = NativeNullableUtility.UnwrapInt(GetMaxFilterSize(context, requestContext), 0);
			return (fvlimit > 0 ? fvlimit : FILTER_LIMIT) + 2;
		}

		/// <summary>
		/// Runs transformations[index] on the given dataset and recurses with its result until the
		/// list ends, then calls handler with the last result. Each step's time is recorded under
		/// its name plus "Time". The returned handle collects the inner handles, so a cancel stops
		/// the chain at the next completed step.
		/// </summary>
		private static TaskHandle RunTransformations(IDataLayerContext context,
			TabularDataServiceRequest request, TransformDataset dataset, List<Object> transformations, int index,
			DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// Indexes without a bounds check, so callers must pass a non-empty list and an index
			// within it.
			var transformation = (IDatasetTransformation)transformations[index];
			TaskHandle task = new TaskHandle();
			long start = NativeDataLayerUtility.GetCurrentTime();
			logger.Debug("Running transformation {} for widgetId: {}", transformation.TransformationName, request.WidgetId);
			task.AddInternalTask(transformation.Transform(context, request, dataset,
					(resultDataset) =>
					{
						// A step that finishes after cancellation neither records its time nor
						// starts the next step.
						if (task.IsCancelled)
						{
							return;
						}
						request.RequestContext.ExecutionInfo.AddMetric(transformation.TransformationName + "Time",
							NativeDataLayerUtility.GetElapsedMilliseconds(start));
						int nextIndex = index + 1;
						if (nextIndex < transformations.Count)
						{
							// Intermediate results are cast to TransformDataset; only the last
							// step's result may be another type, such as a table result or a
							// values result.
							task.AddInternalTask(
								RunTransformations(context, request, (TransformDataset)resultDataset,
									transformations, nextIndex, handler, errorHandler));
						}
						else
						{
							handler(resultDataset);
						}
					}, errorHandler));
			return task;
		}

		/// <summary>
		/// Like RunTransformations but rewrites the request: each transformation receives the
		/// previous step's request, and the last one is given to handler. Cancellation uses a
		/// captured flag, and currentTask is reassigned to the latest step's handle so the returned
		/// handle cancels whatever is running.
		/// </summary>
		private static TaskHandle RunRequestTransformations(IDataLayerContext context,
			TabularDataServiceRequest request, List<Object> transformations, int index,
			DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			var transformation = (ITabularRequestTransformation)transformations[index];
			bool cancelled = false;
			TaskHandle currentTask = null;
			long start = NativeDataLayerUtility.GetCurrentTime();
			currentTask = transformation.Transform(context, request,
					(resultRequest) =>
					{
						if (cancelled)
						{
							return;
						}
						request.RequestContext.ExecutionInfo.AddMetric(transformation.TransformationName + "Time",
							NativeDataLayerUtility.GetElapsedMilliseconds(start));
						int nextIndex = index + 1;
						if (nextIndex < transformations.Count)
						{
							currentTask = RunRequestTransformations(context, (TabularDataServiceRequest)resultRequest,
								transformations, nextIndex, handler, errorHandler);
						}
						else
						{
							handler(resultRequest);
						}
					}, errorHandler);
			return new TaskHandle(() =>
			{
				cancelled = true;
				if (currentTask != null)
				{
					currentTask.Cancel();
				}
			});
		}

		/// <summary>
		/// Loads the full data source item through a table provider, caches the dataset, and
		/// returns the loader's statistics. The returned handle is not linked to the load, so
		/// cancelling it has no effect.
		/// </summary>
		public TaskHandle GetDataStats(IDataLayerContext context,
			DataStatsRequest request, DataLayerStatsSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			NativeDataLayerUtility.Assert(request != null, "No DataStatsRequest provided");
			RequestContext rc = request.Context;
			BaseDataSource ds = request.DataSource;
			BaseDataSourceItem dataSourceItem = request.DataSourceItem;
			NativeDataLayerUtility.Assert(rc != null, "No RequestContext provided");
			NativeDataLayerUtility.Assert(ds != null, "No DataSource provided");
			NativeDataLayerUtility.Assert(dataSourceItem != null, "No DataSourceItem provided");
			// Reached only if the assert above lets execution continue.
			if (ds == null)
			{
				errorHandler(new ReportPlusError("" + "DataSource not found" + ": "
					+ dataSourceItem.DataSourceId));
				return new TaskHandle();
			}
			String providerName = ds.Provider;
			IDataProvider DataProvider = context.GetDataProvider(providerName);
			if (DataProvider == null)
			{
				errorHandler(new ReportPlusError("No data provider found: " + providerName));
				return new TaskHandle();
			}
			// Only table providers expose the LoadData call used below.
			if (!(DataProvider is Api.ITableDataProvider))
			{
				errorHandler(new ReportPlusError("DataProvider is not a table provider"));
				return new TaskHandle();
			}
			ITableDataProvider dataProvider = (ITableDataProvider)DataProvider;
			var loader = context.Dataset.GetNewDataLoader(true, true, request.Context.UserContext);
			NativeDataLayerUtility.Assert(loader != null, "Failed to get a data loader");
			ProviderDataRequest pdRequest = new ProviderDataRequest(rc, request.WidgetId,
				ds, dataSourceItem, request.CacheSettings);
			// The dataset is cached under a key with no fields, filters or limits before the
			// statistics are reported.
			dataProvider.LoadData(context, pdRequest, loader, () =>
			{
				// Cache the result
				CacheKeyGenerator.GetCacheKeyWithFilters(context, request.Context,
					request.DataSource, dataSourceItem, request.Context.DataSources,
					null, null, false, false, null, null, null,
						(String cacheKey, DateTime? resourceLastModified) =>
						{
							context.Cache.DatasetCache.AddDataset(cacheKey, loader.GetDataset(), (cachedDataset) =>
							{
								// Statistics are read from the loader only after the dataset cache
								// add succeeds.
								handler(loader.GetDatasetStats());
							}, errorHandler);
						}, errorHandler);
			}, errorHandler);
			return new TaskHandle();
		}

		/// <summary>
		/// Wraps the in-memory result with column metadata and carries over its truncated flag.
		/// </summary>
		private static DataTable CreateDataTable(IDataLayerContext context, Api.InMemoryDataTable imTable,
			TabularDataSpec spec, bool ignoreMk, List<Field> transposedFields)
		{
			return new DataTable(context, GetResultMetadata(imTable, spec),
				imTable.DataColumns, imTable.RowCount, imTable.HasTotalsRow, transposedFields) {Truncated = imTable.Truncated};
		}

		/// <summary>
		/// Builds column metadata for the result. For summarized specs, the first row field comes
		/// first. The next adhocFieldCount row fields are skipped, then the rest follow. Value
		/// fields are cycled over the remaining data columns. Example: rows A,B,C,D with 2 ad-hoc
		/// fields give columns A and D. Then, with values V1,V2 and 6 data columns, columns 2..5
		/// get V1,V2,V1,V2. Otherwise, each data column is matched to an active field by name.
		/// </summary>
		private static List<TableColumn> GetResultMetadata(InMemoryDataTable data, TabularDataSpec spec)
		{
			SummarizationSpec summarizationSpec = spec.SummarizationSpec;
			// Transposed specs are matched against TransposedFields instead of Fields.
			List<Field> activeFields = spec.IsTransposed ? spec.TransposedFields : spec.Fields;
			if (DashboardModelUtils.IsSummarized(summarizationSpec))
			{
				List<TableColumn> fields = new List<TableColumn>();

				// Convert each pivot field to the corresponding gridcolumn
				List<SummarizationDimensionField> rows = summarizationSpec.Rows;
				List<SummarizationValueField> values = DashboardModelUtils.GetVisibleValues(summarizationSpec.Values);

				int fieldsIndex = 0;
				if (!DashboardModelUtils.IsEmptySummarizationFieldsArray(rows))
				{
					int size = rows.Count;
					int adhocFieldCount = DashboardModelUtils.GetAdhocFieldCount(summarizationSpec);
					fields.Add(GetColumnForSummarizationRow(rows[0], activeFields));
					int start = adhocFieldCount + 1;
					fieldsIndex = 1;
					for (int i = start; i < size; i++)
					{
						fields.Add(GetColumnForSummarizationRow(rows[i], activeFields));
						fieldsIndex++;
					}
				}
				if (!DashboardModelUtils.IsEmptySummarizationValuesArray(values))
				{
					int columnsSize = values.Count;
					int size = data.ColumnCount;
					int index = 0;
					for (int i = fieldsIndex; i < size; i++)
					{
						var value = values[index % columnsSize];
						// fieldsIndex equals i on every pass, so each value column describes the
						// data column at the same position.
						fields.Add(GetColumnForSummarizationValue(value, data.GetDataColumn(fieldsIndex), activeFields));
						fieldsIndex++;
						index++;
					}
				}

				// this makes sure the table has labels for fields accordingly
				// not properly configured ad-hoc fields may be missing this information
				int datatableColsNumber = data.ColumnCount;
				for (int c = 0; c < datatableColsNumber; c++)
				{
					// Overwrites every data column's label with the computed one, which relies on
					// fields having at least as many entries as data columns.
					data.GetDataColumn(c).label = fields[c].Label;
				}

				// this right now happens with adhoc measure field that has not been configured.
				if (fields.Count > datatableColsNumber)
				{
					// Extra metadata entries beyond the data columns are dropped so the two lists
					// line up.
					List<TableColumn> updatedFields = new List<TableColumn>();
					for (int i = 0; i < datatableColsNumber; i++)
						updatedFields.Add(fields[i]);
					fields = updatedFields;
				}
				return fields;
			}

			List<TableColumn> columns = new List<TableColumn>();

			// Convert the server data columns to grid columns
			int dcCount = data.ColumnCount;
			for (int i = 0; i < dcCount; i++)
			{
				DataColumn dataColumn = data.GetDataColumn(i);
				Field field = DashboardModelUtils.GetField(activeFields, dataColumn.name);

				FieldTableColumn column = new FieldTableColumn();
				column.Name = dataColumn.name;
				column.SourceField = field;

				// Only a missing label is filled: the field label first, then the field name, then
				// the column name.
				if (dataColumn.label == null)
				{
					if (field != null)
					{
						dataColumn.label = field.FieldLabel == null ? field.FieldName : field.FieldLabel;
					}
					else
					{
						dataColumn.label = dataColumn.name;
					}
				}

				// A matched field decides the column's label and type, overriding whatever the
				// data column reports.
				if (field != null)
				{
					column.Label = field.FieldLabel == null ? field.FieldName : field.FieldLabel;
					column.Type = field.FieldType;
				}
				else
				{
					column.Label = dataColumn.label;
					column.Type = dataColumn.type;
				}

				columns.Add(column);
			}
			return columns;
		}

		/// <summary>
		/// Date row fields get a date dimension column. When no active field matches, the type
		/// falls back to String and the label is left unset.
		/// </summary>
		private static PivotDimensionColumn GetColumnForSummarizationRow(
			SummarizationDimensionField rowField, List<Field> activeFields)
		{
			PivotDimensionColumn column;
			if (rowField is SummarizationDateField) {
				column = new PivotDateDimensionColumn();
			} else {
				column = new PivotDimensionColumn();
			}
			column.Name = rowField.FieldName;
			column.DimensionField = rowField;
			Field field = DashboardModelUtils.GetField(activeFields, rowField.FieldName);
			column.SourceField = field;
			if (field != null)
			{
				column.Label = DashboardModelUtils.GetFieldDisplayName(field);
				column.Type = field.FieldType;
			}
			else
			{
				column.Type = DashboardDataType.String;
			}
			return column;
		}

		/// <summary>
		/// Name, label and type come from the result column, with the label falling back to the
		/// name. A source field is looked up only when the value field has a name.
		/// </summary>
		private static PivotMeasureColumn GetColumnForSummarizationValue(
			SummarizationValueField valueField, Api.DataColumn resultColumn, List<Field> activeFields)
		{
			PivotMeasureColumn column = new PivotMeasureColumn();
			column.Name = resultColumn.name;
			column.Label = resultColumn.label == null ? resultColumn.name : resultColumn.label;
			column.Type = resultColumn.type;
			column.ValueField = valueField;
			if (valueField.FieldName != null)
			{
				column.SourceField = DashboardModelUtils.GetField(activeFields, valueField.FieldName);
			}
			column.IsTotalColumn = resultColumn.IsTotalColumn;
			return column;
		}

		/// <summary>
		/// Used for plans marked as empty results: no columns, no rows, no totals row.
		/// </summary>
		private static DataTable CreateEmptyDataTable(IDataLayerContext context)
		{
			return new DataTable(context, new List<TableColumn>(),
				new List<Object>(), 0, false);
		}

		private static ValuesResult GetQuickFilterValuesResult(ValuesResult valuesResult, int? maxRows, DashboardDataType fieldType, Boolean isGlobalFilter)
		{
			return (ValuesResult)ProcessValuesResult(valuesResult, maxRows, fieldType, isGlobalFilter);
		}

		private static GlobalFilterValuesResult GetGlobalFilterValuesResult(
			List<GlobalFilterValue> valuesResultList, int? maxRows, DashboardDataType fieldType, Boolean isGlobalFilter)
		{
				return (GlobalFilterValuesResult)ProcessValuesResult(new GlobalFilterValuesResult(){ Values = valuesResultList}, maxRows, fieldType, isGlobalFilter);
		}

		/// <summary>
		/// Trims a values result to maxRows minus 2 and flags it as truncated when it holds more.
		/// Example: maxRows 3002 and 3001 values keep 3000 and set IsDataTruncated. A null, zero or
		/// negative maxRows means no limit. ItemType is set in every case.
		/// </summary>
		private static BaseDataResult ProcessValuesResult(BaseDataResult valuesResult, int? maxRows, DashboardDataType fieldType, Boolean isGlobalFilter)
		{
			int maxRowsNd = NativeNullableUtility.UnwrapInt(maxRows, 0);
			int maxRowsNdMinusTwo = maxRowsNd > 0 ? maxRowsNd - 2 : Int32.MaxValue;
			if (isGlobalFilter)
			{
				GlobalFilterValuesResult globalFilterValuesResult = (GlobalFilterValuesResult)valuesResult;
				List<GlobalFilterValue> filterValues2 = new List<GlobalFilterValue>();
				if (globalFilterValuesResult.Values.Count > maxRowsNdMinusTwo)
				{
					// Remove the extra row to check isDataTruncated
					for (int i = 0; i < maxRowsNdMinusTwo; i++)
					{
						filterValues2.Add(globalFilterValuesResult.Values[i]);
					}
					globalFilterValuesResult.Values = filterValues2;
					globalFilterValuesResult.IsDataTruncated = true;
				}
			}
			else
			{
				ValuesResult valueResult = (ValuesResult)valuesResult;
				List<FilterValue> filterValues = new List<FilterValue>();
				if (valueResult.Values.Count > maxRowsNdMinusTwo)
				{
					// Remove the extra row to check isDataTruncated
					for (int i = 0; i < maxRowsNdMinusTwo; i++)
					{
						filterValues.Add(valueResult.Values[i]);
					}
					valueResult.Values = filterValues;
					valueResult.IsDataTruncated = true;
				}
			}
			valuesResult.ItemType = fieldType;
			return valuesResult;
		}

		/// <summary>
		/// Returns the user's MaxFilterSize, or null when there is no settings service or no
		/// settings for this user.
		/// </summary>
		private static int? GetMaxFilterSize(IDataLayerContext context,
			IDataLayerRequestContext requestContext)
		{
			IUserSettingsService userSettingsService = context.UserSettingsService;
			if (userSettingsService != null)
			{
				UserSettings userSettings = userSettingsService.GetUserSettings(requestContext.UserContext);
				if (userSettings != null)
				{
					return userSettings.MaxFilterSize;
				}
			}
			return null;
		}
	}
}
