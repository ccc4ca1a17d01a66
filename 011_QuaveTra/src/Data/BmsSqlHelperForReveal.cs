/*
 * Lists, drops and recreates views and stored procedures in a SQL Server database. Each method
 * builds its own connection string from the config parameters, using the SYSADM login, the
 * configured password and a 15-second connect timeout. Listing returns the objects whose names
 * start with TorsatraStd. Dropping removes one object by name. Creating runs each script from a
 * template file, or from a default collection when that file is missing. Failures are shown in a
 * message box and reported to the caller as null or 0 rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Windows;
using BMScommon;
using QuaveTra.Utilities;
using BravoBex.RevealDashboards;

namespace QuaveTra.Data
{
    public class BmsSqlHelperForReveal
    {
        /// <summary>
        /// Results are ordered by type and then name, so 'Stored Proc' rows come before 'View'
        /// rows. On any exception the error is shown and null is returned, so callers must check
        /// for null, not only for an empty list.
        /// </summary>
        public List<BmsSqlView> GetAllBmsSqlViewsAndStoredProcFromServer(TorsatraRevealConfigParameters RevealConfigParameters)
        {
            try
            {
                string SqlAdminConnectStr = "Data Source = " + RevealConfigParameters.SqlServerNameVisual + "; " +
                                                "Initial Catalog = " + RevealConfigParameters.DatabaseNameVisual + "; " +
                                                "Persist Security Info = True; User ID = SYSADM; " +
                                                "Password = " + RevealConfigParameters.SysadmPwdVisual + "; " +
                                                "Connect Timeout = 15";

                // View text comes from sys.sql_modules and procedure text from
                // INFORMATION_SCHEMA.ROUTINES. The UNION ALL aliases both sources to name,
                // definition and type, the same column names the loop below reads.
                string query = @"SELECT *
FROM
(
    SELECT v.name,
           m.definition,
           'View' AS type
    FROM sys.views AS v
         INNER JOIN sys.sql_modules AS m ON m.object_id = v.object_id
    WHERE(v.name LIKE N'TorsatraStd%')
    UNION ALL
    SELECT SPECIFIC_NAME AS name,
           ROUTINE_DEFINITION definition,
           'Stored Proc' AS type
    FROM INFORMATION_SCHEMA.ROUTINES
    WHERE(ROUTINE_TYPE = 'PROCEDURE')
         AND (SPECIFIC_NAME LIKE N'TorsatraStd%')
) AS ViewAndStoredProc
ORDER BY type,
         name;";
                DataTable dt = new DataTable();

                List<BmsSqlView> resultsFromServer = new List<BmsSqlView>();

                SqlCommand sqlCmd = new SqlCommand();
                sqlCmd.CommandText = query;
                // The loop below reads the columns "name", "definition" and "type" from the filled
                // table, so the query aliases must keep those names.
                SqlScriptsExecutor.GenericTableFillerSql(ref dt, sqlCmd, SqlAdminConnectStr, true);

                foreach (DataRow row in dt.Rows)
                {
                    // Only Name, Query and Type are set here, so Explanation and InternalNotes
                    // stay null for listed objects.
                    BmsSqlView viewWithInfo = new BmsSqlView
                    {
                        Name = row["name"].ToString(),
                        Query = row["definition"].ToString(),
                        Type = row["type"].ToString()

                    };

                    resultsFromServer.Add(viewWithInfo);
                }
                
                return resultsFromServer;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong…" + "\n\r" + ex.Message, "BMS365");
                return null;
            }
        }

        /// <summary>
        /// Returns 1 once the statement has run and 0 if anything throws. Any SqlObjectType other
        /// than exactly "View" is dropped as a procedure. A missing object is not an error, because
        /// both statements check for existence first.
        /// </summary>
        public int DropSpecificSqlViewOrStoredProcFromServer(TorsatraRevealConfigParameters RevealConfigParameters, string ViewName, string SqlObjectType)
        {
            try
            {
                string SqlAdminConnectStr = "Data Source = " + RevealConfigParameters.SqlServerNameVisual + "; " +
                                                "Initial Catalog = " + RevealConfigParameters.DatabaseNameVisual + "; " +
                                                "Persist Security Info = True; User ID = SYSADM; " +
                                                "Password = " + RevealConfigParameters.SysadmPwdVisual + "; " +
                                                "Connect Timeout = 15";

                string query;
                if (SqlObjectType == "View")
                {
                    query = @"IF EXISTS (SELECT 1 FROM sys.views WHERE name = '@ViewName' AND type = 'v') DROP VIEW @ViewName;";

                }
                else
                {
                    query = @"DROP PROCEDURE IF EXISTS @ViewName;  ;";
                }
                // A null name becomes empty, giving '' and [] in the statement.
                string plainName = ViewName ?? string.Empty;
                string literalName = "'" + plainName.Replace("'", "''") + "'";
                string quotedName = "[" + plainName.Replace("]", "]]") + "]";
                    SqlCommand sqlCmd = new SqlCommand();
                // The quoted token '@ViewName' must be replaced first. Otherwise the second
                // Replace would turn it into '[name]', and the existence check would compare
                // against the bracketed text. For example, O'Brien becomes 'O''Brien' in the check
                // and [O'Brien] in the DROP, while a]b becomes [a]]b].
                sqlCmd.CommandText = query.Replace("'@ViewName'", literalName).Replace("@ViewName", quotedName);
                SqlScriptsExecutor.GenericExecuteScalarSql(sqlCmd, SqlAdminConnectStr, 600);

                return 1;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong…" + "\n\r" + ex.Message, "BMS365", MessageBoxButton.OK, MessageBoxImage.Error);
                return 0;
            }
        }

        /// <summary>
        /// Returns how many scripts ran. If one throws, the loop stops and 0 is returned, even
        /// though earlier scripts have already been applied.
        /// </summary>
        public int CreateOrUpdateStandardSqlViewsInServer(TorsatraRevealConfigParameters RevealConfigParameters )
        {
            try
            {
                string SqlAdminConnectStr = "Data Source = " + RevealConfigParameters.SqlServerNameVisual + "; " +
                                "Initial Catalog = " + RevealConfigParameters.DatabaseNameVisual + "; " +
                                "Persist Security Info = True; User ID = SYSADM; " +
                                "Password = " + RevealConfigParameters.SysadmPwdVisual + "; " +
                                "Connect Timeout = 15";

                int SuccessfullViewsCreated = 0;
                TorsatraStandardViewsCollection BmsStandardViews;

                string StdBmsViewsPath = RevealConfigParameters.DashboardsFolderCompletePath + @"\Templates\BmsStd_ViewsForDashboards.bsv";
                
                if (System.IO.File.Exists(StdBmsViewsPath)) 
                {
                    BmsStandardViews = SharedXmlSerializerUtility.LoadFromXml<TorsatraStandardViewsCollection>(StdBmsViewsPath);
                }
                else
                {
                    // Without the template file, the collection built by this constructor supplies
                    // the scripts.
                    BmsStandardViews = new TorsatraStandardViewsCollection(true);
                }

                foreach (TorsatraSqlView BmsSqlViewToDo in BmsStandardViews)
                {
                    SqlScriptsExecutor.RunSqlScripts(BmsSqlViewToDo.Query, SqlAdminConnectStr);
                    // The counter rises only after RunSqlScripts returns without throwing.
                    SuccessfullViewsCreated++;
                }

                return SuccessfullViewsCreated;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong…" + "\n\r" + ex.Message, "BMS365");
                return 0;
            }

        }
    }

     /// <summary>
     /// Holds one object from the listing, with Type set to either "View" or "Stored Proc".
     /// </summary>
     public class BmsSqlView
    {
        public string Query { get; set; }
        public string Name { get; set; }
        public string Type { get; set; }
        public string Explanation { get; set; }
        public string InternalNotes { get; set; }

    }
}
