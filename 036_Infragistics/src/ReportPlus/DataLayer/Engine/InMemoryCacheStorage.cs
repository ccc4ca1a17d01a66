/*
 * Keeps objects in a named System.Runtime.Caching.MemoryCache, wrapping each in an
 * InMemoryCacheEntry so that reads can reject entries created too early. The constructor turns the
 * optional settings into a size limit, a polling interval and a sliding expiration, then builds
 * the cache. StoreObject writes entries with that expiration, GetCachedObject reads them, and
 * ClearCache swaps in a fresh cache with the same settings. Gets, sets and the swap run under a
 * lock on the instance, and each handler runs after the lock is released.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using System;
using System.Collections.Specialized;
using System.Runtime.Caching;

namespace Infragistics.ReportPlus.DataLayer.Engine
{
    /// <summary>
    /// A cache backed by <see cref="System.Runtime.Caching.MemoryCache"/>.
    /// </summary>
    /// <remarks>
    /// <p>
    /// This class is thread-safe.
    /// </p>
    /// <p>
    /// To avoid memory fragmentation, consider using one cache per type of data.  Recreate the cache to clear it.
    /// </p>
    /// </remarks>
    public class InMemoryCacheStorage : IObjectCacheStorage
    {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("InMemoryCache");
        /// <summary>
        /// Seconds, so 3600; used whenever the settings are null or give zero.
        /// </summary>
        private static readonly int DEFAULT_SLIDING_EXPIRATION = 60 * 60;  // 1 hour


        private readonly string name;
        private readonly int cacheMemoryLimitMb;
        private readonly int pollingInterval;
        private readonly TimeSpan defaultSlidingExpirationTimeSpan;

        private MemoryCache cache;

        /// <summary>
        /// Create a cache with <paramref name="name"/> and default settings (no explicit size limit).
        /// </summary>
        public InMemoryCacheStorage(string name) : this(name, null)
        {
        }

        /// <summary>
        /// Create a cache with <paramref name="name"/> and the specified <paramref name="cacheSettings">settings</paramref>.
        /// </summary>
        public InMemoryCacheStorage(string name, CacheSettings cacheSettings)
        {
            this.name = name;
            // Zero means no explicit limit, and CreateMemoryCache then leaves the key out.
            this.cacheMemoryLimitMb = cacheSettings?.SizeLimitMb ?? 0;
            this.pollingInterval = cacheSettings?.PollingInterval ?? 0;
            this.cache = CreateMemoryCache(name, cacheMemoryLimitMb, pollingInterval);
            var defaultSlidingExpiration = cacheSettings?.DefaultSlidingExpiration ?? 0;
            // Null settings or a configured 0 both fall back to 3600 seconds, giving a one-hour
            // TimeSpan.
            if (defaultSlidingExpiration == 0)
            {
                defaultSlidingExpiration = InMemoryCacheStorage.DEFAULT_SLIDING_EXPIRATION;
            }
            this.defaultSlidingExpirationTimeSpan = TimeSpan.FromSeconds(defaultSlidingExpiration);
        }

        /// <inheritdoc/>
        public void GetCachedObject(string cacheKey, DateTime? createdAfter, Infragistics.ReportPlus.DataLayer.Engine.Db.DataLayerGetCachedObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            object data = null;
            lock (this)
            {
                var entry = (InMemoryCacheEntry)this.cache.Get(cacheKey);
                if (entry != null)
                {
                    // An entry created before createdAfter is treated like a miss, so the handler
                    // gets null for both stale and absent keys.
                    if (!createdAfter.HasValue || NativeDataLayerUtility.CompareDates(entry.Created, createdAfter.Value) >= 0)
                    {
                        data = entry.Data;
                    }
                }
            }
            handler.Invoke(data);
        }

        /// <inheritdoc/>
        public void StoreObject(string cacheKey, object data, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            lock (this)
            {
                // Set replaces any entry under the same key with a new wrapper, and the sliding
                // expiration restarts on each access to it.
                this.cache.Set(cacheKey, new InMemoryCacheEntry(data), new CacheItemPolicy { SlidingExpiration = this.defaultSlidingExpirationTimeSpan });
            }
            logger.Debug("Cache '{}' size is now {}", name, this.cache.GetCount());
            handler.Invoke();
        }

        /// <inheritdoc/>
        public void ClearCache(DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            lock (this)
            {
                logger.Info("Recreating cache {}", this.name);
                var oldCache = this.cache;
                // The new cache is built before the old one is disposed, inside the lock, so a
                // concurrent Get or Set never reaches a disposed cache.
                this.cache = CreateMemoryCache(oldCache.Name, this.cacheMemoryLimitMb, this.pollingInterval);
                oldCache.Dispose();
            }
            handler.Invoke();
        }

        private static MemoryCache CreateMemoryCache(string name, int cacheMemoryLimitMb, int pollingInterval)
        {
            var cacheSettings = new NameValueCollection();
            if (cacheMemoryLimitMb != 0)
            {
                // Without this key, MemoryCache uses its own default limit.
                cacheSettings["cacheMemoryLimitMegabytes"] = cacheMemoryLimitMb.ToString();
            }
            if (pollingInterval != 0)
            {
                // The setting is in seconds and is passed as a TimeSpan string, so 120 becomes
                // "00:02:00".
                cacheSettings.Add("pollingInterval", TimeSpan.FromSeconds(pollingInterval).ToString());
            }
            logger.Info("Creating memory cache '{}'. Do not create many of these!", name);
            return new MemoryCache(name, cacheSettings);
        }
    }
}
