/*
 * Fetches an object from a cache, and on a miss runs a refresh operation through the task executor
 * keyed by the cache key, storing a successful result before reporting it. With SkipCache set,
 * every lookup is treated as a miss, so the refresh always runs.
 */
namespace Infragistics.ReportPlus.DataLayer.Engine
{
    using Db;

    public class CacheUtility
    {
        public static CacheUtility Instance
        {
            get { return _instance; }
        }

        static readonly CacheUtility _instance = new CacheUtility();

        /// <summary>
        /// Checks the cache first and returns a hit directly. On a miss, the operation passed to
        /// the executor checks the cache again, so a value stored between the two checks is used
        /// instead of refreshing. Only if both checks miss does refreshOperationBlock run. Its
        /// result goes through the executor's completion block, which routes to successBlock or
        /// errorHandler.
        /// </summary>
        public void GetCachedObject(IObjectCacheStorage cache, ITaskExecutionService taskExecutor, RequestCacheSettings cacheSettings, string key, TEUniqueOperationBlock refreshOperationBlock, ObjectBlock successBlock, DataLayerErrorBlock errorHandler)
        {
            GetCachedObject(cache, key, cacheSettings, delegate (object o1)
            {
                if (o1 != null)
                {
                    successBlock(o1);
                }
                else
                {
                    taskExecutor.Execute(key, delegate (TEUniqueOperationCompletionBlock block)
                     {
                         GetCachedObject(cache, key, cacheSettings, delegate (object o2)
                         {
                             if (o2 != null)
                             {
                                 block(true, o2);
                             }
                             else
                             {
                                 refreshOperationBlock.Invoke(delegate (bool success, object resultOrError) {
                                     if (success)
                                     {
                                         // A refreshed result is reported as successful only after
                                         // the cache store succeeds. If the store fails, the store
                                         // error is reported instead of the fetched value.
                                         cache.StoreObject(key, resultOrError, delegate {
                                             block(success, resultOrError);
                                         }, delegate (ReportPlusError storeError) {
                                             block(false, storeError);
                                         });
                                     }
                                     else
                                     {
                                         block(success, resultOrError);
                                     }

                                 });
                             }
                         }, delegate (ReportPlusError readError) {
                             block(false, readError);
                         });
                     }, successBlock, delegate (object e)
                     {
                         // On failure, the completion value is a ReportPlusError, either a read or
                         // store error or the refresh operation's own failure value.
                         errorHandler((ReportPlusError)e);
                     });
                }
            }, errorHandler);
        }

        /// <summary>
        /// A hit is a non-null object passed to successBlock, and a miss is null. NotOlderThan is
        /// forwarded so the storage can treat older entries as misses.
        /// </summary>
        void GetCachedObject(IObjectCacheStorage cache, string key, RequestCacheSettings cacheSettings, DataLayerGetCachedObjectSuccessBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            if (cacheSettings.SkipCache)
            {
                successBlock(null);
            }
            else
            {
                cache.GetCachedObject(key, cacheSettings.NotOlderThan, successBlock, errorBlock);
            }
        }
    }
}
