/*
 * Manages SQLite-backed table storage: a per-path cache of instances, each holding one open
 * connection and a map from table name to its DatasetMetadata, which supplies the column list and
 * each field's type. The constructor opens or creates the database file, handles encryption, and
 * creates tables when the file is new. The record methods build SQL around those metadatas and
 * bind values through GetParameterForField and GetParameterValue, read them back through
 * GetFieldValue, and report through callbacks. Date-like fields are stored as seconds since 1970
 * UTC. Each statement runs under a lock on the connection, and the static cache is guarded by a
 * separate static lock.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.Globalization;
using System.IO;
using System.Text;
using System.Linq;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataSources;

namespace Infragistics.ReportPlus.DataLayer.Engine.Db
{
    public class NativeDbUtility : IDbUtility
    {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("NativeDbUtility");

        /// <summary>
        /// Static lock for the instances cache and for closing all cached connections; statements
        /// on one instance lock its connection instead.
        /// </summary>
        private static object locker = new object();

        /// <summary>
        /// Opened once in the constructor and shared by all statements of this instance.
        /// </summary>
        private SQLiteConnection connection;
        /// <summary>
        /// Keyed by table name; filled from the constructor's tables list, and read by the record
        /// methods, which throw KeyNotFoundException for an unknown table.
        /// </summary>
        private IDictionary<String, DatasetMetadata> metadatas;
        private String filePath;

        /// <summary>
        /// Cache of file-backed instances keyed by the exact path string, created on first use;
        /// in-memory instances are never stored here.
        /// </summary>
        private static IDictionary<String, NativeDbUtility> instances;

        /// <summary>
        /// Returns the cached instance for path unless overwrite is set, in which case the old
        /// instance's connection is closed and a fresh instance replaces it in the cache; any
        /// exception goes to errorHandler and null is returned.
        /// </summary>
        public static NativeDbUtility GetNewInstance(IDataLayerContext context, String path, Boolean overwrite, List<object> tables, 
            DataLayerErrorBlock errorHandler)
        {
            lock (locker)
            {
                try
                {
                    if (instances == null)
                    {
                        instances = new Dictionary<String, NativeDbUtility>();
                    }
                    else if (instances.ContainsKey(path))
                    {
                        // The old instance stays usable only until the new one is stored below,
                        // since its connection is closed first.
                        if (overwrite)
                        {
                            NativeDbUtility existing = instances[path];
                            if (existing.connection != null)
                                existing.connection.Close();
                        }
                        else
                        {
                            return instances[path];
                        }
                    }

                    // Construction runs inside the static lock, so two callers for the same path
                    // cannot both create and cache an instance.
                    NativeDbUtility createdUtil = new NativeDbUtility(context, path, overwrite, tables);
                    instances[path] = createdUtil;

                    return createdUtil;
                }
                catch (Exception e)
                {
                    errorHandler(ReportPlusError.CreateError(e));
                    return null;
                }
            }
        }

        /// <summary>
        /// Each call builds a separate, uncached instance on its own ":memory:" connection, so its
        /// data lives only as long as that connection.
        /// </summary>
        public static NativeDbUtility GetNewInMemoryInstance(IDataLayerContext context, List<object> tables, 
            DataLayerErrorBlock errorHandler)
        {
            return new NativeDbUtility(context, ":memory:", false, tables);
        }

        /// <summary>
        /// Opens the database at path and records the table metadata. Tables are created only when
        /// the database is new: in memory, overwritten, missing on disk, or rebuilt after an
        /// encryption failure. The tables list is read without a null check further down, so
        /// callers pass a list, possibly empty.
        /// </summary>
        private NativeDbUtility(IDataLayerContext context, string path, Boolean overwrite, List<object> tables)
        {
            EnsureSqlite(context);

			// Decide before opening whether tables must be created, because opening a missing file
			// creates it and File.Exists would then be true.
			Boolean create = false;
			if (IsInMemoryDatabase(path)) {
				create = true;
			} else {
				if (overwrite) {
					File.Delete(path);
					create = true;
				} else {
					create = !File.Exists (path);
				}
			}
            filePath = path;

            connection = CreateConnection(context, path);
            // With encryption on, open with the configured password and probe it with a real
            // query.
            if (LocalDbManager.IsDbEncryptionEnabled(context))
            {
                string password = LocalDbManager.GetDbEncryptionPassword(context);
                connection.SetPassword(password);
                connection.Open();

                // The probe failed, so retry with no password to see whether the file is an
                // unencrypted database.
                if(!this.IsConnectionOpenOK())
                {
                    connection.Close();
                    connection.SetPassword("");
                    connection.Open();
                    // Dropping the file is allowed only when there are tables to recreate
                    // afterwards.
                    bool willOverwrite = tables != null && tables.Count > 0;
                    if (this.IsConnectionOpenOK())
                    {
                        // The file opened without a password, so encrypt it in place with the
                        // configured one; later opens with that password then pass the probe.
                        connection.ChangePassword(password);
                        this.IsConnectionOpenOK();
                    }
                    else if (willOverwrite)
                    {
                        // Neither password opened the file, so delete it and start an empty
                        // encrypted database; create is set only if that reopen passes the probe.
                        logger.Debug("NativeDbUtility - Overwriting database at " + path + " after failure");
                        connection.Close();
                        File.Delete(path);
                        connection.SetPassword(password);
                        connection.Open();
                        if (IsConnectionOpenOK())
                        {
                            create = true;
                        }
                    }
                }

            }
            else
            {
                connection.Open();
            }
            metadatas = new Dictionary<String, DatasetMetadata>();

            // Counted only for the log message; the loop below still records metadata even when no
            // tables are created.
            int nbOfTables = tables.Count;
            if (create && nbOfTables > 0)
            {
                logger.Debug(String.Format("NativeDbUtility - Creating {0} table(s) at {1}", nbOfTables, path));
            }

            // Metadata is always registered so existing tables can be queried; CreateTable runs
            // only for a new database.
            foreach (DatasetMetadata metadata in tables)
            {
                metadatas[metadata.TableName] = metadata;
                if (create)
                {
                    CreateTable(metadata);
                }
            }
        }

        /// <summary>
        /// ":memory:" is the SQLite data source name for a private in-memory database.
        /// </summary>
        private static Boolean IsInMemoryDatabase(String path)
        {
            return ":memory:" == path;
        }

        /// <summary>
        /// Builds CREATE TABLE with column names only and no declared types, so SQLite stores
        /// whatever storage class each bound parameter has. Only fields flagged PrimaryKey get the
        /// PRIMARY KEY constraint; more than one flag would produce more than one such clause.
        /// </summary>
        private void CreateTable(DatasetMetadata metadata)
        {
            StringBuilder sql = new StringBuilder();
            sql.Append("CREATE TABLE ").Append(metadata.TableName).Append("(");

            Int32 i = 0;
            foreach (DatasetField field in metadata.Fields)
            {
                if (i > 0) sql.Append(", ");
                sql.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(field.Name));
                if (field.PrimaryKey)
                {
                    sql.Append(" PRIMARY KEY");
                }
                i++;
            }

            sql.Append(")");
            ExecuteNonQuery(sql.ToString());
        }

        /// <summary>
        /// Reads one column of the first row whose key column equals keyValue. If a row is found
        /// and lastAccessedField is given, that row's last-accessed time is stamped. The handler
        /// gets the value, or null when no row matches.
        /// </summary>
        public void GetFieldValueFromSingleRecord(String table, String keyFieldName, Object keyValue,
            String valueFieldName, String lastAccessedField,
            DataLayerDbGetFieldValueSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            ReportPlusError error = null;
            Boolean success;
            Object value = null;
            try
            {
                // An unknown table throws here and is reported through errorHandler.
                DatasetMetadata metadata = metadatas[table];
                StringBuilder sql = new StringBuilder();
                sql.Append("SELECT ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(valueFieldName));
                sql.Append(" FROM ").Append(metadata.TableName);
                sql.Append(" WHERE ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(keyFieldName));
                sql.Append(" = @keyValue");

                // GetField returns null for an unknown name, and GetParameterForField then throws,
                // which is caught below.
                DatasetField keyField = GetField(metadata, keyFieldName);
                DatasetField valueField = GetField(metadata, valueFieldName);

                lock (connection)
                {
                    using (SQLiteCommand command = connection.CreateCommand())
                    {
                        command.CommandText = sql.ToString();

                        command.Parameters.Add(GetParameterForField(keyField, "@keyValue"));
                        command.Parameters[0].Value = GetParameterValue(keyField, keyValue);

                        using (SQLiteDataReader reader = command.ExecuteReader())
                        {
                            // Only the first matching row is read; further matches are ignored.
                            if (reader.Read())
                            {
                                value = GetFieldValue(valueField, reader, 0);
                            }
                        }
                    }
                }

                // The touch runs after the reader and command are disposed; its error is captured
                // through the lambda so the right callback can be chosen after the try.
                if (value != null && lastAccessedField != null)
                {
                    success = UpdateLastUpdatedAndAccessed(table, keyFieldName, keyValue, null, lastAccessedField,
                        e => { error = e; });
                }
                else
                {
                    success = true;
                }
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return;
            }

            if (success)
            {
                // Callbacks run outside the try, so an exception thrown by handler reaches the
                // caller instead of errorHandler.
                handler(value);
            }
            else
            {
                errorHandler(error);
            }
        }

        /// <summary>
        /// Returns true when a query on sqlite_master succeeds. Any exception, such as one from a
        /// wrong or missing encryption password, becomes false. The constructor uses this to test a
        /// password.
        /// </summary>
        private Boolean IsConnectionOpenOK(){
            try
            {
                using (SQLiteCommand command = connection.CreateCommand())
                {
                    command.CommandText = "SELECT name FROM sqlite_master";
                    using (SQLiteDataReader reader = command.ExecuteReader())
                    {
                        reader.Close();
                        command.Dispose();
                        return true;
                    }
                }
            }
            catch(Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Reads the first row matching keyValue into a dictionary of field name to value, touching
        /// its last-accessed field when lastAccessedField is given. The handler gets null when no
        /// row matches.
        /// </summary>
        public void GetSingleRecord(String table, String keyField, Object keyValue, String lastAccessedField,
            DataLayerDbRecordSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            ReportPlusError error = null;
            Boolean success;
            Dictionary<String, Object> obj = null;
            try
            {
                DatasetMetadata metadata = metadatas[table];
                StringBuilder sql = new StringBuilder();
                // The SELECT lists non-key fields in metadata order, so reader column i is the
                // i-th non-key field.
                sql.Append("SELECT ").Append(GetSelectClause(metadata, false));
                sql.Append(" FROM ").Append(metadata.TableName);
                sql.Append(" WHERE ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(keyField));
                sql.Append(" = @keyValue");

                DatasetField keyDatasetField = GetField(metadata, keyField);

                lock (this.connection)
                {
                    using (SQLiteCommand command = connection.CreateCommand())
                    {
                        command.CommandText = sql.ToString();

                        command.Parameters.Add(GetParameterForField(keyDatasetField, "@keyValue"));
                        command.Parameters[0].Value = GetParameterValue(keyDatasetField, keyValue);

                        using (SQLiteDataReader reader = command.ExecuteReader())
                        {
                            if (reader.Read())
                            {
                                obj = new Dictionary<String, Object>();
                                // The key comes from the argument rather than the row, because the
                                // SELECT clause leaves primary-key columns out.
                                obj[keyField] = keyValue;

                                // i advances only for non-key fields, which keeps it aligned with
                                // the columns GetSelectClause(metadata, false) produced.
                                int i = 0;
                                foreach (DatasetField field in metadata.Fields)
                                {
                                    if (!field.PrimaryKey)
                                    {
                                        Object value = GetFieldValue(field, reader, i);
                                        // Only null date values are dropped; a null Number becomes
                                        // NaN and other null columns come back as DBNull, so those
                                        // entries are kept.
                                        if (value != null)
                                        {
                                            obj[field.Name] = value;
                                        }
                                        i++;
                                    }
                                }
                            }
                        }
                    }
                }

                if (obj != null && lastAccessedField != null)
                {
                    success = UpdateLastUpdatedAndAccessed(table, keyField, keyValue, null, lastAccessedField,
                        e => { error = e; });
                }
                else
                {
                    success = true;
                }
            }
            catch (Exception e)
            {
                logger.Error(string.Format("Error when querying {0} : {1}", this.filePath, e));
                errorHandler(ReportPlusError.CreateError(e));
                return;
            }

            if (success)
            {
                handler(obj);
            }
            else
            {
                errorHandler(error);
            }
        }

        /// <summary>
        /// Calls handler only on success; on failure the private overload has already called
        /// errorHandler.
        /// </summary>
        public void UpdateRecord(String table, String keyFieldName, String currentKeyValue, Dictionary<String, Object> values, String lastUpdatedFieldName,
            String lastAccessedFieldName, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (UpdateRecord(table, keyFieldName, currentKeyValue, values, lastUpdatedFieldName,
                    lastAccessedFieldName, errorHandler))
            {
                handler();
            }
        }

        /// <summary>
        /// Builds UPDATE ... SET for every key in values plus optional last-updated and
        /// last-accessed timestamps, and matches the row by keyFieldName. currentKeyValue selects
        /// the row when given, which lets values carry a new key; otherwise values[keyFieldName] is
        /// used. It returns false after calling errorHandler on any exception.
        /// </summary>
        private Boolean UpdateRecord(String table, String keyFieldName, String currentKeyValue, Dictionary<String, Object> values, String lastUpdatedFieldName,
            String lastAccessedFieldName, DataLayerErrorBlock errorHandler)
        {
            try
            {
                DatasetMetadata metadata = metadatas[table];
                StringBuilder sql = new StringBuilder();
                sql.Append("UPDATE ").Append(table).Append(" SET ");
                int i = 0;
                // A single snapshot of the keys fixes the order, so @value_i in the SQL and the
                // i-th parameter bound below name the same field.
                List<String> l = values.Keys.ToList();
                foreach (String key in l)
                {
                    if (i > 0) sql.Append(", ");
                    sql.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(key));
                    sql.Append(" = @value_" + i.ToString());
                    i++;
                }
                if (lastUpdatedFieldName != null)
                {
                    // A separator is needed only if something was already written to the SET list.
                    if (l.Count > 0) sql.Append(", ");
                    sql.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(lastUpdatedFieldName));
                    sql.Append(" = @lastUpdated");
                }
                if (lastAccessedFieldName != null)
                {
                    if (l.Count > 0 || lastUpdatedFieldName != null) sql.Append(", ");
                    sql.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(lastAccessedFieldName));
                    sql.Append(" = @lastAccessed");
                }

                sql.Append(" WHERE ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(keyFieldName));
                sql.Append(" = @keyValue");

                lock (connection)
                {
                    using (SQLiteCommand command = connection.CreateCommand())
                    {
                        command.CommandText = sql.ToString();

                        i = 0;
                        foreach (String key in l)
                        {
                            DatasetField keyField = GetField(metadata, key);
                            SQLiteParameter valuesParameter = GetParameterForField(keyField, "@value_" + i.ToString());
                            command.Parameters.Add(valuesParameter);
                            valuesParameter.Value = GetParameterValue(keyField, values[key]);

                            i++;
                        }

                        DatasetField keyValueField = GetField(metadata, keyFieldName);
                        SQLiteParameter whereClauseParameter = GetParameterForField(keyValueField, "@keyValue");
                        command.Parameters.Add(whereClauseParameter);
                        // With currentKeyValue null and no key entry in values, this indexer
                        // throws and the update is reported as failed.
                        whereClauseParameter.Value = GetParameterValue(keyValueField, currentKeyValue ?? values[keyFieldName]);

                        // Both timestamps take the same instant, so last-updated and last-accessed
                        // are equal after one call.
                        DateTime now = DateTime.UtcNow;
                        if (lastUpdatedFieldName != null)
                        {
                            DatasetField lastUpdatedField = GetField(metadata, lastUpdatedFieldName);
                            SQLiteParameter lastUpdatedParameter = GetParameterForField(lastUpdatedField, "@lastUpdated");
                            command.Parameters.Add(lastUpdatedParameter);
                            lastUpdatedParameter.Value = GetParameterValue(lastUpdatedField, now);
                        }
                        if (lastAccessedFieldName != null)
                        {
                            DatasetField lastAccessedField = GetField(metadata, lastAccessedFieldName);
                            SQLiteParameter lastAccessedParameter = GetParameterForField(lastAccessedField, "@lastAccessed");
                            command.Parameters.Add(lastAccessedParameter);
                            lastAccessedParameter.Value = GetParameterValue(lastAccessedField, now);
                        }

                        command.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return false;
            }
            return true;
        }

        /// <summary>
        /// Reuses the single-value read with the key column as the value column and no touch; a
        /// found row yields its non-null key, so the handler gets true.
        /// </summary>
        public void ExistsRecord(String table, String keyField, Object keyValue, DataLayerDbExistsRecordSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            this.GetFieldValueFromSingleRecord(table, keyField, keyValue, keyField, null, value => handler(value != null), errorHandler);
        }

        public void InsertRecord(String table, Dictionary<String, Object> values, String createdFieldName, String lastUpdatedFieldName, 
            String lastAccessedFieldName, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            try
            {
                DatasetMetadata metadata = metadatas[table];
                StringBuilder sql = new StringBuilder();

                sql.Append("INSERT INTO ").Append(table).Append("(");

                int i = 0;
                List<String> l = values.Keys.ToList();
                foreach (String key in l)
                {
                    if (i > 0) sql.Append(", ");
                    sql.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(key));
                    i++;
                }
                // These columns are appended after ", " unconditionally, so values is expected to
                // hold at least one entry.
                if (createdFieldName != null)
                {
                    sql.Append(", ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(createdFieldName));
                }
                if (lastUpdatedFieldName != null)
                {
                    sql.Append(", ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(lastUpdatedFieldName));
                }
                if (lastAccessedFieldName != null)
                {
                    sql.Append(", ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(lastAccessedFieldName));
                }

                sql.Append(") VALUES(");
                i = 0;
                foreach (String key in l)
                {
                    if (i > 0) sql.Append(", ");
                    sql.Append("@value_" + i.ToString());
                    i++;
                }
                if (createdFieldName != null)
                {
                    sql.Append(", @created");
                }
                if (lastUpdatedFieldName != null)
                {
                    sql.Append(", @lastUpdated");
                }
                if (lastAccessedFieldName != null)
                {
                    sql.Append(", @lastAccessed");
                }
                sql.Append(")");

                lock (connection)
                {
                    using (SQLiteCommand command = connection.CreateCommand())
                    {
                        command.CommandText = sql.ToString();

                        i = 0;
                        foreach (String key in l)
                        {
                            DatasetField keyField = GetField(metadata, key);
                            SQLiteParameter parameter = GetParameterForField(keyField, "@value_" + i.ToString());
                            command.Parameters.Add(parameter);
                            parameter.Value =  GetParameterValue(keyField, values[key]);

                            i++;
                        }

                        // One instant serves all three timestamps, so a new row has equal created,
                        // updated and accessed times.
                        DateTime now = DateTime.UtcNow;
                        if (createdFieldName != null)
                        {
                            DatasetField createdField = GetField(metadata, createdFieldName);
                            SQLiteParameter createdParameter = GetParameterForField(createdField, "@created");
                            command.Parameters.Add(createdParameter);
                            createdParameter.Value = GetParameterValue(createdField, now);
                        }
                        if (lastUpdatedFieldName != null)
                        {
                            DatasetField lastUpdatedField = GetField(metadata, lastUpdatedFieldName);
                            SQLiteParameter lastUpdatedParameter = GetParameterForField(lastUpdatedField, "@lastUpdated");
                            command.Parameters.Add(lastUpdatedParameter);
                            lastUpdatedParameter.Value = GetParameterValue(lastUpdatedField, now);
                        }
                        if (lastAccessedFieldName != null)
                        {
                            DatasetField lastAccessedField = GetField(metadata, lastAccessedFieldName);
                            SQLiteParameter lastAccessedParameter = GetParameterForField(lastAccessedField, "@lastAccessed");
                            command.Parameters.Add(lastAccessedParameter);
                            lastAccessedParameter.Value = GetParameterValue(lastAccessedField, now);
                        }

                        command.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return;
            }
            handler();
        }

        /// <summary>
        /// Checks for a row with the key taken from values, then updates it or inserts a new one.
        /// The check and the write are separate statements, each taking the connection lock on its
        /// own.
        /// </summary>
        public void InsertOrUpdateRecord(String table, String keyField, Dictionary<String, Object> values, String createdField, String lastUpdatedField, String lastAccessField,
            DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // This lookup is outside any try, so a values dictionary without keyField throws to
            // the caller instead of reaching errorHandler.
            Object keyValue = values[keyField];
            this.ExistsRecord(table, keyField, keyValue, exists =>
            {
                if (exists)
                {
                    // A null currentKeyValue makes the update match on values[keyField], the same
                    // key the existence check used.
                    this.UpdateRecord(table, keyField, null, values, lastUpdatedField, lastAccessField, handler, errorHandler);
                }
                else
                {
                    this.InsertRecord(table, values, createdField, lastUpdatedField, lastAccessField, handler, errorHandler);
                }
            }, errorHandler);
        }

        /// <summary>
        /// Empties each named table, then runs VACUUM so SQLite rebuilds the file and frees the
        /// pages the deletes released. Any failure stops the loop and goes to errorHandler.
        /// </summary>
        public void ClearTables(List<object> tableNames, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            try
            {
                // The list is object-typed; each element is cast to String here, and a non-string
                // element throws.
                foreach (String tableName in tableNames)
                {
                    logger.Info("ClearTable: table - " + tableName + ";");
                    ExecuteNonQuery("DELETE FROM " + tableName);
                }

                //Do a VACUUM to defragment the database file
                ExecuteNonQuery("VACUUM");
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return;
            }
            handler();
        }

        /// <summary>
        /// Deletes every row whose keyField equals keyValue and passes the number of deleted rows
        /// to handler, 0 when none matched.
        /// </summary>
        public void DeleteRecords(String tableName, String keyField, Object keyValue, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            Int32 rowCount = 0;
            try
            {
                DatasetMetadata metadata = metadatas[tableName];
                StringBuilder sql = new StringBuilder();
                sql.Append("DELETE FROM ").Append(tableName);
                sql.Append(" WHERE ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(keyField)).Append(" = @keyValue");

                DatasetField keyCol = GetField(metadata, keyField);

                lock (connection)
                {
                    using (SQLiteCommand command = connection.CreateCommand())
                    {
                        command.CommandText = sql.ToString();
                        command.Parameters.Add(GetParameterForField(keyCol, "@keyValue"));
                        command.Parameters[0].Value = GetParameterValue(keyCol, keyValue);

                        rowCount = command.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return;
            }
            handler(rowCount);
        }

        /// <summary>
        /// Deletes rows of table whose keyField value does not appear in secondaryTableField of
        /// secondaryTable. It works on raw names and does not consult metadatas, so either table
        /// may be unregistered.
        /// </summary>
        public void DeleteNotReferencedRecords(string table, string keyField, string secondaryTable, string secondaryTableField,
            DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            try
            {
                StringBuilder sql = new StringBuilder();
                // Under SQL rules, if the subquery yields any NULL, NOT IN is never true and no
                // row is deleted.
                sql.Append("DELETE FROM ").Append(table).Append(" WHERE ");
                sql.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(keyField)).Append(" NOT IN (");
                sql.Append("SELECT ").Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(secondaryTableField));
                sql.Append(" FROM ").Append(secondaryTable).Append(")");

                ExecuteNonQuery(sql.ToString());
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return;
            }
            handler();
        }

        /// <summary>
        /// Stamps timestamps on one row through UpdateRecord by passing only the key in values. For
        /// key "id" = 5 and a last-accessed field, the SQL sets id to 5 and that field to now,
        /// where id = 5.
        /// </summary>
        private Boolean UpdateLastUpdatedAndAccessed(string table, string keyFieldName, object keyValue,
            string lastUpdatedFieldName, string lastAccessedFieldName, DataLayerErrorBlock errorHandler)
        {
            Dictionary<string, object> updateValues = new Dictionary<string, object>();
            updateValues[keyFieldName] = keyValue;
            return UpdateRecord(table, keyFieldName, null, updateValues, lastUpdatedFieldName, lastAccessedFieldName, errorHandler);
        }

        /// <summary>
        /// Runs one statement under the connection lock and returns the affected-row count.
        /// loggedStr, when given, replaces the SQL in the debug log; CopyFrom uses it to keep its
        /// KEY clause out of the log.
        /// </summary>
        private int ExecuteNonQuery(string str, string loggedStr = null)
        {
            logger.Debug("ExecuteNonQuery - " + (loggedStr ?? str) + ", connString - " + connection.ConnectionString);
            lock (connection)
            {
                using (SQLiteCommand command = connection.CreateCommand())
                {
                    command.CommandText = str;

                    return command.ExecuteNonQuery();
                }
            }
        }

        /// <summary>
        /// Matches names exactly and case-sensitively; returns null when no field matches.
        /// </summary>
        private static DatasetField GetField(DatasetMetadata metadata, String fieldName) {
            return metadata.Fields.FirstOrDefault (f => f.Name == fieldName);
        }

        /// <summary>
        /// Chooses the bound type from the field type: Number as Double, Date, DateTime and Time as
        /// Int64 seconds, and anything else as String.
        /// </summary>
        private static SQLiteParameter GetParameterForField(DatasetField field, String parameterName)
        {
            switch (field.Type)
            {
                case DashboardDataType.Number:
                    return new SQLiteParameter(parameterName, DbType.Double);
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    return new SQLiteParameter(parameterName, DbType.Int64);
                default:
                    return new SQLiteParameter(parameterName, DbType.String);
            }
        }

        /// <summary>
        /// Converts column col back by field type: Number gives a double, with NaN for NULL;
        /// date-like types give a UTC DateTime or null; other types give the raw reader value.
        /// </summary>
        private static Object GetFieldValue(DatasetField field, SQLiteDataReader reader, Int32 col)
        {
            Boolean isDBNull = reader.IsDBNull(col);
            switch (field.Type)
            {
                case DashboardDataType.Number:
                    return isDBNull ? Double.NaN : reader.GetDouble(col);
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    if (isDBNull) return null;

                    Int64 num = reader.GetInt64(col);
                    // Stored seconds are offset from 1970-01-01 UTC; for example 86400 becomes
                    // 1970-01-02 00:00:00 UTC.
                    return date1970.AddSeconds(num);
                default:
                    return reader[col];
            }
        }

        /// <summary>
        /// Joins the field names in metadata order, leaving out primary-key fields unless
        /// includeKey is set; GetSingleRecord relies on that order to index reader columns.
        /// </summary>
        private static String GetSelectClause(DatasetMetadata metadata, Boolean includeKey)
        {
            StringBuilder clause = new StringBuilder();
            foreach (DatasetField field in metadata.Fields)
            {
                if (!includeKey && field.PrimaryKey)
                {
                    continue;
                }
                if (clause.Length > 0) clause.Append(", ");
                clause.Append(NativeDataLayerUtility.GetSafeSqliteIdentifier(field.Name));
            }
            return clause.ToString();
        }

        /// <summary>
        /// Converts a value for binding. Date-like fields must hold a DateTime and become seconds
        /// since 1970 UTC. Other fields pass through, with null replaced by DBNull.Value.
        /// </summary>
        private static Object GetParameterValue(DatasetField field, Object value)
        {
            switch (field.Type)
            {
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    // For example, 1970-01-01 00:01:30 UTC gives 90; the subtraction ignores
                    // DateTime.Kind, so a local time is counted as if it were UTC.
                    return ((DateTime)value - date1970).TotalSeconds;
                default:
                    return value ?? DBNull.Value;
            }
        }

        /// <summary>
        /// Closes every cached connection and empties the cache under the static lock; later
        /// GetNewInstance calls then open fresh connections. In-memory instances are not in the
        /// cache and stay open.
        /// </summary>
        public static void SCloseAllConnections() {
            lock (locker) {
            if (instances != null) {
                foreach(NativeDbUtility util in instances.Values) {
                    if (util.connection != null)
                        util.connection.Close ();
                }
                instances.Clear ();
                // Forcing a collection and waiting for finalizers lets dropped command and
                // connection objects finish cleanup before this returns.
                GC.Collect();
                GC.WaitForPendingFinalizers();
            }
            }
        }

        /// <summary>
        /// Instance entry point for the static close; it affects every cached instance, not only
        /// this one.
        /// </summary>
        public void CloseAllConnections(){
            SCloseAllConnections();
        }

        /// <summary>
        /// Copies all rows of tableName from the database at path into the same-named table here,
        /// by attaching that file as "other". SELECT * requires both tables to have matching
        /// columns in the same order. It returns false after calling errorHandler.
        /// </summary>
        public Boolean CopyFrom(IDataLayerContext context, String path, String tableName, DataLayerErrorBlock errorHandler)
        {
            try
            {
                // Double quotes in the path are doubled so it stays one quoted SQL token; a"b
                // becomes "a""b".
                String sql = String.Format("ATTACH DATABASE \"{0}\" as other", path.Replace("\"", "\"\""));
                String loggedSql = sql;
                if (LocalDbManager.IsDbEncryptionEnabled(context))
                {
                    string password = LocalDbManager.GetDbEncryptionPassword(context);
                    // The attached file is opened with the same encryption password; single quotes
                    // are doubled so the literal stays intact.
                    sql += " KEY '" + password.Replace("'", "''") + "'";
                }
                ExecuteNonQuery(sql, loggedSql);

                // If this insert fails, DETACH still runs, so "other" does not stay attached for
                // the next CopyFrom.
                try
                {
                    ExecuteNonQuery(String.Format("INSERT INTO {0} SELECT * FROM other.{0}", tableName));
                }
                finally
                {
                    ExecuteNonQuery("DETACH DATABASE other");
                }

                return true;
            }
            catch (Exception e)
            {
                errorHandler(ReportPlusError.CreateError(e));
                return false;
            }
        }

        /// <summary>
        /// Epoch for all date-like storage: values are whole or fractional seconds from this UTC
        /// instant.
        /// </summary>
        private static DateTime date1970 = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);

        /// <summary>
        /// Walks rows whose last-accessed time is older than cacheMinAge seconds, oldest first, and
        /// passes each row's data column to o4o. It returns the unique field of the first row that
        /// o4o accepts, or null when none is accepted. Nothing is deleted here.
        /// </summary>
        public Object EvictLRUSelect(String table, String uniqueFieldName, String lastAccessedFieldName, String dataFieldName, Int64 cacheMinAge, DataLayerObjectContinueBlock o4o)
        {
            // For example, now at 1,000,000 seconds and cacheMinAge 3600 give a cutoff of 996,400;
            // only rows accessed before then are considered.
            double limitDate = (DateTime.UtcNow - date1970).TotalSeconds - cacheMinAge;
            lock (this.connection)
            {
                using (SQLiteCommand command = this.connection.CreateCommand())
                {
                    // The cutoff is written into the SQL text, and invariant culture keeps its
                    // decimal separator a period whatever the current culture.
                    command.CommandText = String.Format(CultureInfo.InvariantCulture, "SELECT {0}, {1} as data FROM {2} WHERE {3} < {4} ORDER BY {3} ASC", 
                        uniqueFieldName, dataFieldName, table, lastAccessedFieldName, limitDate);

                    using (SQLiteDataReader reader = command.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            // The callback runs while the reader is open and the connection is
                            // locked, so it sees rows one at a time in age order.
                            if (o4o(reader[1]))
                            {
                                return reader[0];
                            }
                        }
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Creates an index on one column; the names are placed into the SQL as given.
        /// </summary>
        public void CreateIndex(string indexName, string table, string indexedField)
        {
            this.ExecuteNonQuery(String.Format("CREATE INDEX {0} ON {1}({2})", indexName, table, indexedField));
        }

		private static void EnsureSqlite(IDataLayerContext context)
		{
		}

        /// <summary>
        /// Builds a connection from the path alone; the caller opens it and sets any password.
        /// </summary>
        public static SQLiteConnection CreateConnection(IDataLayerContext context, string path)
		{
            return new SQLiteConnection("Data Source=" + path);
		}
    }

}
