/*
 * Stores a dataset in its own SQLite file, with a dataset table for rows and a metadata table. It
 * supplies the SQLite-specific pieces the base storage needs: identifiers, parameter types and
 * date encoding, with dates kept as whole seconds relative to date1970. A file this class creates
 * is deleted when its connection closes unless KeepData was called first, and a failed load
 * deletes it too. Other database files are joined through ATTACH DATABASE, either to copy their
 * rows in Merge or to expose them under an alias. Only one row iterator is handed out at a time.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Data.SQLite;
using System.Data;
using System.Data.Common;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Newtonsoft.Json;

namespace Infragistics.ReportPlus.DataLayer.Engine {
    public class SqliteDatasetStorage : BaseDatasetStorage {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("SqliteDatasetStorage");

        /// <summary>
        /// CreateDatabase sets this before OpenDatabase, so the close handler is attached only for
        /// files this instance made.
        /// </summary>
        private bool fileCreated;
        private bool keepData;
        private SqliteDatasetIterator iterator;
        
        public SqliteDatasetStorage(IDataLayerContext context, string path, DatasetStorageParams datasetStorageParams) : base(context, path, datasetStorageParams) {
        }

        public SqliteDatasetStorage(IDataLayerContext context, List<TableSchemaColumn> columns, string path, DatasetStorageParams datasetStorageParams) : base(context, columns, path, datasetStorageParams) {
        }
        
        protected override string GetTableName() {
            return "dataset";
        }

        protected override string GetMetadataTableName() {
            return "metadata";
        }

        protected override string GetSafeIdentifier(string name) {
            return NativeDataLayerUtility.GetSafeSqliteIdentifier(name);
        }

        public override IQueryGenerator GetQueryGenerator() {
            return new SqliteQueryGenerator(GetMetadata());
        }

        protected override DbType GetRowIdParameterType() {
            return DbType.Int64;
        }
        
        protected override string GetTypeName(DashboardDataType type) {
            return null;
        }
        
        protected override string GetRowIdTypeName() {
            return null;
        }

        public override bool SupportsSecondaryLoaders() {
            return true;
        }

        /// <summary>
        /// Maps model types onto the parameter types SQLite stores: numbers as doubles; Date, Time
        /// and Boolean as Int64; everything else as text.
        /// </summary>
        protected override void ConfigureParameter(DbParameter parameter, DashboardDataType type) {
            switch (type) {
                case DashboardDataType.Number:
                    parameter.DbType = DbType.Double;
                    break;
                case DashboardDataType.Date:
                case DashboardDataType.Time:
                case DashboardDataType.Boolean:
                    parameter.DbType = DbType.Int64;
                    break;
                default:
                    parameter.DbType = DbType.String;
                    break;
            }
        }

        protected override string GetIntTypeName() {
            return null;
        }

        /// <summary>
        /// A long is taken as already encoded. A DateTime becomes whole seconds from date1970: the
        /// tick difference is divided by 10,000,000 ticks per second and rounded down, so 1.5
        /// seconds before date1970 is -15,000,000 ticks and gives -2, not -1. Any other value,
        /// including null, is stored as DBNull.
        /// </summary>
        protected override void SetDateParameterValue(DbParameter parameter, DashboardDataType type, object value) {
            if (value is long) {
                parameter.Value = (long) value;
            } else if (value is DateTime) {
                long seconds = DataLayerUtility.IntegerDivisionRoundingTowardsNegInf(((DateTime) value).Ticks - date1970.Ticks, 10000000);
                parameter.Value = seconds;                
            } else {
                parameter.Value = DBNull.Value;                
            }
        }

        protected override DateTime ReadDateValue(DbDataReader reader, int column) {
            return DateTime(reader, column);
        }
        
        /// <summary>
        /// Reverse of SetDateParameterValue: reads the Int64 seconds and adds them to date1970, so
        /// a stored -2 returns the moment two seconds before it.
        /// </summary>
        public static DateTime DateTime(DbDataReader reader, int column) {
            long containerValue = reader.GetInt64(column);
            return date1970.AddSeconds(containerValue);
        }
        
        /// <summary>
        /// Copies every row of another SQLite storage into this file's dataset table. SELECT *
        /// inserts columns by position, so both tables need the same column order. The argument
        /// must be a SqliteDatasetStorage, or the cast throws.
        /// </summary>
        public override void Merge(IDbDatasetStorage dataset) {
            SqliteDatasetStorage storage = (SqliteDatasetStorage) dataset;
            string dbFilePath = storage.Path;
            ExecuteNonQuery($"ATTACH DATABASE \"{dbFilePath}\" as other");
            // Dump rows
            ExecuteNonQuery("INSERT INTO dataset SELECT * FROM other.dataset");
            // Detach database file
            ExecuteNonQuery("DETACH DATABASE other");
            // Add rows count
            rowCount += storage.rowCount;
        }

        /// <summary>
        /// The alias becomes the schema name, so queries on this connection can read alias.dataset
        /// until DettachDataset runs with the same alias.
        /// </summary>
        public override void AttachDataset(IDbDataset dataset, string alias) {
            string filePath = dataset.GetFilePath();
            ExecuteNonQuery($"ATTACH DATABASE \"{filePath}\" as " + alias);
        }

        public override void DettachDataset(IDbDataset dataset, string alias) {
            ExecuteNonQuery("DETACH DATABASE " + alias);
        }

        /// <summary>
        /// Creates the file, opens it, then creates both tables; creating the tables needs the open
        /// connection.
        /// </summary>
        protected override void CreateDatabase() {
            fileCreated = true;
            SQLiteConnection.CreateFile(Path);
            logger.Debug("Created {}", Path);
            
            OpenDatabase();
            CreateDataTable();
            CreateMetadataTable();
        }

        protected override void OpenDatabase() {
            // Synchronous writes and journaling are turned off. Any encryption password has to be
            // set before Open.
            string connectionString = "Data Source=" + Path + ";Synchronous=Off;Journal Mode=Off";
            connection = new SQLiteConnection(connectionString);
            if (LocalDbManager.IsDbEncryptionEnabled(context)) {
                ((SQLiteConnection) connection).SetPassword(LocalDbManager.GetDbEncryptionPassword(context));
            }

            if (fileCreated) {
                // we want to listen for this event only if we have created the database ourselves
                connection.StateChange += Connection_StateChange;    
            }

            connection.Open();
            // workaround for this sqlite C# wrapper
            // see: https://system.data.sqlite.org/index.html/tktview/45c31b832955a24b170ab87029471edc294d5c88
            // workaround is to reset the last connection in Open or else leaving another next connection open leaves it in an invalid state (at least on MacOS)
            typeof(SQLiteConnection)
                .GetField("_lastConnectionInOpen", BindingFlags.Static | BindingFlags.NonPublic)
                .SetValue(null, null);
        }

        /// <summary>
        /// Deletion happens on Closed, so KeepData must be called before the connection closes for
        /// the file to survive. Delete failures are logged, not thrown.
        /// </summary>
        private void Connection_StateChange(object sender, StateChangeEventArgs e) {
            // if database was closed, we delete the file associated unless we said to keep the data
            if (e.CurrentState == ConnectionState.Closed) {
                if (!keepData && fileCreated) {
                    try {
                        logger.Debug("Attempt to dispose {}", Path);
                        File.Delete(Path);                        
                    } catch (Exception e2) {
                        logger.Error("[cache] Error while cleaning up sqlite storage. File:{}, error: {}", Path, e2);
                    }
                } else {
                    logger.Debug("Keeping {}", Path);
                }
            }
        }
        
        public override void CloseConnection() {
            // The iterator slot is cleared under the same lock that Iterator uses to claim it, so
            // a concurrent Iterator call sees either the old iterator or none. The Close call that
            // follows raises StateChange, which may delete the file.
            lock (connection) {
                iterator?.CleanUp();
                iterator = null;
            }
            connection.Close();
        }
        
        public override bool EndLoading(DataLayerErrorBlock errorHandler) {
            // Wraps the caller's error handler. On a failed load the file is closed and deleted
            // before the error is passed on, and cleanup errors are only logged. File.Delete does
            // not throw if the close handler has already removed the file.
            return base.EndLoading(e => {
                try {
                    // we have to close the connection so it removes all locks before deleting the datasource
                    connection.Close();
                    File.Delete(Path);
                } catch (Exception e2) {
                    logger.Error("[cache] Error while cleaning up failed loading. File:{}, error: {}", Path, e2);
                }

                errorHandler(e);
            });
        }

        public override void KeepData() {
            keepData = true;
        }

        /// <summary>
        /// Returns a reader over all columns of the dataset table, or reports through errorHandler
        /// and returns null. The slot is claimed under the connection lock, and the query then runs
        /// outside it.
        /// </summary>
        public override IDatasetIterator Iterator(DataLayerErrorBlock errorHandler) {
            bool success = false;
            ReportPlusError error = null;
            lock (connection) {
                // An iterator that has read to the end has released its command, so its slot is free again.
                if (iterator == null || iterator.command == null) {
                    iterator = new SqliteDatasetIterator();
                    iterator.command = connection.CreateCommand();
                } else {
                    error = new ReportPlusError("Attempt to create another iterator");
                }
            }
            if (error != null) {
                errorHandler?.Invoke(error);
                return null;
            }

            string fields = "";
            // Builds the column list in schema order; two columns give their safe identifiers
            // joined as "x, y".
            for (int i = 0; i < columns.Count; i++) {
                TableSchemaColumn tc = columns[i];
                if (i > 0) {
                    fields += ", ";
                }
                fields += GetSafeIdentifier(tc.Name);
            }

            try {
                DbCommand command = iterator.command;
                command.CommandText = $"select {fields} from {GetTableName()}";
                command.CommandTimeout = 180;
                iterator.reader = command.ExecuteReader();
                success = true;
            } catch (Exception e) {
                error = ReportPlusError.CreateError(e);
            } finally {
                // On failure the command is disposed and the slot is freed, so a later Iterator
                // call can try again.
                if (!success) {
                    iterator.CleanUp();
                    lock (connection) {
                        iterator = null;    
                    }
                    
                }
            }

            if (!success) {
                errorHandler?.Invoke(error);
                return null;
            }
            
            return iterator;
            
        }

        /// <summary>
        /// Forces a full collection, runs pending finalizers, then collects again to reclaim
        /// objects those finalizers released.
        /// </summary>
        public static void PrepareForCacheClear() {
            GC.Collect();
            GC.WaitForPendingFinalizers();
            GC.Collect();
        }
    }
}
