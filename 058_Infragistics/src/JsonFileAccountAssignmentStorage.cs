/*
 * Keeps a map from data source id to security profile id in one JSON file in isolated storage,
 * loading it lazily and rewriting the whole file after every change. Each public operation takes
 * the same lock, calls EnsureData to load or create the in-memory map, edits it, then calls
 * StoreData to persist it. Failures come back as ReportPlusError values that are passed to the
 * caller's error block. When no JSON file exists yet, InitializeData moves assignments out of a
 * legacy SQLite table first. StoreData writes a temp file and swaps it in behind a backup, so a
 * failed rename can fall back to the earlier file.
 */
using System;
using System.Collections.Generic;
using System.IO.IsolatedStorage;
using System.Text;

namespace Infragistics
{
    /// <summary>
    /// Account Assignment managements interacting with storage
    /// </summary>
    public class JsonFileAccountAssignmentStorage : IAccountAssignmentStorage
    {
        private static readonly ILogger log = 
            LoggerFactory.Instance.GetLogger("AccountAssignmentStorage");

        /// <summary>
        /// A single file name shared by all instances; the temp and backup names are built from it
        /// with a unique id suffix.
        /// </summary>
        private static readonly string FILE_NAME = "account-assignments.json";
        /// <summary>
        /// In-memory copy of the file, null until EnsureData loads or creates it; the values are
        /// security profile id strings.
        /// </summary>
        private Dictionary<string, Object> data;
        /// <summary>
        /// Guards data and the file operations, so that load, edit and store run as one step per
        /// call.
        /// </summary>
        private readonly Object _syncLock = new Object();
        /// <summary>
        /// Used only by the migration path, to find the legacy database file and its encryption
        /// settings.
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.IDataLayerContext _context;

        /// <summary>
        /// Create a new account assignment storage/manager.
        /// </summary>
        /// <param name="context">Current data layer context</param>
        public JsonFileAccountAssignmentStorage(Infragistics.ReportPlus.DataLayer.IDataLayerContext context)
        {
            _context = context;
        }

        #region IAccountAssignmentStorage implementation

        /// <summary>
        /// Deletes the assignment for a given data source.
        /// </summary>
        /// <param name="dsId">A unique data source GUID.</param>
        /// <param name="errorBlock">Error handler.</param>
        /// <returns><c>true</c>, if the assignment was deleted for the given datasource, <c>false</c> otherwise.</returns>
        public Boolean DeleteAssignmentForDataSource(String dsId, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock)
        {
            Infragistics.ReportPlus.DataLayer.ReportPlusError err;
            lock (_syncLock)
            {
                // Removing an id that has no assignment is not an error, and the file is still
                // rewritten.
                err = EnsureData();
                if (err == null)
                {
                    data.Remove(dsId);
                    err = StoreData();
                }
            }
            // CheckError runs after the lock is released, so the error block is never invoked
            // while the lock is held.
            return CheckError(err, errorBlock);
        }

        /// <summary>
        /// Deletes the assignment for a given security profile ID.
        /// </summary>
        /// <param name="securityId">A unique security profile id</param>
        /// <param name="errorBlock">Error handler.</param>
        /// <returns><c>true</c>, if the assignment was deleted for the given security profile, <c>false</c> otherwise.</returns>
        public Boolean DeleteAssignmentForSecurityId(String securityId, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock)
        {
            Infragistics.ReportPlus.DataLayer.ReportPlusError err;
            lock (_syncLock)
            {
                err = EnsureData();
                if (err == null)
                {
                    // Each data source whose stored profile id equals securityId is dropped; e.g.
                    // {a:p1, b:p2, c:p1} with securityId p1 leaves {b:p2}.
                    CPList keys = (CPList)NativeJSONUtility.GetKeys(data);
                    for (int i = 0; i < keys.Count; i++)
                    {
                        String datasourceId = (String)keys[i];
                        // The == operator on strings compares text, not references.
                        if ((String)data[datasourceId] == securityId)
                        {
                            data.Remove(datasourceId);
                        }
                    }
                    // The file is rewritten even when no entry matched.
                    err = StoreData();
                }
            }
            return CheckError(err, errorBlock);
        }

        /// <summary>
        /// Gets the account assignment associated with a data source.
        /// </summary>
        /// <param name="dsId">A unique data source GUID.</param>
        /// <param name="handler">Callback function where the result, if no error, will be returned through.</param>
        /// <param name="errorBlock">Error handler.</param>
        public void GetAssignmentId(String dsId, StringBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock)
        {
            Infragistics.ReportPlus.DataLayer.ReportPlusError err;
            String result;
            lock (_syncLock)
            {
                err = EnsureData();
                // The read happens inside the lock; the handler and the error block run only after
                // the lock is released.
                result = Infragistics.ReportPlus.DataLayer.JsonUtility.LoadString(data, dsId);
            }
            if (err == null)
            {
                handler(result);
            }
            else
            {
                errorBlock(err);
            }
        }

