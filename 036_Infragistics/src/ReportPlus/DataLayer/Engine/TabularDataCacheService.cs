/*
 * Implements a two-tier cache for tabular results, with an in-memory object store in front and an
 * optional persistent store of JSON strings behind it. Reads try memory first. On a miss, when
 * JSON storage is enabled, they load the JSON string from the persistent store, rebuild a
 * ClientDataTable and put it back into memory. Writes and clears go to memory and, when enabled,
 * to the persistent store. Every operation is asynchronous and reports through success and error
 * callbacks, so each step runs inside the previous step's callback.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Engine.Db;

namespace Infragistics.ReportPlus.DataLayer.Engine
{
    public class TabularDataCacheService : ITabularDataCacheService
    {
        /// <summary>
        /// Category name under which the persistent store is created in GetStorage.
        /// </summary>
        public static readonly string TabularDataCacheCategory = "tabulardata";
        private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("TabularDataCacheService");

        private readonly IObjectCacheStorage inMemoryStorage;
        private readonly IDataLayerContext context;

        /// <summary>
        /// Decides whether the persistent JSON tier is used at all; set by the constructor and
        /// replaced by ReadSettings.
        /// </summary>
        private bool storeJsonData;
        /// <summary>
        /// Created lazily by GetStorage; null until first needed.
        /// </summary>
        private ICacheStorage storage;

        /// <summary>
        /// Defaults to keeping the persistent JSON tier enabled.
        /// </summary>
        public TabularDataCacheService(IDataLayerContext ctx, IObjectCacheStorage objectCacheStorage) : this(ctx, objectCacheStorage, true)
        {
        }

        public TabularDataCacheService(IDataLayerContext ctx, IObjectCacheStorage objectCacheStorage, bool storeJsonData)
        {
            this.storeJsonData = storeJsonData;
            this.context = ctx;
            this.inMemoryStorage = objectCacheStorage;
        }

        /// <summary>
        /// Overwrites the constructor's flag, so calls made after this follow the configured
        /// setting.
        /// </summary>
        public void ReadSettings()
        {
            this.storeJsonData = this.context.Settings.General.TabularDataCacheStoreJson;
        }

        /// <summary>
        /// The null check and creation run under a lock on this instance, so concurrent first
        /// callers share one storage object instead of creating several.
        /// </summary>
        private ICacheStorage GetStorage()
        {
            NativeDataLayerUtility.Lock(this, new DataLayerLockBlock(() => {
                if (this.storage == null)
                {
                    this.storage = this.context.Cache.NewCacheStorage(TabularDataCacheCategory, new CacheStorageOptions());
                }
                return;
            }));
            return this.storage;
        }

        public void GetCachedTabularData(string cacheKey, DateTime? notOlderThan,
            DataLayerCachedTabularDataSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            this.inMemoryStorage.GetCachedObject(cacheKey, notOlderThan,new DataLayerGetCachedObjectSuccessBlock (cachedObject =>
            {
                // A miss or an entry older than notOlderThan arrives here as null, which leads to
                // the persistent lookup below.
                IDataTable tabularData = (IDataTable)cachedObject;
                if (tabularData == null)
                {
                    if (storeJsonData)
                    {
                        this.GetStorage().GetCachedData(cacheKey, notOlderThan, (string data) =>
                        {
                            if (data == null)
                            {
                                handler(null);
                                return;
                            }
                            // A persistent hit is turned back into a table and stored in memory
                            // before the handler runs, so the next lookup for this key is served
                            // from memory.
                            _logger.Debug("Data recovered from database, will reinsert in memory. {}", cacheKey);

                            Dictionary<string, object> json = NativeDataLayerUtility.DeserializeFromJson(data, errorHandler);
                            if (json != null)
                            {
                                ClientDataTable clientTable = ClientDataTable.FromJSON(json);
                                this.inMemoryStorage.StoreObject(cacheKey, clientTable, () =>
                                {
                                    handler(clientTable);
                                    return;
                                }, errorHandler);
                            }
                            return;
                        }, errorHandler);
                        return;
                    }
                    else
                    {
                        handler(null);
                        return;
                    }
                }
                handler(tabularData);
                return;
            }), errorHandler);
        }

        public void AddData(string cacheKey, IDataTable tabularData, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The JSON write happens inside the memory store's callback, so the handler fires only
            // after both tiers are written.
            this.inMemoryStorage.StoreObject(cacheKey, tabularData, () =>
            {
                if (!this.storeJsonData)
                {
                    _logger.Debug("Saving json data to persistent storage cache is disabled.");
                    handler();
                    return;
                }

                // Serializes the table's JSON dictionary form, the same shape that
                // ClientDataTable.FromJSON reads back on a read.
                string json = NativeDataLayerUtility.SerializeToJson(tabularData.ToJson(), errorHandler);
                if (json != null)
                {
                    this.GetStorage().StoreData(cacheKey, json, handler, errorHandler);
                }
                return;
            }, errorHandler);
        }

        public void ClearCache(DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Clears the persistent store first and then memory inside its callback, so the
            // handler runs only after both are empty; with JSON storage disabled only memory is
            // cleared.
            if (this.storeJsonData)
            {
                this.GetStorage().ClearCache(() =>
                {
                    this.inMemoryStorage.ClearCache(handler, errorHandler);
                    return;
                }, errorHandler);
                return;
            }
            this.inMemoryStorage.ClearCache(handler, errorHandler);
        }
    }
}
