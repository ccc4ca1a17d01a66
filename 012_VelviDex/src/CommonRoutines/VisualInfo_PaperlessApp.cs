/*
 * Fills per-row columns of a caller's DataTable from SQL Server. It adds the joined email
 * addresses a customer registered for a document type and, for customer order acknowledgements,
 * the customer's RDL subfolder setting. Both methods return at once on an empty table and reuse
 * one parameterised command across rows. They show errors in a message box rather than throwing,
 * so rows handled before a failure keep their new values and later rows stay as they were.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using BMScommon;
using VelviDex.Settings;

namespace VelviDex.CommonRoutines
{
    public static class VisualInfo_PaperlessApp
    {
        /// <summary>
        /// The table needs CUSTOMER_ID, SITE_ID and emailAddress columns; emailAddress is
        /// overwritten on every row processed.
        /// </summary>
        public static void GetEmailsForCustomersBySiteAfter900(ref DataTable sourceDt, string oDocType, string cString)
        {
            try
            {
                if (sourceDt.Rows.Count == 0)
                {
                    return;
                }                                
                // CONTACT_NO picks the address: 0 takes the customer's own CONTACT_EMAIL, any
                // other number takes the matching CUSTOMER_CONTACT row's. Registrations with a
                // NULL site apply to every site, and the -- lines are SQL comments.
                string strsql = "\r\n" +
                "                        --Declare @oDOCUMENT_TYPE varchar(40)\r\n" +
                "                            --Declare @oCUSTOMER_ID varchar(40)\r\n" +
                "                            --Declare @oSITE_ID varchar(40)\r\n\r\n" +
                "                        SELECT ISNULL(CASE WHEN CUST_CONT_EML_DOC.CONTACT_NO = 0 THEN CUSTOMER.CONTACT_EMAIL ELSE CUSTOMER_CONTACT.CONTACT_EMAIL END, '') AS CONTACT_EMAIL\r\n" +
                "                        FROM CUST_CONT_EML_DOC INNER JOIN\r\n" +
                "                        CUSTOMER ON CUST_CONT_EML_DOC.CUSTOMER_ID = CUSTOMER.ID LEFT OUTER JOIN\r\n" +
                "                            CUSTOMER_CONTACT ON CUST_CONT_EML_DOC.CUSTOMER_ID = CUSTOMER_CONTACT.CUSTOMER_ID AND CUST_CONT_EML_DOC.CONTACT_NO = CUSTOMER_CONTACT.CONTACT_NO\r\n" +
                "                        WHERE(CUST_CONT_EML_DOC.DOCUMENT_TYPE LIKE @oDOCUMENT_TYPE) AND(CUST_CONT_EML_DOC.CUSTOMER_ID LIKE @oCUSTOMER_ID) AND(CUST_CONT_EML_DOC.SITE_ID LIKE @oSITE_ID OR\r\n" +
                "                        CUST_CONT_EML_DOC.SITE_ID IS NULL)";

                    List<string> oListOfContactEmail = new List<string>();
                    using (SqlConnection oConnection = new SqlConnection(cString))
                {                                        
                    // The command and its three parameters are built once and only their values
                    // change per row, all over the single connection opened before the loop.
                    SqlCommand oCommand = new SqlCommand(strsql, oConnection);

                    oCommand.Parameters.Add("@oCUSTOMER_ID", SqlDbType.VarChar);
                    oCommand.Parameters.Add("@oSITE_ID", SqlDbType.VarChar);
                    oCommand.Parameters.Add("@oDOCUMENT_TYPE", SqlDbType.VarChar);

                    oConnection.Open();
                    foreach (DataRow row in sourceDt.Rows)
                    {
                        string semail = "";
                        oListOfContactEmail.Clear();

                        oCommand.Parameters["@oCUSTOMER_ID"].Value = row["CUSTOMER_ID"];
                        // A row with no site sends '%', which LIKE matches against any site.
                        oCommand.Parameters["@oSITE_ID"].Value = row.IsNull("SITE_ID") ? "%" : row["SITE_ID"].ToString();
                        oCommand.Parameters["@oDOCUMENT_TYPE"].Value = oDocType;

                        SqlDataReader rdr = oCommand.ExecuteReader();
                        while (rdr.Read())
                        {
                            oListOfContactEmail.Add(rdr["CONTACT_EMAIL"].ToString().Trim());
                        }
                        // The reader has to be closed before the next row's ExecuteReader runs on
                        // the same connection.
                        rdr.Close();

                        List<string> uniqueEmails2 = oListOfContactEmail.Distinct().ToList();
                        semail = string.Join("; ", uniqueEmails2);                        
                        row["emailAddress"] = string.IsNullOrEmpty(semail) ? "" : semail;
                    }
                }
            }
            catch (Exception ex)
            {
                // The inner exception's message is appended when present, and the text goes both
                // to the log file and to a blocking message box.
                string msg = "Error while getting emails for customers by site." + Environment.NewLine + ex.Message;
                if (ex.InnerException != null)
                {
                    msg += ": " + ex.InnerException.Message;
                }
                
                TorsatraSharedData.LOG_TO_FILE(msg);
                MessageBox.Show(msg, "BMS365", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        #region #20231017-1 #20231019-1 COAck will use a sub folder as RdlSubfolder is defined and RdlSubfolder <> ''
        /// <summary>
        /// Changes rows only for COAck. Each row's RdlSubfolder gets the customer's value of the
        /// field labelled 'RDL Subfolder', whose definition sits under program 'VMCUSMNT' with no
        /// DOCUMENT_ID. The table needs CUSTOMER_ID and RdlSubfolder columns.
        /// </summary>
        public static void UpdateRdlSubFolder(ref DataTable sourceDt, AppModule appModule, string cString)
        {
            try
            {
                if (sourceDt.Rows.Count == 0)
                {
                    return;
                }
                if (appModule == AppModule.COAck)
                {
                    // The subquery finds the definition IDs by label; the outer query returns
                    // non-null value rows for those IDs whose DOCUMENT_ID is the customer.
                    string Strsql = "\r\nSELECT        USER_DEF_FIELDS.STRING_VAL AS RdlSubfolder\r\n" +
                                "FROM            USER_DEF_FIELDS INNER JOIN\r\n" +
                                "                             (SELECT        ID\r\n" +
                                "                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1\r\n" +
                                "                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMCUSMNT') AND (LABEL = 'RDL Subfolder')) AS Z ON USER_DEF_FIELDS.ID = Z.ID\r\n" +
                                "WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL)) AND (USER_DEF_FIELDS.DOCUMENT_ID = @CUSTOMER_ID)";

                    // The command carries no connection; the helper receives it with the
                    // connection string and 600 for every row.
                    SqlCommand cmdSelect = new SqlCommand();
                    cmdSelect.CommandText = Strsql;
                    cmdSelect.CommandType = CommandType.Text;
                    cmdSelect.Parameters.Add("@CUSTOMER_ID", SqlDbType.VarChar);

                    foreach (DataRow row in sourceDt.Rows)
                    {
                        cmdSelect.Parameters["@CUSTOMER_ID"].Value = row["CUSTOMER_ID"].ToString();
                        row["RdlSubfolder"] = (string)SqlScriptsExecutor.GenericExecuteScalarSql(cmdSelect, cString, 600);                        
                    }                    
                }                
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error while getting RdlSubfolder\r\n" + ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }            
        }
        #endregion
    }
}