        /// <summary>
        /// Sets the assignment for a given security profile and data source.
        /// </summary>
        /// <param name="securityId">A unique security profile id</param>
        /// <param name="dsId">A unique data source GUID.</param>
        /// <param name="errorBlock">Error handler.</param>
        /// <returns><c>true</c>, if the assignment was set for the given data source, <c>false</c> otherwise.</returns>
        public Boolean SetAssignment(String securityId, String dsId, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock)
        {
            Infragistics.ReportPlus.DataLayer.ReportPlusError err;
            lock (_syncLock)
            {
                err = EnsureData();
                if (err == null)
                {
                    // Assigning overwrites any earlier profile for the same data source, so each
                    // data source holds at most one assignment.
                    data[dsId] = securityId;
                    err = StoreData();
                }
            }
            return CheckError(err, errorBlock);
        }

        #endregion

        /// <summary>
        /// These helpers wrap the isolated storage calls of NativeEncodingSupport, so StoreData can
        /// test each step's result.
        /// </summary>
        private static Boolean FileExists(String fileName)
        {
            return Infragistics.ReportPlus.DataLayer.Engine.NativeEncodingSupport.ExistsIsolatedStorageFile(fileName);
        }

        private static String ReadStringFromFile(String fileName)
        {
            return Infragistics.ReportPlus.DataLayer.Engine.NativeEncodingSupport.LoadFromIsolatedStorageFile(fileName);
        }

        /// <summary>
        /// Reports true once the save call returns; this helper has no false path of its own.
        /// </summary>
        private static Boolean SaveStringToFile(String fileName, String str)
        {
            Infragistics.ReportPlus.DataLayer.Engine.NativeEncodingSupport.SaveToIsolatedStorageFile(fileName, str);

            return true;
        }

        private static Boolean MoveFile(String fromName, String toName)
        {
            return Infragistics.ReportPlus.DataLayer.Engine.NativeEncodingSupport.MoveIsolatedStorageFile(fromName, toName);
        }

        private static Boolean DeleteFile(String fileName)
        {
            return Infragistics.ReportPlus.DataLayer.Engine.NativeEncodingSupport.DeleteIsolatedStorageFile(fileName);
        }

        /// <summary>
        /// Loads the map on first use; once data is set, it returns null and does no further I/O. A
        /// read or parse failure returns an error and leaves data null, so the next call tries
        /// again.
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.ReportPlusError EnsureData()
        {
            if (data == null)
            {
                if (FileExists(FILE_NAME))
                {
                    String dataStr = ReadStringFromFile(FILE_NAME);
                    if (dataStr != null)
                    {
                        Object parsed = NativeJSONUtility.Parse(dataStr);
                        // The file must hold a JSON object; an array or a scalar is treated as
                        // unreadable.
                        if (!(parsed is Dictionary<String, Object>))
                        {
                            return new Infragistics.ReportPlus.DataLayer.ReportPlusError("Failed to parse assignments data");
                        }
                        data = (Dictionary<String, Object>)parsed;
                    }
                    else
                    {
                        return new Infragistics.ReportPlus.DataLayer.ReportPlusError("Failed to read assignments file");
                    }
                }
                else
                {
                    // no file exists, check to see if there are
                    // legacy assignments that need to be migrated
                    return InitializeData();
                }
            }
            return null;
        }

        /// <summary>
        /// Serializes the whole map and replaces the file in steps: write a uniquely named temp
        /// file, move the current file to a uniquely named backup, rename the temp file into place,
        /// then delete the backup. Returns null on success, or an error naming the step that
        /// failed.
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.ReportPlusError StoreData()
        {
            String str = NativeJSONUtility.Serialize(data);
            if (str == null)
            {
                log.Error("Failed to format assignment data");
                return new Infragistics.ReportPlus.DataLayer.ReportPlusError("Failed to format assignment data.");
            }
            else
            {
                // A fresh id for each call keeps temp names apart from leftovers of earlier calls,
                // e.g. account-assignments.json-<id>.tmp.
                String tmpFileName = FILE_NAME + "-" + NativeStringUtility.GenerateUID() + ".tmp";
                try
                {
                    if (!SaveStringToFile(tmpFileName, str))
                    {
                        log.Error("Failed to store assignments file");
                        return new Infragistics.ReportPlus.DataLayer.ReportPlusError("Failed to store assignments file");
                    }

                    String bakFileName = FILE_NAME + "-" + NativeStringUtility.GenerateUID()  + ".bak";
                    // Records whether a file was present, because only then is there a backup to
                    // restore or delete later.
                    Boolean fileExisted = FileExists(FILE_NAME);

                    if (fileExisted)
                    {
                        // perform a backup, delete afterwards if all else succeeds
                        if (!MoveFile(FILE_NAME, bakFileName))
                        {
                            log.Error("Failed attempt to backup assignments file");
                            return new Infragistics.ReportPlus.DataLayer.ReportPlusError("Could not replace assignments file");
                        }
                        log.Debug("Performed backup of assignments file");
                    }

                    // try and change the filename
                    if (!MoveFile(tmpFileName, FILE_NAME))
                    {
                        log.Error("Failed to move assignments file.");

                        // If the rename fails after the old file was moved to the backup, moving
                        // the backup back keeps the last good data under FILE_NAME.
                        if (fileExisted)
                        {
                            // we had a bak, move it
                            log.Error("Attempting to restore previous one...");
                            
                            if (!MoveFile(bakFileName, FILE_NAME))
                            {
                                log.Error("...Failed to restore previous assignments file. Things are about to look really bad!");
                            }
                            else
                            {
                                log.Error("...Assignments file was restored");
                            }
                        }
                        return new Infragistics.ReportPlus.DataLayer.ReportPlusError("Could not replace assignments file");
                    }

                    // A backup that cannot be deleted after a successful swap is only logged; the
                    // new data is already in place, so the call still succeeds.
                    if (fileExisted)
                    {
                        // all seems well, delete the bak
                        if (!DeleteFile(bakFileName))
                        {
                            log.Error("Assignments file bak file removal failed.");
                        }
                    }
                    log.Debug("Performed assignments file update.");
                    return null;
                }
                finally
                {
                    // Runs on every exit path, including the early error returns, so a temp file
                    // that was never renamed does not stay behind. A failure here is only logged,
                    // so it cannot replace the method's result.
                    try
                    {
                        if (FileExists(tmpFileName))
                        {
                            DeleteFile(tmpFileName);
                        }
                    }
                    catch (Exception e)
                    {
                        log.Debug("Error while deleting temporary file {}", e);
                    }
                }

            }
        }

