/*
 * Dataset cache with two levels: an in-memory object store in front of the file-backed storage
 * from CacheServiceBase. In the file-backed storage, each key maps to the path of a dataset file.
 * AddDataset keeps in-memory datasets in memory and saves them to a new sqlite file, recording
 * that path. Database datasets record their existing file path. GetCachedDataset checks memory
 * first and then loads from the recorded path. Eviction closes a dataset before its file is
 * deleted.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Db;
namespace Infragistics.ReportPlus.DataLayer.Engine
{
    public class DatasetCacheService : CacheServiceBase, IDatasetCacheService
    {
        private readonly IObjectCacheStorage inMemoryStorage;
        public DatasetCacheService(IDataLayerContext ctx, IObjectCacheStorage objectCacheStorage) 
            : base(ctx, EngineConstants.DatasetCacheCategory)
        {
            inMemoryStorage = objectCacheStorage;
        }
        /// <summary>
        /// For each file matching "tmp", it deletes that file and also the file whose path lacks
        /// the ".tmp" suffix. For example, "x.sqlite.tmp" and "x.sqlite" are both removed. Paths
        /// are collected first and deleted afterwards. Failed deletes are logged, not reported.
        /// </summary>
        public void initialize()
        {
            var toDelete = new CPList();
            NativeFileUtility.EnumerateFiles(FileDir, "tmp", delegate(string filePath) {
                toDelete.Add(filePath);
                // Strips the four characters of ".tmp" from the end of the path.
                var original = CPStringUtility.Substring(filePath, 0, filePath.Length - ".tmp".Length);
                if (NativeFileUtility.FileExists(original))
                {
                    toDelete.Add(original);
                }
            });

            if (toDelete.Count > 0)
            {

                logger.Info("[cache] will remove {} leftover files (system may have quit unexpectedly)", toDelete.Count);

                for (int i = 0; i < toDelete.Count; i++)
                {
                    string path = (string)toDelete[i];
                    if (!NativeFileUtility.DeleteFile(path))
                    {
                        logger.Error("[cache] could not delete leftover file {}", path);
                    }
                }   
            }
        }

        protected override string FileDir
        {
            get {
                // The directory whose total size the maintenance pass compares against
                // CacheSizeLimit.
                return context.FileSystem.GetPathForDatasetCacheFile(_cacheCategory, null, null);
            }
        }

        protected override long CacheSizeLimit
        {
            get
            {
                return context.Settings.General.DatasetCacheSizeLimit;
            }
        }

        protected override long CacheMinAge 
        {
            get
            {
                return context.Settings.General.DatasetCacheMinAge;
            }
        }

        /// <summary>
        /// CacheKey is set before either branch, so the stored dataset carries its key. The handler
        /// runs only after every step of the chosen branch succeeds, and any failure goes to
        /// errorHandler.
        /// </summary>
        public void AddDataset(string cacheKey, IDataset dataset, DataLayerCachedTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
              dataset.CacheKey = cacheKey;
              if (dataset.IsMemoryDataset())
              {
                  inMemoryStorage.StoreObject(cacheKey, dataset, delegate
                  {
                      // A new UUID per save gives every in-memory dataset its own sqlite file.
                      var path = context.FileSystem.GetPathForDatasetCacheFile(EngineConstants.DatasetCacheCategory, NativeDataLayerUtility.NewUuid(), "sqlite");
                      (dataset as IInMemoryDataset).SaveInFile(context, path,
                      delegate {
                          StoreData(cacheKey, path, delegate {
                              handler(new TransformDataset(dataset, null));
                          }, errorHandler);
                      }, errorHandler);
                    }, errorHandler);
                  
              }
              else
              {
                // A dataset that is not in memory is treated as an IDbDataset. KeepData is called
                // only after its path has been recorded.
                var dbDataset = (dataset as IDbDataset);
                  StoreData(cacheKey, dbDataset.GetFilePath(), delegate
                  {
                      dbDataset.KeepData();
                      handler(new TransformDataset(dataset, null));
                  }, errorHandler);
              }
          
        }

        /// <summary>
        /// A memory hit sets both hit flags and returns at once. On a miss, the path is looked up
        /// in the file-backed storage under _dbLock and the dataset is loaded from that path.
        /// </summary>
        public void GetCachedDataset(string cacheKey, System.DateTime? notOlderThan, RequestExecutionInformation executionInfo, DataLayerCachedTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            long startTime = NativeDataLayerUtility.GetCurrentTime();
            inMemoryStorage.GetCachedObject(cacheKey, notOlderThan, delegate (object data)
            {
                if (data != null)
                {
                    executionInfo.DatasetCacheHit = true;
                    executionInfo.DatasetLoadedFromMemory = true;
                    ((IDataset)data).CacheKey = cacheKey;
                    handler(new TransformDataset((IDataset)data, null));
                }
                else
                {
                    ReportPlusError error = null;
                    // Stays null when there is no path or loading fails. A load failure is only
                    // logged, so the handler receives null, which means a miss.
                    object cachedData = null;

                    NativeDataLayerUtility.Lock(_dbLock, delegate {
                        GetDbStorage().GetCachedData(cacheKey, notOlderThan, delegate (string path)
                        {
                            if (path != null)
                            {
                                IDataset dataset = context.Dataset.LoadDataset(path, delegate (ReportPlusError e)
                                  {
                                      logger.Error("Failed to load cache dataset: {}", e);
                                  });
                                if (dataset != null)
                                {
                                    logger.Debug("Loaded cached dataset with path: {}", path);
                                   
                                    executionInfo.DatasetCacheHit = true;
                                    executionInfo.DatasetLoadedFromMemory = false;
                                    dataset.CacheKey = cacheKey;

                                    cachedData = new TransformDataset(dataset, null);
                                }
                            }

                        }, delegate (ReportPlusError e)
                        {
                            error = e;
                        });
                    });

                    if (error != null)
                    {
                        errorHandler(error);
                    }
                    else
                    {
                        // The fetch time is recorded only on this path, not for memory hits.
                        executionInfo.AddMetric("DatasetCacheFetch", NativeDataLayerUtility.GetElapsedMilliseconds(startTime));
                        handler(cachedData);
                    }
                }
            }, errorHandler);
        }

        /// <summary>
        /// Clears the in-memory store, then the dataset file category after closing dataset
        /// connections, then the file-backed storage. An error at any step is recorded and the
        /// chain still continues. The last step reports the last recorded error or calls handler.
        /// </summary>
        public void ClearCache(DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            ReportPlusError lastError = null;

            DataLayerSuccessBlock dbClear = delegate
            {
                NativeDataLayerUtility.Lock(_dbLock, delegate
                {                 
                    GetDbStorage().ClearCache(delegate
                    {

                    }, delegate (ReportPlusError e)
                    {
                        lastError = e;
                    });                  
                });
                if(lastError != null)
                {
                    errorHandler(lastError);
                }
                else
                {
                    handler();
                }
            };

            DataLayerErrorBlock dbErrorHandler = delegate (ReportPlusError error)
            {
                lastError = error;
                dbClear();
            };

            DataLayerSuccessBlock fsClear = delegate
            {
                context.Dataset.CloseAllDatasetConnections();
                context.FileSystem.ClearCacheCategory(EngineConstants.DatasetCacheCategory, dbClear, dbErrorHandler);
            };
            DataLayerErrorBlock fsErrorHandler = delegate (ReportPlusError error)
            {
                lastError = error;
                fsClear();
            };
            inMemoryStorage.ClearCache(fsClear, fsErrorHandler);      
        }

        /// <summary>
        /// Only the in-memory store is cleared, so dataset files and their recorded paths remain.
        /// </summary>
        public void ClearMemoryCache(DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            inMemoryStorage.ClearCache(handler, errorHandler);
        }

        protected override void WillRemoveFile(string path)
        {
            // Closes any dataset open on this file before eviction deletes it.
            context.Dataset.Close(path);
        }

        protected override string FilePathFromCacheEntry(object entry)
        {
            // Entries are the file paths recorded by StoreData.
            return ((string)entry);
        }
    }
}
