/*
 * Owns the engine's cache services and a JSON version file at the cache root. Start reads that
 * file. If it is missing, unreadable, lacks the version key or holds a version other than
 * CacheVersion, Start deletes the whole cache directory and writes a fresh file. DeleteCache and
 * ClearCache recreate the download, dataset, data and tabular caches so no service keeps storage
 * tied to removed files. ClearCache also recreates the global filter cache, while the quick filter
 * cache is created only in the constructor. ClearCache runs the per-cache clears as a chain of
 * callbacks in a fixed order.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using System.Collections.Generic;
namespace Infragistics.ReportPlus.DataLayer.Engine
{
    public class CachingService : ICachingService
    {
        /// <summary>
        /// Written into the version file. Any stored value that differs makes Start delete and
        /// rebuild the cache directory.
        /// </summary>
        private static int CacheVersion = 1;
        public static readonly ILogger logger = LoggerFactory.Instance.GetLogger("CachingService");
        private IDownloadCacheService downloadCache;
        private IDatasetCacheService datasetCache;
        private IDataCacheService dataCache;
        private ITabularDataCacheService tabularDataCache;
        private IGlobalFilterCacheService globalFilterCache;
        private IQuickFilterCacheService quickFilterCache;
        protected IDataLayerContext context;
        public CachingService (IDataLayerContext ctx)
        {
            context = ctx;
            // The filter caches are created here instead of in RecreateAllButFilterCaches, so
            // DeleteCache leaves them in place.
            RecreateAllButFilterCaches();
            globalFilterCache = new GlobalFilterCacheService(context);
            quickFilterCache = new QuickFilterCacheService(context);
        }

        private void RecreateAllButFilterCaches()
        {
            downloadCache = new DownloadCacheService(context);
            // The dataset and tabular caches get fresh in-memory stores each time, so objects held
            // in memory by the previous instances are dropped.
            datasetCache = new DatasetCacheService(context, new InMemoryCacheStorage(EngineConstants.DatasetCacheCategory));
            dataCache = new DataCacheService(context);
            tabularDataCache = new TabularDataCacheService(context, new InMemoryCacheStorage(TabularDataCacheService.TabularDataCacheCategory));
        }

        /// <summary>
        /// Returns true when the existing file is valid. Otherwise it returns whether the new file
        /// was written; the result of the directory deletion is not checked.
        /// </summary>
        public bool Start()
        {
            if (!ValidateCacheConfigFile())
            {
                DeleteCache();
                return GenerateCacheConfigFile();
            }
            return true;
        }

        private string GetCacheConfigFilePath()
        {
            // The parent directory of this path is the directory that DeleteCache removes.
            return context.FileSystem.GetPathForCacheFile(null, EngineConstants.CacheRoot, "json");
        }

        /// <summary>
        /// Open database and dataset connections are closed before the directory is deleted. The
        /// services are recreated afterwards because the old ones point at storage inside the
        /// removed directory.
        /// </summary>
        private void DeleteCache()
        {
            //Make sure all db connections are closed befor deleting the directory
            datasetCache.CloseAllConnections();
            context.Dataset.CloseAllDatasetConnections();
            // Deletes the whole cache directory, including the version file, which
            // GenerateCacheConfigFile then writes again.
            NativeFileUtility.DeleteDirectory(NativeFileUtility.GetParentPath(GetCacheConfigFilePath()));
            RecreateAllButFilterCaches();
        }

        private bool GenerateCacheConfigFile()
        {
            // Produces an object with a single key, for example the version key mapped to 1.
            string json = NativeDataLayerUtility.SerializeToJson(new Dictionary<string, object>(){{EngineConstants.CacheVersionKey , CacheVersion }},
             delegate (ReportPlusError error)
            {
                logger.Error("Error when serializing RevealCache.json: {}", error);
            });

            // A serialization error is logged by the callback above and yields null, so Start
            // reports failure.
            if(json == null){
                return false;
            }

            return NativeFileUtility.SaveStringToFile(GetCacheConfigFilePath(), json);
        }

        private bool ValidateCacheConfigFile()
        {
            var path = GetCacheConfigFilePath();
            if(!NativeFileUtility.FileExists(path))
            {
                return false;
            }
            
            string json = NativeFileUtility.ReadStringFromFile(path);
            if (json == null)
            {
                return false;
            }

            Dictionary<string, object> result = NativeDataLayerUtility.DeserializeFromJson(json, 
             delegate (ReportPlusError error)
            {
                logger.Error("Error when deserializing RevealCache.json: {}", error);
            });

            // A file that parses but lacks the version key is treated like a missing file.
            if(result == null || !result.ContainsKey(EngineConstants.CacheVersionKey))
            {
                return false;
            }
            // The stored value is converted to an int with 0 as the fallback. A stored 2, for
            // example, does not equal CacheVersion 1, so Start wipes the cache.
            return NativeDataLayerUtility.ToInt(result[EngineConstants.CacheVersionKey], 0) == CacheVersion;
        }

        public IDatasetCacheService DatasetCache
        {
            get
            {
                return datasetCache;
            }
        }

        public IDownloadCacheService DownloadCache
        {
            get
            {
                return downloadCache;
            }
        }

        public IDataCacheService DataCache { get {
            return dataCache;
        } }

        public ITabularDataCacheService TabularDataCache { get {
            return tabularDataCache;
        } }

        public IGlobalFilterCacheService GlobalFilterCache { get {
            return globalFilterCache;
        } }

        public IQuickFilterCacheService QuickFilterCache { get { return quickFilterCache; } }

        public bool StorageSupportsInMemoryCopy { get { return DbCacheStorage.StorageSupportsInMemoryCopy(context); } }

        public virtual ICacheStorage NewCacheStorage (string cacheName, CacheStorageOptions options)
        {
            return DbCacheStorage.GetNewInstance(context, cacheName, options);
        }

        /// <summary>
        /// Connections are closed and the services recreated before the chain starts. Each delegate
        /// reads the fields when it runs, so it acts on the new instances. The order is: the temp
        /// category, the Excel category, the tabular cache, the download cache, the dataset cache,
        /// the data cache, then the tabular cache again. Each error handler records the error in
        /// lastError and moves on to the next step. The final step reports lastError if one was
        /// recorded, and otherwise calls handler.
        /// </summary>
        public void ClearCache(DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {

            ReportPlusError lastError = null;

            //Make sure all db connections are closed
            NativeDbUtility.SCloseAllConnections();
            RecreateAllButFilterCaches();
            globalFilterCache = new GlobalFilterCacheService(context);

            // The final step. An error from this last tabular clear goes straight to errorHandler.
            DataLayerSuccessBlock tdClear = delegate {
                tabularDataCache.ClearCache(delegate {
                    if (lastError != null)
                    {
                        errorHandler(lastError);
                    }
                    else
                    {
                        // The tabular cache is replaced only when every step succeeded.
                        tabularDataCache = new TabularDataCacheService(context, new InMemoryCacheStorage(TabularDataCacheService.TabularDataCacheCategory));
                        handler();
                    }
                }, errorHandler);
            };

            DataLayerErrorBlock tdErrorHandler = delegate (ReportPlusError error) {
                lastError = error;
                tdClear();
            };

            DataLayerSuccessBlock dataClear = delegate
            {
                dataCache.ClearCache(tdClear, tdErrorHandler);
            };

            DataLayerErrorBlock dataErrorHandler = delegate (ReportPlusError error) {
                lastError = error;
                dataClear();
            };

            DataLayerSuccessBlock datasetClear = delegate
            {
                // Dataset connections are closed before the dataset cache removes its files.
                context.Dataset.CloseAllDatasetConnections();
                datasetCache.ClearCache(dataClear, dataErrorHandler);
            };

            DataLayerErrorBlock datasetErrorHandler = delegate (ReportPlusError error) {
                lastError = error;
                datasetClear();
            };

            DataLayerSuccessBlock downloadClear = delegate
            {
                downloadCache.ClearCache(datasetClear, datasetErrorHandler);
            };

            DataLayerErrorBlock downloadErrorHandler = delegate (ReportPlusError error) {
                lastError = error;
                downloadClear();
            };

            DataLayerSuccessBlock tabularClear = delegate
            {
                tabularDataCache.ClearCache(downloadClear, downloadErrorHandler);
            };

            DataLayerErrorBlock tabularErrorHandler = delegate (ReportPlusError error) {
                lastError = error;
                tabularClear();
            };

            DataLayerSuccessBlock excelSuccessHandler = delegate
            {
                context.FileSystem.ClearCacheCategory(EngineConstants.ExcelCacheCategory, tabularClear, tabularErrorHandler);
            };

            DataLayerErrorBlock excelErrorHandler = delegate (ReportPlusError error) {
                lastError = error;
                tabularClear();
            };

            // The chain starts with the temp cache category.
            context.FileSystem.ClearCacheCategory(EngineConstants.TempCacheCategory, excelSuccessHandler, excelErrorHandler);
        }
    }
}
