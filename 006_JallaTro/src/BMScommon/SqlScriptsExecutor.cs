/*
 * Runs SQL Server queries and statements and builds table DDL from DataTable schemas. The two
 * table fillers reject command text containing any of a fixed set of write or schema keywords as a
 * whole word, then fill the caller's DataTable through a data adapter or a data reader; the scalar
 * and non-query helpers skip that check. Each helper attaches a new SqlConnection built from the
 * connection string to the caller's command, and errors caught while filling or executing are
 * rethrown as ApplicationException with the provider message appended. RunSqlScripts splits a
 * script on GO lines and reports each batch's outcome as text, and the helper region maps .NET
 * column types to SQL Server type names for CREATE TABLE scripts.
 */
using Dapper;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace BMScommon
{
    public static class SqlScriptsExecutor
    {


        /// <summary>
        /// The command text must already be set, because it is scanned for forbidden keywords
        /// before any connection exists. A null, empty or whitespace connection string throws
        /// before the command is touched.
        /// </summary>
        public static void GenericTableFillerSql(ref DataTable dt, SqlCommand oSqlCommand, string oCstring, bool oClearTableBeforeFilling = true, bool _useLongTimeout = false, bool showErrorMsgInCaller = false)
        {

            if (string.IsNullOrWhiteSpace(oCstring))
            {
                throw new ApplicationException(@"Invalid connection string. Try restart the app please");
            }

            // Collects each distinct punctuation character in the upper-cased text, to be trimmed
            // from both ends of every word. For "SELECT * FROM T; DROP;" the set is '*' and ';',
            // so the last word "DROP;" becomes "DROP" and is rejected.
            char[] clean = oSqlCommand.CommandText.ToUpper().Where(char.IsPunctuation).Distinct().ToArray();

            // Splits on whitespace only, and the text is upper-cased first, so the check is
            // case-insensitive. A word is rejected only when it equals one of the keywords
            // exactly once punctuation is trimmed.
            var split = oSqlCommand.CommandText.ToUpper().Split().Select(x => x.Trim(clean));

            // split is a lazy query, so each Contains call re-splits the text. The first match,
            // checked in the order DROP, UPDATE, INSERT, the six listed below, then DELETE,
            // decides the message.
            if (split.Contains("DROP"))
            {
                throw new ApplicationException("DROP is not allowed check your query again");

            }
            if (split.Contains("UPDATE"))
            {
                throw new ApplicationException("UPDATE is not allowed check your query again");
            }


            if (split.Contains("INSERT"))
            {
                throw new ApplicationException("INSERT is not allowed check your query again");
            }

            foreach (string keyword in new[] { "TRUNCATE", "ALTER", "CREATE", "EXEC", "EXECUTE", "GRANT" })
            {
                if (split.Contains(keyword))
                    throw new ApplicationException(keyword + " is not allowed check your query again");
            }

            if (split.Contains("DELETE"))
            {

                throw new ApplicationException("DELETE is not allowed check your query again");
            }
            else
            {

                // A timeout of 0 removes the SqlCommand limit; otherwise the query gets 600
                // seconds.
                oSqlCommand.CommandTimeout = _useLongTimeout ? 0 : 600;
                oSqlCommand.CommandType = CommandType.Text;

                // With oClearTableBeforeFilling false, the fetched rows are added to or merged
                // with the rows already in dt.
                if (oClearTableBeforeFilling)
                {
                    dt.Clear();
                }
                // Fill opens this connection when it is closed and closes it again afterwards, so
                // no explicit Open is needed here.
                using (SqlConnection oSqlConnection = new SqlConnection(oCstring))
                {
                    oSqlCommand.Connection = oSqlConnection;
                    using (SqlDataAdapter oSqlDataAdapter = new SqlDataAdapter(oSqlCommand))
                    {

                        oSqlDataAdapter.SelectCommand = oSqlCommand;
                        try
                        {
                            oSqlDataAdapter.Fill(dt);
                        }
                        catch (Exception ex)
                        {

                            // When rows carry errors, the message built for the first column of
                            // the first row in error is thrown. Otherwise the generic message
                            // below reports the table name and the provider error.
                            if (dt.HasErrors)
                            {
                                DataRow[] rowError = dt.GetErrors();
                                for (int i = 0; i <= rowError.GetUpperBound(0); i++)
                                {
                                    foreach (DataColumn column in dt.Columns)
                                    {
                                        throw new ApplicationException(column.ColumnName + " - " + rowError[i].GetColumnError(column) + " - " + ex.Message);
                                    }

                                    rowError[i].ClearErrors();
                                }
                            }

                            throw new ApplicationException("Data Adapter failed to fill "
                                                            + dt.TableName
                                                            + "  -  "
                                                            + ex.Message);

                        }
                    }
                }
            }




        }

        /// <summary>
        /// Runs the same keyword check as GenericTableFillerSql, but uses a fixed 600-second
        /// timeout and loads a data reader into the table in place of a data adapter.
        /// </summary>
        public static void  GenericTableFillerSqlWithDataReader2024(ref DataTable dt, SqlCommand oSqlCommand, string oCstring, bool oClearTableBeforeFilling)
        {
            if (string.IsNullOrWhiteSpace(oCstring))
            {
                throw new ApplicationException(@"Invalid connection string. Try restart the app please");
            }

            char[] clean = oSqlCommand.CommandText.ToUpper().Where(char.IsPunctuation).Distinct().ToArray();

            var split = oSqlCommand.CommandText.ToUpper().Split().Select(x => x.Trim(clean));

            if (split.Contains("DROP"))
            {
                throw new ApplicationException("DROP is not allowed check your query again");

            }
            if (split.Contains("UPDATE"))
            {
                throw new ApplicationException("UPDATE is not allowed check your query again");
            }


            if (split.Contains("INSERT"))
            {
                throw new ApplicationException("INSERT is not allowed check your query again");
            }

            foreach (string keyword in new[] { "TRUNCATE", "ALTER", "CREATE", "EXEC", "EXECUTE", "GRANT" })
            {
                if (split.Contains(keyword))
                    throw new ApplicationException(keyword + " is not allowed check your query again");
            }

            if (split.Contains("DELETE"))
            {

                throw new ApplicationException("DELETE is not allowed check your query again");
            }
            else
            {

                oSqlCommand.CommandTimeout = 600;
                oSqlCommand.CommandType = CommandType.Text;

                if (oClearTableBeforeFilling)
                {
                    dt.Clear();
                }
                using (SqlConnection oSqlConnection = new SqlConnection(oCstring))
                {
                    oSqlCommand.Connection = oSqlConnection;

                    // ExecuteReader needs an open connection, unlike Fill. Errors from Open or
                    // ExecuteReader happen outside the try below, so they reach the caller as the
                    // provider's own exception.
                    oSqlConnection.Open();
                    using (SqlDataReader reader = oSqlCommand.ExecuteReader())
                    {
                        try
                        {
                            // Load reads every row from the reader. When dt has no columns yet,
                            // Load builds them from the result's schema.
                            dt.Load(reader);
                        }
                        catch (Exception ex)
                        {
                            if (dt.HasErrors)
                            {
                                DataRow[] rowError = dt.GetErrors();
                                for (int i = 0; i <= rowError.GetUpperBound(0); i++)
                                {
                                    foreach (DataColumn column in dt.Columns)
                                    {
                                        throw new ApplicationException(column.ColumnName + " - " + rowError[i].GetColumnError(column) + " - " + ex.Message);
                                    }

                                    rowError[i].ClearErrors();
                                }
                            }

                            throw new ApplicationException("Data Adapter failed to fill "
                                                           + dt.TableName
                                                           + "  -  "
                                                           + ex.Message);
                        }

                    }

                }
            }




        }




        /// <summary>
        /// Returns the first column of the first row, null when there are no rows, or DBNull when
        /// that value is SQL NULL. The connection-string check sits outside the try, so its
        /// exception is not rewrapped.
        /// </summary>
        public static object GenericExecuteScalarSql(SqlCommand oSqlCommand, string oCstring, int CommandTimeoutOptional = 600)
        {

            if (string.IsNullOrWhiteSpace(oCstring))
            {
                throw new ApplicationException(@"Invalid connection string. Try restart the app please");
            }


            oSqlCommand.CommandTimeout = CommandTimeoutOptional;
            oSqlCommand.CommandType = CommandType.Text;

            using (SqlConnection connection = new SqlConnection(oCstring))
            {
                try
                {
                    oSqlCommand.Connection = connection;
                    connection.Open();
                    object returnedObject = oSqlCommand.ExecuteScalar();
                    connection.Close();

                    return returnedObject;
                }
                catch (Exception ex)
                {
                    throw new ApplicationException("Data Adapter failed to assign a number N " + ex.Message);
                }
            }



        }




        /// <summary>
        /// Returns ExecuteNonQuery's count, which is the affected rows for UPDATE, INSERT and
        /// DELETE and -1 for other statement types. Like GenericExecuteScalarSql, it applies no
        /// keyword check.
        /// </summary>
        public static int GenericExecuteNonQuerySql(SqlCommand oSqlCommand, string oCstring, int CommandTimeoutOptional = 600)
        {
            if (string.IsNullOrWhiteSpace(oCstring))
            {
                throw new ApplicationException(@"Invalid connection string. Try restart the app please");
            }
            oSqlCommand.CommandTimeout = CommandTimeoutOptional;
            oSqlCommand.CommandType = CommandType.Text;

            using (SqlConnection connection = new SqlConnection(oCstring))
            {
                try
                {
                    oSqlCommand.Connection = connection;
                    connection.Open();
                    int returnedInt = oSqlCommand.ExecuteNonQuery();
                    connection.Close();

                    return returnedInt;
                }
                catch (Exception ex)
                {
                    throw new ApplicationException("GenericExecuteNonQuerySql failed to assign a number N " + ex.Message);
                }
            }



        }


        #region Functions From Fluenttodapper
        /// <summary>
        /// Runs one batch and reports its outcome as text. A null connection string throws
        /// ArgumentNullException, while errors raised by executing the command become a failure
        /// string.
        /// </summary>
        private static string GetResults(string SQLText, string PrmConnString, List<SqlParameter> PrmListOfParams)
        {
            if (PrmConnString == null)
                throw new ArgumentNullException("You need to pass value for connection parameter");

            SqlConnection conn = new SqlConnection(PrmConnString);

            try
            {
                SqlCommand cmd = new SqlCommand(SQLText, conn);     //command object
                cmd.Parameters.Clear();

                if (PrmListOfParams != null && PrmListOfParams.Count > 0)
                {
                    foreach (SqlParameter param in PrmListOfParams) //adding parameters to command object
                    {
                        cmd.Parameters.Add(param);
                    }
                }

                // Open sits outside the inner try, so a failed Open propagates to RunSqlScripts
                // instead of becoming a failure string.
                cmd.Connection.Open();                              //connection with DB pick from conn object

                string lstrRetval;
                try
                {
                    // Text starting with SELECT or WITH goes through ExecuteScalar, and its first
                    // value, cast to int, is reported as the count: "SELECT COUNT(*) FROM T"
                    // returning 42 gives "Total records fetched:42". A NULL or non-int value makes
                    // the cast throw, which ends in the failure string.
                    if ((SQLText.Trim().ToUpper().StartsWith("SELECT") || SQLText.Trim().ToUpper().StartsWith("WITH")))
                    {
                        lstrRetval = "Total records fetched:" + ((int)cmd.ExecuteScalar()).ToString();
                        // Clearing detaches the caller's SqlParameter objects from this command. A
                        // parameter can belong to only one command's collection at a time, and
                        // RunSqlScripts passes the same list to every batch.
                        cmd.Parameters.Clear();
                    }
                    else
                    {
                        lstrRetval = "Query Execution succeed and " + cmd.ExecuteNonQuery() + " records affected!";
                        cmd.Parameters.Clear();
                    }

                }
                catch (Exception ex)
                {
                    cmd.Parameters.Clear();
                    return "Query Execution failed. Error : " + ex.Message + " \n Try restarting the app. If problem persists, speak to DP.";

                }
                return lstrRetval;

            }
            finally
            {
                if (conn != null)
                    conn.Dispose();
            }
        }

        /// <summary>
        /// Runs each GO-separated batch through GetResults with the same parameter list and joins
        /// the outcomes with blank lines. An exception escaping GetResults stops the loop, and the
        /// text gathered so far is replaced by the error message.
        /// </summary>
        public static string RunSqlScripts(string sqlScript, string connectionString, List<SqlParameter> Parameters = null)
        {
            try
            {
                string textout = string.Empty;
                foreach (string str in GetSqlStatements(sqlScript))
                {
                    textout += GetResults(str, connectionString, Parameters) + "\n\n";
                }
                return textout;
            }
            catch (Exception ex)
            {
                return "\n Execution of the sql statement failed. \n\n Error: " + ex.Message + " \n\n Ensure your query is correct. ";
            }

        }

        private static IEnumerable<string> GetSqlStatements(string sqlScriptFileContents)
        {
            //GO must be "GO" followed by a newline since it can't be part of another command.
            string[] statements = Regex.Split(sqlScriptFileContents, @"^\s*GO\s*$", RegexOptions.IgnoreCase | RegexOptions.Multiline | RegexOptions.IgnorePatternWhitespace);
            // For "SELECT 1\nGO\nSELECT 2" the split gives "SELECT 1\n" and "\nSELECT 2", which
            // are trimmed to "SELECT 1" and "SELECT 2". Pieces made only of whitespace, such as
            // the text before a leading GO, are dropped.
            return statements.Where(s => !string.IsNullOrWhiteSpace(s)).Select(s => s.Trim(' ', '\r', '\n'));
        }


        /// <summary>
        /// Maps each source column to a destination column of the same name, so column order need
        /// not match but every source column name must exist in the destination. KeepIdentity
        /// writes the source identity values instead of letting the server generate them. Failures
        /// are shown in a message box and not rethrown.
        /// </summary>
        public static void SaveGenericDataTableToSqlTableUsingBulkCopy(DataTable sourceDataTable, string destinationTableName, string oCstring)
        {
            using (SqlBulkCopy SqlBulkCopy = new SqlBulkCopy(oCstring, SqlBulkCopyOptions.KeepIdentity))
            {
                try
                {
                    foreach (DataColumn dataColumn in sourceDataTable.Columns)
                    {
                        SqlBulkCopy.ColumnMappings.Add(dataColumn.ColumnName, dataColumn.ColumnName);
                    }
                    SqlBulkCopy.BulkCopyTimeout = 600;
                    SqlBulkCopy.DestinationTableName = destinationTableName;
                    SqlBulkCopy.WriteToServer(sourceDataTable);
                }
                catch (Exception ex)
                {
                    MessageBox.Show("The SaveGenericDataTableToSqlTableUsingBulkCopyHelperFunction " + ex.Message, "ERROR FROM SaveGenericDataTableToSqlTableUsingBulkCopy(");

                }
            }
        }


        #endregion

        #region Helper Functions
        /// <summary>
        /// Builds a CREATE TABLE script in the dbo schema with one line per column, typed by
        /// SQLGetType. When the table has key columns, an ALTER TABLE ... ADD PRIMARY KEY over them
        /// follows. A column type that SQLGetType does not map makes this method throw.
        /// </summary>
        public static string GetCreateFromDataTableSQL(string tableName, DataTable table)
        {

            string result = "CREATE TABLE [dbo].[" + tableName + "]" + Environment.NewLine +
            "(" + Environment.NewLine;
            foreach (DataColumn dc in table.Columns)
            {
                result += "[" + dc.ColumnName + "] " + SQLGetType(dc) + "," + Environment.NewLine;
            }
            // strip any trailing commas
            result = result.TrimEnd(',', '\n');

            result += ")" + Environment.NewLine;

            if (table.PrimaryKey.Length > 0)
            {
                result += "ALTER TABLE [dbo].[" + tableName + "]" + Environment.NewLine +
                    "ADD PRIMARY KEY(" + Environment.NewLine;

                foreach (DataColumn dc in table.PrimaryKey)
                {
                    result +=
                        "[" + dc.ColumnName + "]," + Environment.NewLine;
                }
                // Removes the comma and line break after the last key column. With a "\r\n"
                // newline, keys Id and Code give "[Id],\r\n[Code],\r\n", which becomes
                // "[Id],\r\n[Code]" before the closing parenthesis.
                result = result.TrimEnd(',', '\r', '\n');
                result += ")" + Environment.NewLine;
            }

            // The GO separator is added only when the table has no primary key, so scripts for
            // keyed tables end after the ALTER TABLE statement.
            if (table.PrimaryKey.Length == 0 && !result.EndsWith(" GO " + Environment.NewLine))
                result += " GO " + Environment.NewLine;

            return result;
        }

        /// <summary>
        /// Precision 10 and scale 2 are fixed, so every System.Decimal column maps to "decimal(10,2)".
        /// </summary>
        public static string SQLGetType(DataColumn column)
        {

            return SQLGetType(column.DataType, column.MaxLength, 10, 2);
        }

        /// <summary>
        /// Matches on type.ToString(), so a System.Type gives its full name, such as
        /// "System.Int32". Any type outside the listed cases throws.
        /// </summary>
        public static string SQLGetType(object type, int columnSize, int numericPrecision, int numericScale)
        {
            switch (type.ToString())
            {
                case "System.String":
                    // A size of -1 or above 8000 becomes MAX; a MaxLength of 50 gives
                    // "[nvarchar](50)".
                    return "[nvarchar](" + (columnSize == -1 ? "MAX" : (columnSize > 8000 ? "MAX" : columnSize.ToString())) + ")";

                case "System.Decimal":
                    // A positive scale keeps the given precision and scale. With scale 0 the
                    // decimal becomes bigint above precision 10 and int otherwise, so precision 18
                    // with scale 0 gives bigint.
                    if (numericScale > 0)
                        return "decimal(" + numericPrecision + "," + numericScale + ")";
                    else if (numericPrecision > 10)
                        return "bigint";
                    else
                        return "int";

                case "System.Double":
                case "System.Single":
                    return "float";

                case "System.Int32":
                    return "int";

                // Int16 is widened to int rather than mapped to smallint.
                case "System.Int16":
                    return "int";

                case "System.Int64":
                    return "bigint";

                case "System.DateTime":
                    return "datetime2";

                case "System.Boolean":
                    return "bit";

                case "System.Byte":
                    return "tinyint";

                case "System.Byte[]":
                    return "varbinary(max)";

                case "System.Guid":
                    return "uniqueidentifier";


                default:
                    throw new Exception(type.ToString() + " not implemented.");
            }
        }


        /// <summary>
        /// Reads one row of a reader schema table. Each numeric field is parsed from its string
        /// form, so a DBNull there, whose string is empty, makes int.Parse throw a FormatException.
        /// </summary>
        public static string SQLGetType(DataRow schemaRow)
        {
            return SQLGetType(schemaRow["DataType"],
                 int.Parse(schemaRow["ColumnSize"].ToString()),
                 int.Parse(schemaRow["NumericPrecision"].ToString()),
                 int.Parse(schemaRow["NumericScale"].ToString()));
        }


        #endregion
    }
}
