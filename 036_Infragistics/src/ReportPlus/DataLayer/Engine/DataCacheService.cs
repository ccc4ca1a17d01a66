namespace Infragistics.ReportPlus.DataLayer.Engine
{
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Infragistics.ReportPlus.DataLayer;
    using System;
    using System.Threading;

    /// <summary>
    /// Data cache service
    /// </summary>
    public class DataCacheService : IDataCacheService
    {
        /// <summary>
        /// Storage for this cache
        /// </summary>
        ICacheStorage storage;
        IDataLayerContext context;

        /// <summary>
        /// Create a new data cache service for native DSPs.
        /// </summary>
        /// <param name="ctx">Login context for the DSP</param>
        public DataCacheService(IDataLayerContext ctx)
        {
            // Kept so that storage can be requested from its cache lazily; nothing is created
            // here.
            this.context = ctx;
        }

        ICacheStorage GetStorage()
        {
            // Locks on this instance, so the lock also serializes with any other code that locks
            // the same service object.
            NativeDataLayerUtility.Lock(this, () =>
            {
                if (this.storage == null)
                {
                   // Created on first use rather than in the constructor; the check runs inside
                   // the lock so concurrent first calls share one storage instead of each creating
                   // its own.
                   this.storage = this.context.Cache.NewCacheStorage(EngineConstants.DataCacheCategory, new CacheStorageOptions());
                }
            });

            // Read after the lock is released; once set, storage is never reassigned here, so
            // every later call returns the same storage.
            return this.storage;
        }

        /// <summary>
        /// Fetches cached table data for the specified cache key.
        /// </summary>
        /// <param name="cacheKey">The cache key to look up.</param>
        /// <param name="notOlderThan">
        /// (Optional) On DataLayerGetCachedDataSuccessBlock will be returned only cached entries when cached date-time  >= notOlderThan.
        /// If its non set or its been passed null other parameter skip this check.
        /// </param>
        /// <param name="handler">The handler to call if succesful.</param>
        /// <param name="errorHandler">The error handler to call if unsuccesful.</param>
        public void GetCachedData( string cacheKey, Nullable<DateTime> notOlderThan, DataLayerCachedDataSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // A null notOlderThan skips the age check; otherwise only entries cached at or after
            // that time count as found.
            this.GetStorage().GetCachedData( cacheKey, notOlderThan, (data) => 
                {
                    handler(data);
                }, 
                errorHandler);

        }

        /// <summary>
        /// Add a single cache entry.
        /// </summary>
        /// <param name="cacheKey">Unique cache key used for fetching later.</param>
        /// <param name="data">Data to store at this key.</param>
        /// <param name="handler">The handler to call if succesful.</param>
        /// <param name="errorHandler">The error handler to call if unsuccesful.</param>
        public void AddData(string cacheKey, string data, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            this.GetStorage().StoreData(cacheKey, data, handler, errorHandler);
        }

        /// <summary>
        /// Clears the data cache.
        /// </summary>
        /// <param name="handler">Handler to call when succesful.</param>
        /// <param name="errorHandler">Error handler to invoke if there's a failure.</param>
        public void ClearCache(DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Clears only the storage of this service's data cache category.
            this.GetStorage().ClearCache(handler, errorHandler);
        }

    }
}
