/*
 * Reads and writes rows of the USER_DEF_FIELDS table on SQL Server. It handles two values: a
 * DocuSign envelope reference stored against a document, and a per-customer date stamp of when a
 * customer statement or dunning letter was last sent. The timestamp methods first resolve the
 * field ID from the definition row whose label names the document type, currency and site. They
 * then read or upsert the value row under program 'VMCUSMNT', keyed by that ID and the customer
 * ID. The envelope methods key rows by a program ID picked from the module, the field ID and the
 * document ID.
 */
using BMScommon;
using VelviDex.Settings;
using Oracle.ManagedDataAccess.Client;
using System.Data.SqlClient;
using System;

namespace VelviDex.CommonRoutines
{
    /// <summary>
    /// Holds no state; every method builds its own connection from the connection string it is
    /// given, so one instance can serve any number of calls.
    /// </summary>
    public class UserCustomizableFields
    {
        /// <summary>
        /// Inserts one value row holding the envelope ID and returns the row count from
        /// ExecuteNonQuery, normally 1. Any exception while building or running the insert is
        /// caught and turned into 0, so the count is the only sign of failure. A null connection
        /// string throws ArgumentNullException before any connection is built.
        /// </summary>
        public int AddDocuSignEnvelopeReference(AppModule appmodule, string oPoDocuSignUdfId, string Doc, string DocuSignEnvelopeId, string CStringSysadm)
        {
            if (CStringSysadm == null)
            {
                throw new ArgumentNullException("connectionString");
            }
            using (SqlConnection con = new SqlConnection(CStringSysadm))
            {
                string iPROGRAM_ID = "";
                // Only COAck and POAck set a program ID (VMORDENT and VMPURENT); every other
                // module, listed or not, leaves it empty and the row is written with PROGRAM_ID
                // ''. This mapping must match the one in GetDocuSignEnvelopeReference, or stored
                // references will not be found again.
                switch (appmodule)
                {
                    case AppModule.COAck:
                        iPROGRAM_ID = "VMORDENT";
                        break;
                    case AppModule.POAck:
                        iPROGRAM_ID = "VMPURENT";
                        break;
                    case AppModule.Invoices:
                        break;
                    case AppModule.CustomerStatement:
                        break;
                    case AppModule.VendorSummary:
                        break;
                    case AppModule.PaymentNotications:
                        break;
                    case AppModule.ACH:
                        break;
                    case AppModule.ACH2:
                        break;
                    case AppModule.IAT:
                        break;
                    case AppModule.EFT1:
                        break;
                    case AppModule.EFT2:
                        break;
                    case AppModule.EFT_CPA005_1:
                        break;
                    case AppModule.WIRE1:
                        break;
                    case AppModule.WIRE2:
                        break;
                    case AppModule.Quotes:
                        break;
                    case AppModule.PackLists:
                        break;
                    case AppModule.Travellers:
                        break;
                    case AppModule.Dashboard:
                        break;
                    case AppModule.CustomerSummary:
                        break;
                    case AppModule.DunningLetters:
                        break;
                    case AppModule.PickLists:
                        break;
                    case AppModule.RMA:
                        break;
                    case AppModule.Administrator:
                        break;
                    default:
                        break;
                }

                try
                {
                    string iID = oPoDocuSignUdfId;

                    SqlCommand cmdInsert = new SqlCommand("INSERT INTO USER_DEF_FIELDS ( PROGRAM_ID, ID, DOCUMENT_ID, STRING_VAL) " +
                                               "VALUES ( @PROGRAM_ID, @ID, @DOCUMENT_ID, @STRING_VAL)", con);

                    cmdInsert.Parameters.AddWithValue("@PROGRAM_ID", iPROGRAM_ID);
                    cmdInsert.Parameters.AddWithValue("@ID", iID);
                    cmdInsert.Parameters.AddWithValue("@DOCUMENT_ID", Doc);
                    cmdInsert.Parameters.AddWithValue("@STRING_VAL", DocuSignEnvelopeId);
                                  
                    cmdInsert.Connection.Open();
                    return cmdInsert.ExecuteNonQuery();
                }
                catch (Exception)
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Returns STRING_VAL of the row matching program, field ID and document ID, with a NULL
        /// value turned into '' by ISNULL. ExecuteScalar gives null when no row matches, so the
        /// result is null, '' or the envelope ID. On failure it returns text starting with 'Error
        /// while getting DocuSign Envelope info.' instead of throwing.
        /// </summary>
        public string GetDocuSignEnvelopeReference(AppModule appmodule, string oPoDocuSignUdfId, string Doc, string CStringSysadm)
        {
            if (CStringSysadm == null)
            {
                throw new ArgumentNullException("connectionString");
            }
            using (SqlConnection con = new SqlConnection(CStringSysadm))
            {
                string iPROGRAM_ID = "";
                // Same module-to-program mapping as the insert: only COAck and POAck produce a
                // non-empty program ID.
                switch (appmodule)
                {
                    case AppModule.COAck:
                        iPROGRAM_ID = "VMORDENT";
                        break;
                    case AppModule.POAck:
                        iPROGRAM_ID = "VMPURENT";
                        break;
                    case AppModule.Invoices:
                        break;
                    case AppModule.CustomerStatement:
                        break;
                    case AppModule.VendorSummary:
                        break;
                    case AppModule.PaymentNotications:
                        break;
                    case AppModule.ACH:
                        break;
                    case AppModule.ACH2:
                        break;
                    case AppModule.IAT:
                        break;
                    case AppModule.EFT1:
                        break;
                    case AppModule.EFT2:
                        break;
                    case AppModule.EFT_CPA005_1:
                        break;
                    case AppModule.WIRE1:
                        break;
                    case AppModule.WIRE2:
                        break;
                    case AppModule.Quotes:
                        break;
                    case AppModule.PackLists:
                        break;
                    case AppModule.Travellers:
                        break;
                    case AppModule.Dashboard:
                        break;
                    default:
                        break;
                }

                try
                {
                    string iID = oPoDocuSignUdfId; 

                    SqlCommand cmdSelect = new SqlCommand("SELECT ISNULL(STRING_VAL, '') AS Doc FROM  USER_DEF_FIELDS " +
                                                          "WHERE        (PROGRAM_ID = @PROGRAM_ID) AND (ID = @ID) AND (DOCUMENT_ID = @DOCUMENT_ID)", con);
                    cmdSelect.Parameters.AddWithValue("@PROGRAM_ID", iPROGRAM_ID);
                    cmdSelect.Parameters.AddWithValue("@ID", iID);
                    cmdSelect.Parameters.AddWithValue("@DOCUMENT_ID", Doc);
                    cmdSelect.Connection.Open();
                    return (string)cmdSelect.ExecuteScalar();
                }
                catch (Exception ex)
                {
                    return "Error while getting DocuSign Envelope info.\r\n" + ex.Message;
                }
            }
        }

        //#20240322-1 Sp need to send customer statement in bulk
        public string GetUserDefinableFieldIdForTimeStampLastDocSent(AppModule appmodule, string SiteId, string CurrencyId, string CStringSysadm)
        {
            // Resolves the field ID for the last-sent timestamp from the definition row with the
            // built LABEL and no DOCUMENT_ID; if several rows share the label, the smallest ID
            // wins. The result is that ID, '-' when no definition exists, or an error text if the
            // query fails; the two timestamp methods below test for '-'.
            using (SqlConnection oConnection = new SqlConnection(CStringSysadm))
            {
                try
                {
                    string iLabelforUdf = "";
                    // Only CustomerStatement and DunningLetters supply a label; any other module
                    // leaves it empty, so the filter then starts with a dash.
                    switch (appmodule)
                    {
                        case AppModule.CustomerStatement:
                            iLabelforUdf = "Last Customer Statement";
                            break;
                        case AppModule.DunningLetters:
                            iLabelforUdf = "Last Dunning Letter";
                            break;
                    }

                    // Example: 'Last Customer Statement' with currency 'USD' and site '' gives
                    // 'Last Customer Statement-USD-', which TrimEnd cuts to 'Last Customer
                    // Statement-USD'. With both empty, every trailing dash goes and only 'Last
                    // Customer Statement' is left. TrimEnd only touches the end, so an empty
                    // currency with site 'SITE1' keeps 'Last Customer Statement--SITE1'.
                    string LabelFilter = iLabelforUdf + "-" + CurrencyId + "-" + SiteId;
                    LabelFilter = LabelFilter.TrimEnd('-');

                    // The lines starting with -- are SQL comments, so only the SELECT runs. An
                    // aggregate without GROUP BY always yields one row, which holds either MIN(ID)
                    // or the literal '-' when no row matches.
                    string Strsql = "--Declare @CurrencyId varchar (40)\r\n--Declare @SiteId varchar (40)\r\n\r\n--Set @CurrencyId = 'USD'\r\n--Set @SiteId = 'SITE1'\r\n\r\nSELECT \r\n    CASE \r\n        WHEN COUNT(*) > 0 THEN MIN([ID])\r\n        ELSE '-'\r\n    END AS UDF_ID\r\nFROM [USER_DEF_FIELDS]\r\nWHERE [LABEL] = @LabelFilter \r\nAND [DOCUMENT_ID] IS NULL;\r\n";

                    string iUDFId = "-";
                    SqlCommand cmdSelect = new SqlCommand(Strsql, oConnection);
                    cmdSelect.Parameters.AddWithValue("@LabelFilter", LabelFilter);
                    cmdSelect.Connection.Open();
                    iUDFId = (string)cmdSelect.ExecuteScalar();
                    return iUDFId;
                }
                catch (Exception ex)
                {
                    return "Error while checking if Last Customer Statement UDF exist .\r\n" + ex.Message;
                }

            }// End using                
        }

        //#20240401-1 SO need to check email sent from tracking table
        public DateTime? GetLastCustStatementOrDunningLetterUdfTimeStamp(AppModule appmodule, string SiteId, string CustomerId, string CurrencyId, string CStringSysadm)
        {
            //#20240322-1 Sp need to send customer statement in bulk

            DateTime? iDATE_VAL;
            // Returns the stored DATE_VAL of the customer's timestamp row, or null when no field
            // definition exists. Any failure, including one from the ID lookup, is rethrown as a
            // plain Exception carrying only the original message text.
            try
            {
                string iUDF_ID = GetUserDefinableFieldIdForTimeStampLastDocSent(appmodule, SiteId, CurrencyId, CStringSysadm);

                if (iUDF_ID == "-")
                {
                    return iDATE_VAL = null;
                }

                // Value rows for this field sit under program 'VMCUSMNT' with DOCUMENT_ID set to
                // the customer ID. The command has no connection; the helper receives the
                // connection string and 600 instead.
                SqlCommand cmdSelect = new SqlCommand(" \r\n--DECLARE @UDF_ID VARCHAR (40)\r\n--DECLARE @CustomerId VARCHAR (40)\r\n \r\n\r\n --SET  @UDF_ID = 'UDF-0000054'\r\n --SET  @CustomerId = 'CUST001'\r\n\r\nSELECT        DATE_VAL\r\nFROM            USER_DEF_FIELDS\r\nWHERE        (PROGRAM_ID = 'VMCUSMNT') AND (ID = @UDF_ID) AND (DOCUMENT_ID = @CustomerId)\r\n");

                cmdSelect.Parameters.AddWithValue("@UDF_ID", iUDF_ID);
                cmdSelect.Parameters.AddWithValue("@CustomerId", CustomerId);

                iDATE_VAL = (DateTime?)SqlScriptsExecutor.GenericExecuteScalarSql(cmdSelect, CStringSysadm, 600);
                return iDATE_VAL;
            }
            catch (Exception ex)
            {
                throw new Exception("Error while updating Last Customer Statement UDF timestamp.\r\n" + ex.Message);
            }
        }

        /// <summary>
        /// Stamps the server's current time as the customer's last-sent time for the document type.
        /// One batch inserts the value row if it is absent and otherwise updates its DATE_VAL, both
        /// with GETDATE(). It returns without writing when no definition exists, and failures are
        /// rethrown as a plain Exception with the message appended.
        /// </summary>
        public void AddLastCustStatementOrDunningLetterUdfTimeStamp(AppModule appmodule, string SiteId, string CustomerId, string CurrencyId, string CStringSysadm)
        {
            //#20240322-1 Sp need to send customer statement in bulk
            try
            {
                string iUDF_ID = GetUserDefinableFieldIdForTimeStampLastDocSent(appmodule, SiteId, CurrencyId, CStringSysadm);

                if (iUDF_ID == "-")
                {
                    return;
                }

                SqlCommand cmdInsert = new SqlCommand(" \r\n--DECLARE @UDF_ID VARCHAR (40)\r\n--DECLARE @CustomerId VARCHAR (40)\r\n \r\n\r\n --SET  @UDF_ID = 'UDF-0000054'\r\n --SET  @CustomerId = 'CUST001'\r\n\r\nIF NOT EXISTS (\r\n    SELECT 1\r\n    FROM USER_DEF_FIELDS\r\n    WHERE PROGRAM_ID = 'VMCUSMNT' AND ID = @UDF_ID AND DOCUMENT_ID = @CustomerId\r\n)\r\nBEGIN\r\n    -- If the record doesn't exist, insert a new row\r\nINSERT INTO USER_DEF_FIELDS\r\n                         (PROGRAM_ID, ID, DATE_VAL, DOCUMENT_ID)\r\n\t\tVALUES        ('VMCUSMNT',@UDF_ID, GETDATE(),@CustomerId)\r\nEND\r\nELSE\r\nBEGIN\r\n    -- If the record exists, update the DATE_VAL field\r\n    UPDATE USER_DEF_FIELDS\r\n    SET DATE_VAL = GETDATE()\r\n    WHERE PROGRAM_ID = 'VMCUSMNT' AND ID = @UDF_ID AND DOCUMENT_ID = @CustomerId\r\nEND\r\n");
                cmdInsert.Parameters.AddWithValue("@UDF_ID", iUDF_ID);
                cmdInsert.Parameters.AddWithValue("@CustomerId", CustomerId);

                SqlScriptsExecutor.GenericExecuteNonQuerySql(cmdInsert, CStringSysadm, 600);
                return;
            }
            catch (Exception ex)
            {
                throw new Exception("Error while updating Last Customer Statement UDF timestamp.\r\n" + ex.Message);
            }
        }

        /// <summary>
        /// Increments the USER_DEF_FIELDS counter in NEXT_NUMBER_GEN by one, using the site only on
        /// newer schema versions.
        /// </summary>
        public void CreateLastCustStatementOrDunningLetterUdfIfNotExist(AppModule appmodule, string SiteId, int visualVersion, string CStringSysadm)
        {
            //#20240322-1 Sp need to send customer statement in bulk
            try
            {
                string SqlUpdateNextNumberGen;
                // Example: visualVersion 710 updates the counter for the table without a site
                // filter, while 800 updates only the counter row whose SITE_ID is SiteId. @SITE_ID
                // is added in both cases and is ignored by the first statement.
                if (visualVersion <= 710)
                {
                    SqlUpdateNextNumberGen = "UPDATE       NEXT_NUMBER_GEN\r\nSET                NEXT_NUMBER = NEXT_NUMBER + 1\r\nWHERE        (TABLE_NAME = 'USER_DEF_FIELDS')";
                }
                else
                {
                    SqlUpdateNextNumberGen = "UPDATE       NEXT_NUMBER_GEN\r\nSET                NEXT_NUMBER = NEXT_NUMBER + 1\r\nWHERE        (TABLE_NAME = 'USER_DEF_FIELDS') AND (SITE_ID = @SITE_ID)";
                }

                SqlCommand cmdUpdNextNum = new SqlCommand(SqlUpdateNextNumberGen);
                cmdUpdNextNum.Parameters.AddWithValue("@SITE_ID", SiteId);

                SqlScriptsExecutor.GenericExecuteNonQuerySql(cmdUpdNextNum, CStringSysadm, 600);
                return;
            }
            catch (Exception ex)
            {
                throw new Exception("Error while updating NEXT_NUMBER_GEN for USER_DEF_FIELDS.\r\n" + ex.Message);
            }
        }

    }
}
