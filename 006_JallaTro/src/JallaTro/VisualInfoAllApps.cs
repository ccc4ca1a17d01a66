/*
 * Collects company information from a database through the sysadm connection strings. It reads the
 * company name and DbVersion, the system currency, a manufacturing entity id, the SQL Server
 * version string and, when DbVersion is above 700, the list of sites. RefreshVisualInfo drives
 * this sequence and must read the company row first, because the currency, entity and site steps
 * branch on DbVersion. The helpers store their results in the public properties and show their own
 * failures in message boxes, while RefreshVisualInfo ignores any exception. GetAllUsers and the
 * static connection test work apart from that state.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Oracle.ManagedDataAccess.Client;

namespace BMScommon
{
    public class VisualInfoAllApps
    {
        /// <summary>
        /// Chooses Oracle or SQL Server only for the site query; every other query uses
        /// ConnectionStringSysadmSql.
        /// </summary>
        public Enums.DatabasePlatform DatabasePlatfrormType { get; set; }
        public string ConnectionStringSysadmSql { get; set; }
        public string ConnectionStringSysadmOracle { get; set; }
        public string CompanyName { get; set; }
        public int DbVersion { get; set; }
        /// <summary>
        /// Starts empty and is updated by each successful GetSqlServerVersion call.
        /// </summary>
        public string SqlServerVersion { get; set; } = "";
        public string SystemCurrency { get; set; }
        public string ManufacturingEntityId { get; set; }
        /// <summary>
        /// Set only by GetAllSites, so it keeps its previous value when a refresh skips the site
        /// query.
        /// </summary>
        public int    NumberOfSites { get; set; }
        public List<string> Sites { get; set; }

        public VisualInfoAllApps()
        {
            Sites = new List<string>();
        }

        public void RefreshVisualInfo()
        {
            try
            {
                // Checked even on Oracle, because the company query always runs on SQL Server.
                if (string.IsNullOrWhiteSpace(ConnectionStringSysadmSql))
                    throw new ApplicationException(@"No SYSADM SQL connection string!");

                var oDt = new DataTable { TableName = @"CompanyInfo" };
                var cSql = "SELECT TOP 1 [DbVersion], [Name] FROM company";
                var cmd = new System.Data.SqlClient.SqlCommand { CommandText = cSql, CommandType = CommandType.Text };
                SqlScriptsExecutor.GenericTableFillerSql(ref oDt, cmd, ConnectionStringSysadmSql, true);
                if (oDt.Rows.Count > 0)
                {
                    // The "app." prefix is stripped before parsing, so "app.720" gives 720; any
                    // other non-numeric text throws and ends the refresh silently.
                    DbVersion = int.Parse(oDt.Rows[0]["DbVersion"].ToString().Replace("app.", ""));
                    CompanyName = oDt.Rows[0]["Name"].ToString();
                }

                // Runs once DbVersion is known; if there is no company row, DbVersion keeps its
                // previous value, which is 0 on a new object.
                GetSystemCurrency();

                GetManufacturingEntityId();

                GetSqlServerVersion();

                // Cleared before the version check so that a database at or below 700 ends with no
                // sites.
                Sites.Clear();

                if (DbVersion > 700)
                    GetAllSites();
            }
            catch (Exception)
            {
            }
        }

        private void GetAllSites()
        {
            try
            {
                Sites.Clear();
                var oDt = new DataTable { TableName = "sites" };
                // Oracle uses its own connection string and an unbracketed column name.
                if (DatabasePlatfrormType == Enums.DatabasePlatform.Oracle)
                {
                    var cSql = "SELECT site_ FROM Site";
                    var oCmd = new OracleCommand { CommandText = cSql, CommandType = CommandType.Text };
                    
                    OracleScriptsExecutor.GenericTableFillerOracle(ref oDt, oCmd, ConnectionStringSysadmOracle, true);
                }
                else
                {
                    var cSql = "SELECT [site_] FROM Site";
                    var cmd = new System.Data.SqlClient.SqlCommand { CommandText = cSql, CommandType = CommandType.Text };
                    SqlScriptsExecutor.GenericTableFillerSql(ref oDt, cmd, ConnectionStringSysadmSql, true);
                }

                if (oDt.Rows.Count > 0)
                {
                    foreach (DataRow oRow in oDt.Rows)
                    {
                        Sites.Add(oRow[0].ToString());
                    }
                }

                // The row count, which equals Sites.Count after the loop.
                NumberOfSites = oDt.Rows.Count;
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Error in VisualInfoAllApps.cs.GetAllSites when trying to fetch company sites info: " + ex.Message, @"", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void GetSystemCurrency()
        {
            try
            {
                if (DbVersion > 700)
                {
                    // Above 700, the currency comes from the CompanyParams row whose db_version is
                    // 801.
                    var cSql = "SELECT [currency_] FROM CompanyParams where db_version = 801";
                    var oCmd = new System.Data.SqlClient.SqlCommand { CommandText = cSql, CommandType = CommandType.Text };
                    // The cast throws if the scalar is DBNull; the catch then shows the error and
                    // leaves SystemCurrency unchanged.
                    SystemCurrency = (string) SqlScriptsExecutor.GenericExecuteScalarSql(oCmd, ConnectionStringSysadmSql, 600);
                }
                else
                {
                    // Runs another @@version query. Version text starting with "SQL" selects
                    // Coparm, and anything else, including the empty string returned on failure,
                    // selects company_params.
                    var cSql = GetSqlServerVersion().StartsWith("SQL") ? "SELECT [currency_1] FROM Coparm" : "SELECT [currency_1] FROM company_params";
                    var oCmd = new System.Data.SqlClient.SqlCommand { CommandText = cSql, CommandType = CommandType.Text };
                    SystemCurrency = (string) SqlScriptsExecutor.GenericExecuteScalarSql(oCmd, ConnectionStringSysadmSql, 600);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Error in VisualInfoAllApps.cs.GetSystemCurrency when trying to fetch company currency info: " + ex.Message, @"", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void GetManufacturingEntityId()
        {
            try
            {
                if (DbVersion > 700)
                {
                    // Above 700, no entity id is read and the property is set to an empty string.
                    ManufacturingEntityId = @"";
                }
                else
                {
                    var cSql = GetSqlServerVersion().StartsWith("SQL") ? "SELECT [site_1] FROM Coparm" : "SELECT [site_1] FROM company_params";
                    var oCmd = new System.Data.SqlClient.SqlCommand { CommandText = cSql, CommandType = CommandType.Text };
                    ManufacturingEntityId = (string)SqlScriptsExecutor.GenericExecuteScalarSql(oCmd, ConnectionStringSysadmSql, 600);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Error in VisualInfoAllApps.cs.GetManufacturingEntityId the MFG entity ID of the company: " + ex.Message, @"", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        public string GetSqlServerVersion()
        {
            try
            {
                // @@version returns the server's full version description as a single string.
                var oCmd = new System.Data.SqlClient.SqlCommand {CommandText = "select @@version", CommandType = CommandType.Text };
                SqlServerVersion = (string)SqlScriptsExecutor.GenericExecuteScalarSql(oCmd, ConnectionStringSysadmSql, 600);
                return SqlServerVersion;
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Error in VisualInfoAllApps.cs.GetSqlServerVersion trying to fetch the Sql Server information: " + ex.Message, @"", MessageBoxButtons.OK, MessageBoxIcon.Information);
                // On failure the property keeps its last value while the caller gets an empty
                // string.
                return "";
            }
        }

        public List<string> GetAllUsers(string cStringSysadm)
        {
            try
            {
                // Uses the connection string passed in, not the instance properties, so it can
                // read any database.
                if (string.IsNullOrWhiteSpace(cStringSysadm))
                    throw new ApplicationException(@"No SYSADM SQL connection string in VisualInfoAllApps.GetAllUsers!");

                var resList = new List<string>();
                var oDt = new DataTable { TableName = @"usernames" };
                const string cSql = @"select [username] from sec_user order by [username]";
                var cmd = new System.Data.SqlClient.SqlCommand { CommandText = cSql, CommandType = CommandType.Text };
                SqlScriptsExecutor.GenericTableFillerSql(ref oDt, cmd, cStringSysadm, true);
                if (oDt.Rows.Count > 0)
                {
                    foreach (DataRow oRow in oDt.Rows)
                    {
                        resList.Add(oRow[0].ToString());
                    }
                }

                // An empty list means there are no users, while null means the query failed and
                // was already reported.
                return resList;
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Error in VisualInfoAllApps.cs trying to fetch the company users list: " + ex.Message, @"User data fetching");
                return null;
            }
        }

        /// <summary>
        /// Queries Company in every database of TorsatraSharedData.SqlDatabasesArray with the sysadm
        /// login and lists each DbVersion in one message. Returns true only if no query throws.
        /// </summary>
        public static bool TestConnectionToVisualDbUsingTorsatraSharedDataOk()
        {
            try
            {
                var connStrMsgBoxStr = "";
                // Each required setting is checked in turn, and the first one missing ends the
                // test with a message.
                if (TorsatraSharedData.SqlServerName == null)
                {
                    MessageBox.Show(@"SQL SERVER in TorsatraSharedData not set!", @"TestConnectionToVisualDbUsingTorsatraSharedDataOk", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return false;
                }
                if (TorsatraSharedData.SqlDatabasesArray == null)
                {
                    MessageBox.Show(@"SQL DATABASE in TorsatraSharedData not set!", @"TestConnectionToVisualDbUsingTorsatraSharedDataOk", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return false;
                }

                if (TorsatraSharedData.SysadmPassword == null)
                {
                    MessageBox.Show(@"SQL SYSADM password in TorsatraSharedData not set!", @"TestConnectionToVisualDbUsingTorsatraSharedDataOk", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return false;
                }

                connStrMsgBoxStr = @"SQL Server: " + TorsatraSharedData.SqlServerName + '\n';

                foreach (var database in TorsatraSharedData.SqlDatabasesArray)
                {
                    // Each database gets its own sysadm connection, with the password placed in
                    // the string as given.
                    var connString = @"Server="+TorsatraSharedData.SqlServerName+@";initial catalog="+ database + @";user id=sysadm;password=" + TorsatraSharedData.SysadmPassword + @";pooling='true';connection lifetime=600;integrated security=false";
                    var dt = new DataTable();
                    var qryStr = @"SELECT [Name], [DbVersion] FROM Company";
                    using (var connection = new System.Data.SqlClient.SqlConnection(connString))
                    {
                        using (var command = new System.Data.SqlClient.SqlCommand(qryStr, connection))
                        {
                            command.CommandType = CommandType.Text;
                            using (var da = new System.Data.SqlClient.SqlDataAdapter(command))
                            {
                                // Fill opens the connection and closes it again on its own.
                                da.Fill(dt);
                            }
                        }
                    }

                    // An empty Company table is listed as failed but does not change the result.
                    if (dt.Rows.Count > 0)
                    {
                        connStrMsgBoxStr += (@"Queried tytdatabase.Company of " + database + @" dbversion = " +
                                             dt.Rows[0]["DbVersion"]) + '\n';
                    }
                    else
                    {
                        connStrMsgBoxStr += (@"Failed querying tytdatabase.Company of database " + database) + '\n';
                    }
                }

                MessageBox.Show(connStrMsgBoxStr, @"TestConnectionToVisualDbUsingTorsatraSharedDataOk", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return true;
            }
            catch (Exception e)
            {
                // One throwing database stops the loop, so later databases are not tested and no
                // summary is shown.
                MessageBox.Show(@"Test connection to Visual database was not successful: " + e.Message + @"\n inner exception: " + e.InnerException, @"TestConnectionToVisualDbUsingTorsatraSharedDataOk", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
        }
    }
}
