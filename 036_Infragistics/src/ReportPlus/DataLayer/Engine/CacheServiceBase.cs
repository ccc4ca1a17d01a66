/*
 * Base class for caches whose entries are files on disk, with a cache storage mapping each key to
 * an entry that points at its file. StoreData starts a background maintenance pass and then, under
 * _dbLock, marks the key stale and writes the new entry. The maintenance pass runs under
 * _evictionLock and measures FileDir. While the directory is over CacheSizeLimit, it asks the
 * storage to evict least recently used entries older than CacheMinAge, deleting each entry's file
 * through the FilePathFromCacheEntry and WillRemoveFile hooks. The storage is created lazily on
 * first use.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
namespace Infragistics.ReportPlus.DataLayer.Engine
{
    public abstract class CacheServiceBase
    {
        /// <summary>
        /// Serializes maintenance passes, so two concurrent passes cannot both measure the
        /// directory and delete files for the same shortfall.
        /// </summary>
        private readonly object _evictionLock = new object();
        private ICacheStorage storage;
        protected readonly object _dbLock = new object();
        protected readonly IDataLayerContext context;
        protected readonly string _cacheCategory;
        protected readonly ILogger logger;

        protected CacheServiceBase(IDataLayerContext context, string cacheCategory)
        {
            this.context = context;
            _cacheCategory = cacheCategory;
            logger = LoggerFactory.Instance.GetLogger(cacheCategory + "CacheService");
        }

        /// <summary>
        /// Lazily creates the storage and caches it in the field. This method takes no lock itself;
        /// every caller in this class calls it while holding _dbLock. An in-memory copy is
        /// requested only when the context reports that the storage supports one.
        /// </summary>
        protected ICacheStorage GetDbStorage()
        {
            if (storage == null)
            {
                CacheStorageOptions opts = new CacheStorageOptions();

                if (context.Cache.StorageSupportsInMemoryCopy)
                {
                    opts.InMemoryCopy = true;
                }

                storage = context.Cache.NewCacheStorage(_cacheCategory, opts);
            }
            return storage;
        }

        protected abstract string FileDir { get; }

        protected abstract long CacheSizeLimit { get; }

        protected abstract long CacheMinAge { get; }

        private void StartCacheMaintenance()
        {           
            // Queues maintenance on the task executor, so StoreData returns without waiting for
            // eviction to finish.
            context.TaskExecutor.ExecuteAsync(delegate { CacheMaintenance(); }, null);                          
        }

        private void CacheMaintenance()
        {
            NativeDataLayerUtility.Lock(_evictionLock, delegate
            {
                var maintenanceStart = NativeDateUtility.GetCurrentTime();
                var sizeStart = NativeDateUtility.GetCurrentTime();
                long size = NativeFileUtility.GetDirectorySize(FileDir);
                long sizeTime = NativeDateUtility.GetElapsedMilliseconds(sizeStart);
                logger.Debug("Cache size is {}. Took {}. ", size, sizeTime);
                // A negative delta is the number of bytes over the limit. For example, a limit of
                // 100 with a size of 130 gives -30, and files are deleted until their sizes add up
                // to at least 30.
                long delta = CacheSizeLimit - size;
                if (delta < 0)
                {
                    long deletedTotal = 0;
                    bool didRemove = false;
                    // Each pass takes _dbLock separately. Looping stops once the freed bytes cover
                    // the shortfall or the storage reports that nothing was removed.
                    do
                    {
                        NativeDataLayerUtility.Lock(_dbLock, delegate
                        {
                            // The callback tells the storage whether the entry can be dropped. A
                            // file that is already missing counts as removed but frees no bytes. A
                            // failed delete returns false.
                            didRemove = GetDbStorage().EvictLRU(CacheMinAge,
                                delegate (object entry)
                                {
                                    string path = FilePathFromCacheEntry(entry);
                                    if (!NativeFileUtility.FileExists(path))
                                    {
                                        return true;
                                    }
                                    long size2 = NativeFileUtility.GetFileSize(path);
                                    // Called before deleting, so the subclass can release anything
                                    // holding the file open.
                                    WillRemoveFile(path);
                                    bool removed = NativeFileUtility.DeleteFile(path);
                                    if (removed)
                                    {
                                        deletedTotal += size2;
                                        delta += size2;
                                        return true;
                                    }
                                    return false;
                                });
                        });
                    } while (didRemove && delta < 0);
                    // Reached when the storage ran out of evictable entries, for example when
                    // every entry is younger than CacheMinAge, before the limit was met.
                    if (!didRemove)
                    {
                        logger.Info("Could not remove any more files to remove and make necessary room. There may be errors (check previous log entries)");
                    }
                    logger.Info("Cleaned up {} bytes for cache in {} millis", (object)deletedTotal, (object)NativeDateUtility.GetElapsedMilliseconds(maintenanceStart));
                }
            });
        }

        protected abstract void WillRemoveFile (string path);

        protected abstract string FilePathFromCacheEntry (object entry);

        /// <summary>
        /// Works synchronously. Errors from the storage are captured into a local through a shared
        /// handler, and the caller's handlers run only after _dbLock is released. If marking the
        /// key stale fails, the new data is not stored.
        /// </summary>
        protected void StoreData(string cacheKey, string data, DataLayerSuccessBlock successHandler, DataLayerErrorBlock errorHandler)
        {
            StartCacheMaintenance();
            ReportPlusError error = null;
            NativeDataLayerUtility.Lock(_dbLock, delegate
            {
                var handler = new DataLayerErrorBlock(delegate (ReportPlusError e) { error = e; });
                var store = GetDbStorage();
                store.SetStale(cacheKey, handler);
                if (error != null)
                {
                    return;
                }
                // The success callback is empty because the outcome is read from the captured
                // error after the lock is released.
                store.StoreData(cacheKey, data, delegate { }, handler);               
            });
            logger.Debug("Stored data for {}", cacheKey);
            if (error == null)
            {
                successHandler.Invoke();
            }
            else
            {
                errorHandler.Invoke(error);
            }
        }
        /// <summary>
        /// Does nothing if the storage was never created. It takes _dbLock so that closing cannot
        /// overlap a store or an eviction.
        /// </summary>
        public void CloseAllConnections()
        {
            NativeDataLayerUtility.Lock(_dbLock, delegate
            {
                if (storage != null)
                {
                    storage.CloseAllConnections();
                }
            });
        }
    }
}
