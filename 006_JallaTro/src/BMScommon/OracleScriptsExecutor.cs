/*
 * Fills a DataTable from an Oracle query, or runs an Oracle statement, each time on a new
 * connection built from the given connection string and attached to the caller's command. Both
 * methods set text command type and a 300000-second timeout on the command before use. Failures
 * are shown in Windows message boxes rather than thrown, unless the filler is told to leave them
 * to the caller.
 */
using Dapper;
using Oracle.ManagedDataAccess.Client;
using System;
using System.Data;
using System.Windows.Forms;
namespace BMScommon
{
    public static class OracleScriptsExecutor
    {

        public static void GenericTableFillerOracle(ref DataTable dt, OracleCommand oOracleCommand, string oCstring, bool oClearTableBeforeFilling = true, bool showErrorMsgInCaller = false)
        {
            // OracleCommand.CommandTimeout is in seconds, so this allows about 83 hours.
            oOracleCommand.CommandTimeout = 300000;
            oOracleCommand.CommandType = CommandType.Text;


            if (oClearTableBeforeFilling)
            {
                dt.Clear();
            }
            using (OracleConnection oOracleConnection = new OracleConnection(oCstring))
            {
                oOracleCommand.Connection = oOracleConnection;
                using (OracleDataAdapter oOracleDataAdapter = new OracleDataAdapter(oOracleCommand))
                {
                    oOracleDataAdapter.SelectCommand = oOracleCommand;
                    try
                    {
                        oOracleDataAdapter.Fill(dt);
                    }
                    catch (Exception ex)
                    {
                        // With showErrorMsgInCaller set, the original exception is rethrown
                        // unchanged and no message box appears. Otherwise the exception is
                        // swallowed and dt keeps whatever rows were loaded before the failure.
                        if (showErrorMsgInCaller) throw;
                        MessageBox.Show("Oracle Data Adapter failed to fill " + dt.TableName + "  -  " + ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        if (dt.HasErrors)
                        {
                            DataRow[] rowError = dt.GetErrors();
                            // One message box is shown per column for each row in error, and then
                            // that row's errors are cleared.
                            for (int i = 0; i <= rowError.GetUpperBound(0); i++)
                            {
                                foreach (DataColumn column in dt.Columns)
                                {
                                    MessageBox.Show(column.ColumnName + " - " + rowError[i].GetColumnError(column) + " - " + ex.Message.ToString());
                                }

                                rowError[i].ClearErrors();
                            }
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Runs the command with ExecuteNonQuery, so the result is the affected-row count, not a
        /// scalar. A failure shows a message box and returns 0, which is the same value as a
        /// statement that touched no rows.
        /// </summary>
        public static int GenericExecuteScalarOracle(OracleCommand oOracleCommand, string oCstring)
        {
    
            try
            {
                oOracleCommand.CommandTimeout = 300000;
                oOracleCommand.CommandType = CommandType.Text;

                using (OracleConnection connection = new OracleConnection(oCstring))
                {
                    oOracleCommand.Connection = connection;
                    connection.Open();
                    return oOracleCommand.ExecuteNonQuery();

                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Oracle Execute Scalar  Failed " + ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error); return 0;
            }


        }
       
    }
}