        /// <summary>
        /// Turns an error into a false result after passing it to errorBlock; a null error means
        /// success and returns true.
        /// </summary>
        private Boolean CheckError(Infragistics.ReportPlus.DataLayer.ReportPlusError error, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock)
        {
            if (error != null)
            {
                errorBlock(error);
                return false;
            }
            return true;
        }


        /// <summary>
        /// Migrate from the local DB
        /// </summary>
        /// <returns>The data.</returns>
        private Infragistics.ReportPlus.DataLayer.ReportPlusError InitializeData()
        {
            // Legacy assignments live in the rpstorage sqlite cache file, whose path comes from
            // the context's file system.
            String newName = _context.FileSystem.GetPathForCacheFile(null, "rpstorage", "sqlite");
            String dbPath = newName;
            if (NativeFileUtility.FileExists(dbPath) == true)
            {
                // Yay! migrate!
                Dictionary<String, Object> assignments = ReadLegacyData(_context, dbPath);
                // A null result means the legacy read failed; the map then starts empty and the
                // database file is left in place.
                if (assignments != null)
                {
                    // Attempt to store
                    data = assignments;
                    // The JSON file is written before the database is deleted. A failed store
                    // therefore returns its error and keeps the database, while data still holds
                    // the migrated map in memory.
                    Infragistics.ReportPlus.DataLayer.ReportPlusError err = StoreData();
                    if (err != null) return err;

                    // Kill db
                    NativeFileUtility.DeleteFile(dbPath);
                }
                else
                {
                    this.data = new Dictionary<string, object>();
                }
            }
            else
            {
                // no migration needed, set fresh and move on
                this.data = new Dictionary<string, object>();
            }
            return null;
        }

        // migration code below
        static Dictionary<String, Object> ReadLegacyData(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, String dbPath)
        {
            // Reads every row of security_assignments, using column 0 as the data source id and
            // column 1 as the profile id. Rows with either value null are skipped, and a later
            // duplicate key overwrites an earlier one.
            Dictionary<String, Object> ret = new Dictionary<String, Object>();
            // open db, read all pairs, close db when you're done
            try
            {
                String pw = null;

                // An encrypted legacy database is opened with the password kept by LocalDbManager;
                // otherwise pw stays null.
                if (Infragistics.ReportPlus.DataLayer.LocalDbManager.IsDbEncryptionEnabled(context) == true)
                {
                    pw = Infragistics.ReportPlus.DataLayer.LocalDbManager.GetDbEncryptionPassword(context);
                }
                Infragistics.ReportPlus.DataLayer.Engine.Db.EMSQLiteDatabase db = new Infragistics.ReportPlus.DataLayer.Engine.Db.EMSQLiteDatabase(dbPath, pw, context);
                global::Infragistics.ReportPlus.DataLayer.Engine.Db.EMSQLiteDatabaseConnection conn = db.OpenConnection();
                try
                {
                    // The nested finally blocks close the statement before the connection, on
                    // success and on failure.
                    global::Infragistics.ReportPlus.DataLayer.Engine.Db.EMSQLiteStatement stmt = conn.CreateStatementFromQuerySQL("select * from security_assignments");
                    try
                    {
                        while (stmt.MoveNext())
                        {
                            String key = stmt.GetString(0);
                            String value = stmt.GetString(1);
                            if (key != null && value != null)
                            {
                                ret[key] = value;
                            }
                        }
                        return ret;
                    }
                    finally
                    {
                        stmt.Close();
                    }
                }
                finally
                {
                    conn.Close();
                }


            }
            catch (Exception e)
            {
                // Any failure while opening or reading is logged and becomes a null result, rather
                // than a partial map.
                log.Error("Unable to migrate. Reason: {}", e);
            }

            return null;
        }
    }
}
