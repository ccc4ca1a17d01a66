/*
 * Loads the raw tabular dataset for a request through a dataset cache. Transform first derives a
 * row limit and asks CacheKeyGenerator for a key that folds in fields, filters, limit and paging.
 * TransformWithCacheKey then tries the cache; on a miss, LoadData runs the provider load inside
 * the task executor under a category built from that key, stores the loaded dataset in the cache
 * and hands the cached result to the handler. Every step reports through callbacks, and each
 * returned TaskHandle is filled in as inner tasks start.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Util;
using Infragistics.ReportPlus.DashboardModel.Logging;
using System;

namespace Infragistics.ReportPlus.DataLayer.Engine.Transformations
{
	public class GetDataTransformation : IDatasetTransformation
	{
	    static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("GetDataTransformation");

		internal List<Field> SelectedFields { get; set; }
		internal List<Field> Filters { get; set; }

		/// <summary>
		/// When true, no row limit goes into the cache key or the provider request, even if the
		/// request carries MaxRows or MaxCells.
		/// </summary>
		internal bool IgnoreMaxRows { get; set; }

		public virtual string TransformationName
		{
			get { return "GetDataTransformation"; }
		}

		public virtual TaskHandle Transform(IDataLayerContext context, TabularDataServiceRequest request, TransformDataset transformDataset,
			DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// This handle is returned before the cache key callback runs; its InternalTask is
			// attached later, inside that callback.
			TaskHandle task = new TaskHandle();

			// MaxRows wins over MaxCells, and with neither set maxRows stays null. Example:
			// MaxRows unset and MaxCells 1000 give maxRows 1001.
			int? maxRows = null;
			if (!IgnoreMaxRows)
			{
				if (!NativeNullableUtility.IsNullInt(request.MaxRows))
				{
					maxRows = request.MaxRows;
				}
				else if (!NativeNullableUtility.IsNullInt(request.MaxCells))
				{
					maxRows = NativeNullableUtility.UnwrapInt(request.MaxCells) + 1; // one more so that the caller code can be aware that theer is more data than available (but can't load it, since the limit is reached)
				}
			}

		    int? pagingPageSize = request.WidgetRequest?.PagingPageSize;
		    int? pagingStartIndex = request.WidgetRequest?.PagingStartIndex;

			// get cache key
			CacheKeyGenerator.GetCacheKeyWithFilters(context, request.RequestContext, request.DataSource, request.DataSpec.DataSourceItem,
				request.RequestContext.DataSources, SelectedFields, Filters, false, false, maxRows, pagingPageSize, pagingStartIndex,
				cacheKey: (string cacheKey, DateTime? resourceLastModified) =>
			{
				// save exec metadata

				request.RequestContext.ExecutionInfo.AddLogEntry("datasetCacheKey", cacheKey);
				// Set on the shared CacheSettings before TransformWithCacheKey, so the
				// ProviderDataRequest built there from the same settings carries it.
				request.CacheSettings.ResourceLastModified = resourceLastModified;

				// transform
				task.InternalTask = TransformWithCacheKey(context, request, maxRows, cacheKey, handler, errorHandler);

			}, error: errorHandler);

			return task;
		}

		// ---- dataset caching
		private TaskHandle TransformWithCacheKey(IDataLayerContext context, TabularDataServiceRequest request, int? maxRows, string cacheKey,
			DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			TaskHandle task = new TaskHandle();

			BaseDataSourceItem dataItem = request.DataSpec.DataSourceItem;
			RequestContext requestContext = request.RequestContext;

			// Either flag bypasses the lookup: GetCachedDataset then reports null at once and the
			// load path runs, yet LoadData still adds the freshly loaded dataset to the cache.
			bool skipCache = request.CacheSettings.SkipCache || request.CacheSettings.SkipDatasetCache;

			ProviderDataRequest dataRequest = new ProviderDataRequest(requestContext, request.WidgetId, request.DataSource, dataItem, request.CacheSettings, SelectedFields, Filters);
			dataRequest.MaxRows = maxRows;
			dataRequest.CacheKey = cacheKey;
			if (request.WidgetRequest != null)
			{
				dataRequest.PagingPageSize = request.WidgetRequest.PagingPageSize;
				dataRequest.PagingStartIndex = request.WidgetRequest.PagingStartIndex;
			}

			GetCachedDataset(context, request, cacheKey, skipCache, handler: delegate(object cachedDataset)
			{
				if (cachedDataset != null)
				{
					handler(cachedDataset);
				}
				else
				{
					task.AddInternalTask(LoadData(context, request, dataRequest, cacheKey, skipCache, handler, errorHandler));
				}
			}, errorHandler: errorHandler);

			return task;
		}

		/// <summary>
		/// A null passed to handler means a miss; with skipCache it is sent at once, otherwise the
		/// dataset cache is asked for an entry no older than the request's NotOlderThan.
		/// </summary>
		private void GetCachedDataset(IDataLayerContext context, TabularDataServiceRequest request, string cacheKey, bool skipCache,
			DataLayerCachedTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			if (skipCache)
			{
				handler(null);
				return;
			}

			context.Cache.DatasetCache.GetCachedDataset(cacheKey, request.CacheSettings.NotOlderThan, request.RequestContext.ExecutionInfo, handler, errorHandler);
		}

		private TaskHandle LoadData(IDataLayerContext context, TabularDataServiceRequest request, ProviderDataRequest dataRequest, string cacheKey,
			bool skipCache, DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			long startTimeExec = NativeDataLayerUtility.GetCurrentTime();
			// Captured by both delegates below and set only when this request's
			// onCreateUniqueOperation delegate runs, so onGetResult can tell whether the result
			// came from its own load.
			bool isUniqueOperationExecutor = false;

			return context.TaskExecutor.Execute(
				category: EngineConstants.DatasetCacheCategory + ":" + cacheKey,
				onCreateUniqueOperation: delegate(TEUniqueOperationCompletionBlock finishCallback)
				{
					RequestExecutionInformation executionInfo = request.RequestContext.ExecutionInfo;
					executionInfo.AddMetric("GetDataTransformation_wait", NativeDataLayerUtility.GetElapsedMilliseconds(startTimeExec));

					isUniqueOperationExecutor = true;

					// The first lookup happened outside the executor, so the entry may exist by
					// now; a hit here is counted as a metric and returned without loading.
					GetCachedDataset(context, request, cacheKey, skipCache, delegate(object cachedDataset1)
					{
						if (cachedDataset1 != null)
						{
							executionInfo.AddMetric("GetDataTransformation_cacheHitInUniqueOperation", 1);

							finishCallback(true, cachedDataset1);
						}
						else
						{
							// timing
							long startTime = NativeDataLayerUtility.GetCurrentTime();

							// create an unoptimized dataset for cache
							IDataLoader loader = context.Dataset.GetNewDataLoader(false/*can't aggregate for this*/, true, request.RequestContext.UserContext);
							IDataLayerContext dlContext = context;
							request.DataProvider.LoadData(dlContext, dataRequest, loader, success: delegate
							{
								// copy the dataset to the cache
								IDataset dataset = loader.GetDataset();

								// loaded, add results in cache
								executionInfo.RowsLoaded = loader.GetRowCount();
								// The finish callback receives what AddDataset returns, cast to
								// TransformDataset, rather than the loader's dataset itself.
								dlContext.Cache.DatasetCache.AddDataset(cacheKey, dataset, delegate(object cachedDataset2)
								{
									// timing
									executionInfo.LoadingTime = NativeDataLayerUtility.GetElapsedMilliseconds(startTime);

									// done
									finishCallback(true, (TransformDataset) cachedDataset2);

								}, delegate(ReportPlusError e)
								{
									// error
									finishCallback(false, e);
								});

							}, delegate(ReportPlusError e)
							{
								// error loading dataset
								finishCallback(false, e);
							});
						}

					}, errorHandler: delegate(ReportPlusError e)
					{
						finishCallback(false, e);
					});
				},
				onGetResult: delegate(object datasetO)
				{
					if (isUniqueOperationExecutor)
					{
						handler(datasetO);
						return;
					}

					// Reached by a request that did not run the load itself: it rereads the
					// dataset from the cache with no age limit and reports an error if the entry
					// is absent.
					request.RequestContext.ExecutionInfo.AddMetric("GetDataTransformation_hitchride", 1);

					context.Cache.DatasetCache.GetCachedDataset(cacheKey, null, request.RequestContext.ExecutionInfo, cachedDataset: delegate(object cachedDataset1)
					{
						if (cachedDataset1 != null)
						{
							// done
							handler(cachedDataset1);
						}
						else
						{
							// The log names the widget by its request JSON when one exists,
							// otherwise by WidgetId.
							object widgetInfo = request.WidgetRequest == null ? (object) request.WidgetId : request.WidgetRequest.ToJson();
							_logger.Error("The dataset was not found in the cache, as expected: {}", widgetInfo);
							errorHandler(new ReportPlusError("The dataset was not properly stored. This might be solved by retrying the request."));
						}

					}, errorHandler: errorHandler);
				},
				onError: delegate(object e)
				{
					errorHandler((ReportPlusError) e);
				});
		}
	}
}
