/*
 * Creates, opens and releases SQLite-backed dataset storages and hands out database data loaders,
 * all sharing the one injected data layer context. New storages are placed in a cache or temp
 * location under a fresh UUID name, with size limits taken from the user's settings. Failures are
 * logged and passed to the caller's error callback, and the method returns null instead of
 * throwing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Engine {

    public class DatasetService : IDatasetService {
        private readonly IDataLayerContext context;

        public DatasetService(IDataLayerContext ctx) {
            context = ctx;
        }

        public IDataLoader GetNewDataLoader(bool withStats, bool toBeCached, IDataLayerUserContext userContext) {
            return new DbDataLoader(context, withStats, toBeCached, userContext);
        }

        public IDataset LoadDataset(string path, DataLayerErrorBlock errorHandler) {
            // A missing file is reported before any open is attempted, so no storage object is
            // built for a bad path.
            if (!NativeFileUtility.FileExists(path)) {
                errorHandler(new ReportPlusError("Unable to load dataset. File doesn't exist."));
                return null;
            }
            try {
                var sqliteStorage = SqliteDatasetStorage(path);
                var db = new DbDataset(sqliteStorage);
                return db;
            } catch (Exception exc) {
                logger.Error("Unable to load dataset from {} : {}", path, exc);
                errorHandler(new ReportPlusError("Unable to load dataset."));
                return null;
            }

        }

        public IDbDatasetStorage GetNewDatasetStorage(List<TableSchemaColumn> schema, bool toBeCached, IDataLayerUserContext userContext, DataLayerErrorBlock errorHandler) {
            string path;
            // The toBeCached flag picks the cache category path or a temp file path, and each call
            // gets a new UUID, so two storages never share a file.
            if (toBeCached) {
                path = context.FileSystem.GetPathForDatasetCacheFile(EngineConstants.DatasetCacheCategory, NativeDataLayerUtility.NewUuid(), "sqlite");
            } else {
                path = context.FileSystem.GetPathForTempFile("dataset", NativeDataLayerUtility.NewUuid(), "sqlite");
            }
            try {
                // When there is no settings service, or it returns null, every limit passed on
                // below is null.
                var paramSrc = context.UserSettingsService?.GetUserSettings(userContext);
                var dsParams = DataStorageParams(paramSrc);
                return new SqliteDatasetStorage(context, schema, path, dsParams);
            } catch (Exception exc) {
                // Unlike LoadDataset, the callback here receives the exception message.
                errorHandler(new ReportPlusError("Unable to create internal dataset: " + exc.Message));
                logger.Error("Unable to get new dataset. Storage path: {}, exc: {}", path, exc);
                return null;
            }
        }

        private DatasetStorageParams DataStorageParams(UserSettings userSettings) {
            return new DatasetStorageParams(userSettings?.MaxInMemoryCells, userSettings?.MaxStorageCells, userSettings?.MaxTotalStringsSize, userSettings?.MaxStringCellSize);
        }

        private IDbDatasetStorage SqliteDatasetStorage(string path) {
            // Opens an existing file with no schema list, unlike new storages, which receive one.
            return new SqliteDatasetStorage(context, path, null);
        }

        public void CloseAllDatasetConnections() {
            // This is a static call, so it is not tied to this service instance.
            Infragistics.ReportPlus.DataLayer.Engine.SqliteDatasetStorage.PrepareForCacheClear();
        }

        /// <summary>
        /// The path is ignored.
        /// </summary>
        public void Close(string path) {
            /// NO OP for sqlite
        }

        private readonly static ILogger logger = LoggerFactory.Instance.GetLogger("DatasetService");
    }
}
