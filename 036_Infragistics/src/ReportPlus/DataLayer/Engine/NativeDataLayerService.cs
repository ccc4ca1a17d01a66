/*
 * Adapts a callback-based IDataLayerService to Task-returning methods. Each public method creates
 * a TaskCompletionSource and gives the service a success block that sets the result and an error
 * block that sets an exception, then returns the source's task. When the service call's TaskHandle
 * is passed on, TaskWithCancellationToken links the caller's CancellationToken to that handle, so
 * cancelling the token asks the service to stop. The tasks finish only when the service invokes
 * one of the blocks; nothing here completes them on its own.
 */
using System.Threading;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer.Engine {
    public class NativeDataLayerService {
        /// <summary>
        /// The wrapped service does the actual loading; every public method forwards to it and only
        /// translates its callbacks into task completion.
        /// </summary>
        private readonly IDataLayerService service;
        
        public NativeDataLayerService (IDataLayerService srv) {
            service = srv;
        }

        /// <summary>
        /// Completes with true when the service reports success. The service may call at most one
        /// block, once, because TaskCompletionSource throws InvalidOperationException when
        /// SetResult or SetException is called on a task that has already finished.
        /// </summary>
        public virtual Task<bool> PreLoadWidgetData(IDataLayerContext context, WidgetDataRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<bool> tcs = new TaskCompletionSource<bool>();
            // The error block turns the service's error into an exception through
            // NativeDataLayerUtility.ExceptionFromError, so awaiting the task rethrows it.
            var taskHandle = service.PreLoadWidgetData(context, request,
                    new DataLayerSuccessBlock(() => { tcs.SetResult(true); }), 
                    new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
        }
        
        /// <summary>
        /// Same pattern as PreLoadWidgetData, but the success block carries the IDataTableResult
        /// that becomes the task's result.
        /// </summary>
        public virtual Task<IDataTableResult> GetWidgetData(IDataLayerContext context, WidgetDataRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<IDataTableResult> tcs = new TaskCompletionSource<IDataTableResult>();
            var taskHandle = service.GetWidgetData(context, request,
                    new DataLayerWidgetSuccessBlock(result => { tcs.SetResult(result); }), 
                    new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
        }
        public virtual Task<MetadataItem> GetRoot(IDataLayerContext dataLayerContext, MetadataProviderRootRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<MetadataItem> tcs = new TaskCompletionSource<MetadataItem>();
            // Unlike the other methods, errors here are wrapped directly in a ReportPlusException
            // built from the error, not passed through ExceptionFromError.
            var taskHandle = service.GetRoot(dataLayerContext, request,
                new DataLayerItemMetadataSuccessBlock(
                    result => { tcs.SetResult(result); }),
                new DataLayerErrorBlock(error => { tcs.SetException(new ReportPlusException(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
        }
        
        public Task<ValuesResult> GetQuickFilterData(IDataLayerContext context, QuickFilterDataRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<ValuesResult> tcs = new TaskCompletionSource<ValuesResult>();
            var taskHandle = service.GetQuickFilterData(context, request,
                new DataLayerQuickFilterSuccessBlock(
                    data => { tcs.SetResult(data); }),
                new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
        }
        
        public Task<GlobalFilterValuesResult> GetGlobalFilterData(IDataLayerContext context, GlobalFilterDataRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<GlobalFilterValuesResult> tcs = new TaskCompletionSource<GlobalFilterValuesResult>();
            var taskHandle = service.GetGlobalFilterData(context, request,
                new DataLayerGlobalFilterSuccessBlock(
                    data => { tcs.SetResult(data); }),
                new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
            
        }
        
        public Task<DatasetStats> GetDataStats(IDataLayerContext context, DataStatsRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<DatasetStats> tcs = new TaskCompletionSource<DatasetStats>();
            var taskHandle=  service.GetDataStats(context, request,
                new DataLayerStatsSuccessBlock(
                    stats => { tcs.SetResult(stats); }),
                new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
        }
        
        /// <summary>
        /// Pairs the resource's ResourceInfo and its stream in one LoadResourceResult, since a task
        /// carries a single value.
        /// </summary>
        public Task<LoadResourceResult> LoadResource(IDataLayerContext context, WidgetResourceRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<LoadResourceResult> tcs = new TaskCompletionSource<LoadResourceResult>();
            var taskHandle = service.LoadResource(context, request,
                new DataLayerResourceSuccessBlock((resourceInfo, streamableResource) => {
                    // The cast expects the service to pass a NativeStreamableResource and throws
                    // InvalidCastException for any other implementation.
                    var res = new LoadResourceResult(resourceInfo, (NativeStreamableResource) streamableResource);
                    tcs.SetResult(res);
                }),
                new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(taskHandle, tcs, cancellationToken);
        }
        
        /// <summary>
        /// Completes with whatever object the service passes to the success block; the result stays
        /// untyped here.
        /// </summary>
        public Task<object> GetCachedResourceDate(IDataLayerContext context, CachedResourceDateRequest request, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<object> tcs = new TaskCompletionSource<object>();
            service.GetCachedResourceDate(context, request,
                new DataLayerObjectSuccessBlock(date => { tcs.SetResult(date); }),
                new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));

            return tcs.Task;
        }
        /// <summary>
        /// Completes with null on success. The method returns it as a non-generic Task, so callers
        /// observe only completion or failure.
        /// </summary>
        public Task ClearCache(IDataLayerContext context, CancellationToken cancellationToken = new CancellationToken()) {
            TaskCompletionSource<LoadResourceResult> tcs = new TaskCompletionSource<LoadResourceResult>();
            service.ClearCache(context,
                new DataLayerSuccessBlock(() => { tcs.SetResult(null); }),
                new DataLayerErrorBlock(error => { tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error)); }));
            
            return TaskWithCancellationToken(new TaskHandle(), tcs, cancellationToken);
        }
        
        /// <summary>
        /// Registers a callback that calls taskHandle.Cancel when the token is cancelled, and
        /// returns the source's task unchanged. Cancellation goes to the service and is not applied
        /// to the task, which still waits for the service's success or error block. Tokens that
        /// cannot be cancelled, such as the default token, skip registration.
        /// </summary>
        private Task<T> TaskWithCancellationToken<T>(TaskHandle taskHandle,  TaskCompletionSource<T> tcs, CancellationToken cancellationToken) {
            if (cancellationToken.CanBeCanceled) {
                cancellationToken.Register(() => { taskHandle.Cancel(); });
            }
            
            return tcs.Task;
        }
    }

    /// <summary>
    /// Result of LoadResource: the resource description together with its stream, set in the
    /// constructor and read-only afterwards.
    /// </summary>
    public class LoadResourceResult {
        public ResourceInfo ResourceInfo { get; }
        public NativeStreamableResource StreamableResource { get; }

        public LoadResourceResult(ResourceInfo info, NativeStreamableResource streamableResource) {
            ResourceInfo = info;
            StreamableResource = streamableResource;
        }
    }
}
