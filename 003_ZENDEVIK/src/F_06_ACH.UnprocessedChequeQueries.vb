' Loads disbursement rows into DsACH.CASH_DISBURSEMENT from either of two database back ends.
' GetUnprocessedChequesSQL handles SQL Server and GetUnprocessedChequesOracle handles Oracle. Both
' build the same parameterized query, then take the bank account, payment method and class-code
' filter from the settings group named by CmboAchIatEftAccount.Value. The start date comes from
' DT_ChequeDate, and the finished command goes to a shared table filler. The two queries return
' the same column aliases, so either path fills the same table shape. Neither method rethrows
' errors; each shows them in a message box.
Imports ZENDEVIK.Module1
Imports System.Data.SqlClient
Imports VelviDex.Settings
Imports BMScommon
Imports OracleClient = Oracle.ManagedDataAccess.Client

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds and runs the SQL Server query. Parameters are first added with types only and given
    ''' values later, so each Select Case branch sets only the values that differ per settings
    ''' group.
    ''' </summary>
    Private Sub GetUnprocessedChequesSQL()

        Try
            ' LIKE pattern for the vendor class code, which the query compares against each
            ' vendor's code. Each of the six Case branches below assigns it.
            Dim _oStandardEntryClassCodeFilter As String = ""
            '=====================================================================================================================================
            '                                              THIS CODE IS RELEVANT FOR SQL VERSION  
            '=====================================================================================================================================
            Dim SqlCode As String = ""

            ' The query text is only filled in when DbVersion is below 9999; otherwise SqlCode
            ' stays empty.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 9999 Then
                Dim XmlOut As Xml.Linq.XElement = <s><![CDATA[

/*declare @oBANK_ACCOUNT_ID as varchar (15)
set @oBANK_ACCOUNT_ID = 'CIBC_USD'

declare @oCHECK_DATE as date
set @oCHECK_DATE = '01/01/2010'

declare @oPAYMENT_METHOD as varchar (1)
set @oPAYMENT_METHOD = 'F'

declare @oTORSATRA_PREFIX_FLAG as varchar (4) -- this is prefix used to flag those payments included in ACH file
set @oTORSATRA_PREFIX_FLAG = 'TORSATRA.'

declare @oStandardEntryClassCodeFilter as varchar (3)
set @oStandardEntryClassCodeFilter = '%'

*/

SELECT        CASH_DISBURSEMENT.BANK_ACCOUNT_ID, CASH_DISBURSEMENT.CURRENCY_ID, CASH_DISBURSEMENT.CONTROL_NO, CASH_DISBURSEMENT.VENDOR_ID,
                         CASH_DISBURSEMENT.NAME AS PAYEE_NAME, CASH_DISBURSEMENT.VEND_BANK_ACCT_ID, ISNULL(CASH_DISBURSEMENT.CHECK_NO, CASH_DISBURSEMENT.CONTROL_NO) AS CHECK_NO,
                         CASH_DISBURSEMENT.AMOUNT, CASH_DISBURSEMENT.CHECK_DATE, CASH_DISBURSEMENT.PAYMENT_BATCH_NO, CASH_DISBURSEMENT.CURRENCY_ID AS CHECK_CURRENCY_ID,
                         CASH_DISBURSEMENT.STATUS, VENDOR_BANK1.NAME AS VEND_BANK_NAME, VENDOR_BANK1.IBAN AS VEND_BANK_IBAN, VENDOR_BANK1.COUNTRY_ID AS VEND_BANK_COUNTRY_ID,
                         ISNULL(VENDOR_BANK1.SWIFT, '') AS VEND_BANK_SWIFT, VENDOR_BANK1.ACCOUNT_NO AS VEND_BANK_ACC_NO, CASH_DISBURSEMENT.PAYMENT_FILENAME,
                         CASE WHEN PAYMENT_FILENAME LIKE @oTORSATRA_PREFIX_FLAG + '%' THEN 'Y' ELSE 'N' END AS WasAlreadyInACHFile, CASH_DISBURSEMENT.PAYMENT_METHOD, ISNULL(VENDOR.PRIORITY, '')
                         AS VEND_PRIORITY, ISNULL(A.VendorStandardEntryClassCode, '') AS VendorStandardEntryClassCode, ISNULL(CASH_DISBURSEMENT.ADDR_1, '') AS ADDR_1, ISNULL(CASH_DISBURSEMENT.ADDR_2, '')
                         AS ADDR_2, ISNULL(CASH_DISBURSEMENT.ADDR_3, '') AS ADDR_3, ISNULL(CASH_DISBURSEMENT.CITY, '') AS CITY, ISNULL(CASH_DISBURSEMENT.STATE, '') AS STATE,
                         ISNULL(CASH_DISBURSEMENT.ZIPCODE, '') AS ZIPCODE, ISNULL(CASH_DISBURSEMENT.COUNTRY, '') AS COUNTRY, ISNULL(CASH_DISBURSEMENT.PAYEE_REF_CODE, '') AS PAYEE_REF_CODE
FROM            CASH_DISBURSEMENT LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS VendorStandardEntryClassCode
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'TORSATRA ACH Class Code')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS A ON CASH_DISBURSEMENT.VENDOR_ID = A.VENDOR_ID LEFT OUTER JOIN
                         VENDOR ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR.ID LEFT OUTER JOIN
                             (SELECT        VENDOR_ID, BANK_ID, NAME, DESCRIPTION, IBAN, SWIFT, ACCOUNT_NO, BRANCH_ID, IS_DEFAULT, COUNTRY_ID
                               FROM            VENDOR_BANK
                               WHERE        (IS_DEFAULT = 1)) AS VENDOR_BANK1 ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR_BANK1.VENDOR_ID
WHERE        (CASH_DISBURSEMENT.PAYMENT_METHOD LIKE @oPAYMENT_METHOD) AND (CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (CASH_DISBURSEMENT.STATUS <> 'X') AND
                         (NOT (CASH_DISBURSEMENT.PAYMENT_BATCH_NO IS NULL) AND CASH_DISBURSEMENT.PAYMENT_BATCH_NO > 0) AND (CASH_DISBURSEMENT.CHECK_DATE >= @oCHECK_DATE) AND
                         (ISNULL(A.VendorStandardEntryClassCode, '') LIKE @oStandardEntryClassCodeFilter) AND (VENDOR_BANK1.IS_DEFAULT = 1)
ORDER BY CASH_DISBURSEMENT.CONTROL_NO

 ]]></s>

                ' Subquery A pairs each vendor with the STRING_VAL of USER_DEF_FIELDS rows that
                ' share the ID of one definition row (DOCUMENT_ID null, the fixed program ID and
                ' label). VENDOR_BANK1 keeps only default bank rows, and the WHERE also tests
                ' VENDOR_BANK1.IS_DEFAULT = 1. So a disbursement whose vendor has no default bank
                ' drops out despite the outer join. A vendor with two matching rows in either
                ' subquery yields the disbursement twice.
                SqlCode = XmlOut.Value

            End If

            ' Rows are kept when PAYMENT_METHOD and BANK_ACCOUNT_ID match their LIKE patterns,
            ' STATUS is not 'X' (a NULL status also fails <>), the batch number is positive, and
            ' CHECK_DATE is on or after the date parameter. CHECK_NO falls back to CONTROL_NO when
            ' null. WasAlreadyInACHFile is 'Y' only when PAYMENT_FILENAME starts with the prefix
            ' flag: with prefix 'P.', the filename 'P.run1' gives 'Y', and a NULL filename gives
            ' 'N'.
            Dim COMMAND As New SqlClient.SqlCommand
            COMMAND.CommandText = SqlCode
            ' SqlClient matches parameters by name, so each name here must equal a placeholder in
            ' the query text exactly; a renamed placeholder needs the same rename here.
            COMMAND.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
            COMMAND.Parameters.Add("@oCHECK_DATE", SqlDbType.DateTime)
            COMMAND.Parameters.Add("@oPAYMENT_METHOD", SqlDbType.VarChar)
            COMMAND.Parameters.Add("@oTORSATRA_PREFIX_FLAG", SqlDbType.VarChar)
            COMMAND.Parameters.Add("@oStandardEntryClassCodeFilter", SqlDbType.VarChar)

            ' Each value selects one settings group. Only these six strings assign the bank
            ' account and payment method parameters; any other value leaves those two without a
            ' value.
            Select Case CmboAchIatEftAccount.Value

                ' For both ACH groups, the class-code filter comes from the OP_ACHClassCode
                ' control only when the group's StandardEntryClassCode is NONE. Any other setting
                ' uses '%', which matches every code, including the empty string that ISNULL
                ' substitutes, so vendors without a class code are kept.
                Case "AchConfigSettings"
                    COMMAND.Parameters("@oBANK_ACCOUNT_ID").Value = AppSettings.AchConfigSettings.AchVisualBankAccountId
                    COMMAND.Parameters("@oPAYMENT_METHOD").Value = AppSettings.AchConfigSettings.PaymentMethodUsedToFilterAch.ToString ' will be F FOR ACH/CHECK
                    If AppSettings.AchConfigSettings.StandardEntryClassCode = StandardEntryClassCodeEnum.NONE Then
                        ' A value without wildcards makes LIKE act as equality. For example, 'ABC'
                        ' keeps only vendors whose class code is exactly ABC, and ISNULL turns a
                        ' missing code into '', which does not match, so those vendors are
                        ' dropped.
                        _oStandardEntryClassCodeFilter = OP_ACHClassCode.Value
                    Else
                        _oStandardEntryClassCodeFilter = "%"
                    End If

                ' Same rules as the first ACH group, read from Ach_2_ConfigSettings.
                Case "Ach_2_ConfigSettings"

                    COMMAND.Parameters("@oBANK_ACCOUNT_ID").Value = AppSettings.Ach_2_ConfigSettings.AchVisualBankAccountId
                    COMMAND.Parameters("@oPAYMENT_METHOD").Value = AppSettings.Ach_2_ConfigSettings.PaymentMethodUsedToFilterAch.ToString ' will be F FOR ACH/CHECK
                    If AppSettings.Ach_2_ConfigSettings.StandardEntryClassCode = StandardEntryClassCodeEnum.NONE Then
                        _oStandardEntryClassCodeFilter = OP_ACHClassCode.Value
                    Else
                        _oStandardEntryClassCodeFilter = "%"
                    End If

                ' The IAT and EFT groups ignore OP_ACHClassCode. A Nothing or empty
                ' VendorUserDefinableFilter becomes '%' (all vendors); otherwise the stored text
                ' is used as the LIKE pattern as it stands, so any % or _ in it act as wildcards.
                Case "IatConfigSettings"

                    COMMAND.Parameters("@oBANK_ACCOUNT_ID").Value = AppSettings.IatConfigSettings.IatVisualBankAccountId
                    COMMAND.Parameters("@oPAYMENT_METHOD").Value = AppSettings.IatConfigSettings.PaymentMethodUsedToFilterIat.ToString  ' will be H FOR EFT
                    If AppSettings.IatConfigSettings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.IatConfigSettings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.IatConfigSettings.VendorUserDefinableFilter
                    End If

                ' The EFT groups follow the IAT rule and differ only in which settings object and
                ' property names they read.
                Case "Eft1ConfigSettings"

                    COMMAND.Parameters("@oBANK_ACCOUNT_ID").Value = AppSettings.Eft1ConfigSettings.EftVisualBankAccountId
                    COMMAND.Parameters("@oPAYMENT_METHOD").Value = AppSettings.Eft1ConfigSettings.PaymentMethodUsedToFilterEft.ToString  ' will be H FOR EFT
                    If AppSettings.Eft1ConfigSettings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.Eft1ConfigSettings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.Eft1ConfigSettings.VendorUserDefinableFilter
                    End If

                ' Same as Eft1ConfigSettings, read from Eft2ConfigSettings.
                Case "Eft2ConfigSettings"

                    COMMAND.Parameters("@oBANK_ACCOUNT_ID").Value = AppSettings.Eft2ConfigSettings.EftVisualBankAccountId
                    COMMAND.Parameters("@oPAYMENT_METHOD").Value = AppSettings.Eft2ConfigSettings.PaymentMethodUsedToFilterEft.ToString  ' will be H FOR EFT
                    If AppSettings.Eft2ConfigSettings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.Eft2ConfigSettings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.Eft2ConfigSettings.VendorUserDefinableFilter
                    End If

                ' Same rule again, read from EftCpa005_1_Settings.
                Case "EftCpa005_1_Settings"
                    COMMAND.Parameters("@oBANK_ACCOUNT_ID").Value = AppSettings.EftCpa005_1_Settings.EftVisualBankAccountId
                    COMMAND.Parameters("@oPAYMENT_METHOD").Value = AppSettings.EftCpa005_1_Settings.PaymentMethodUsedToFilterEft.ToString  ' will be H FOR EFT
                    If AppSettings.EftCpa005_1_Settings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.EftCpa005_1_Settings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.EftCpa005_1_Settings.VendorUserDefinableFilter
                    End If

            End Select

            ' CDate followed by .Date drops the time part, so the >= test compares against
            ' midnight and the whole selected day is included. For example, a picker value of
            ' 14:30 still keeps cheques dated 09:00 that same day.
            COMMAND.Parameters("@oCHECK_DATE").Value = CDate(DT_ChequeDate.Value).Date
            ' The query appends '%' to this value, so it is matched as a filename prefix; a value
            ' containing % or _ would itself act as a wildcard.
            COMMAND.Parameters("@oTORSATRA_PREFIX_FLAG").Value = oTORSATRA_PREFIX_FLAG
            COMMAND.Parameters("@oStandardEntryClassCodeFilter").Value = _oStandardEntryClassCodeFilter

            ' The command is given no connection here; GenericTableFillerSql receives the sysadm
            ' SQL Server connection string and fills DsACH.CASH_DISBURSEMENT with the result.
            Call SqlScriptsExecutor.GenericTableFillerSql(DsACH.CASH_DISBURSEMENT, COMMAND, AppSettings.ConnectionStringSysadmSql, True)
            COMMAND = Nothing

        Catch ex As Exception
            ' Any failure, from building parameters through running the query, is shown to the
            ' user and swallowed. The Sub returns nothing, so callers cannot tell whether the
            ' table was filled.
            MsgBox("Error while gathering new checks from Visual (SQL) " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Oracle counterpart of GetUnprocessedChequesSQL with the same branch logic. It differs in
    ''' placeholder syntax (:name), NVL and CONCAT instead of ISNULL and +, binding by name, and the
    ''' '-' fallback in the class-code test.
    ''' </summary>
    Private Sub GetUnprocessedChequesOracle()

        Try
            Dim _oStandardEntryClassCodeFilter As String = ""
            '=====================================================================================================================================
            '                                              THIS CODE IS RELEVANT FOR ORACLE VERSION  
            '=====================================================================================================================================
            Dim SqlCode As String = ""

            ' Same version gate as the SQL Server path: below 9999 the query text is set,
            ' otherwise SqlCode stays empty.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 9999 Then
                ' Oracle treats '' as NULL, so NVL(x, '') still yields NULL, which is why the
                ' WHERE uses NVL(..., '-') for the class-code test. With the filter '%', a vendor
                ' without a class code compares '-' LIKE '%' and is kept, whereas NULL LIKE '%'
                ' would drop it. Joins and the other filters mirror the SQL Server query,
                ' including the required default vendor bank.
                Dim XmlOut As Xml.Linq.XElement = <s><![CDATA[
SELECT CASH_DISBURSEMENT.BANK_ACCOUNT_ID,
       CASH_DISBURSEMENT.CURRENCY_ID,
       CASH_DISBURSEMENT.CONTROL_NO,
       CASH_DISBURSEMENT.VENDOR_ID,
       CASH_DISBURSEMENT.NAME AS PAYEE_NAME,
       CASH_DISBURSEMENT.VEND_BANK_ACCT_ID,
       NVL(CASH_DISBURSEMENT.CHECK_NO, CASH_DISBURSEMENT.CONTROL_NO) AS CHECK_NO,
       CASH_DISBURSEMENT.AMOUNT,
       CASH_DISBURSEMENT.CHECK_DATE,
       CASH_DISBURSEMENT.PAYMENT_BATCH_NO,
       CASH_DISBURSEMENT.CURRENCY_ID AS CHECK_CURRENCY_ID,
       CASH_DISBURSEMENT.STATUS,
       VENDOR_BANK1.NAME AS VEND_BANK_NAME,
       VENDOR_BANK1.IBAN AS VEND_BANK_IBAN,
       VENDOR_BANK1.COUNTRY_ID AS VEND_BANK_COUNTRY_ID,
       NVL(VENDOR_BANK1.SWIFT, '') AS VEND_BANK_SWIFT,
       VENDOR_BANK1.ACCOUNT_NO AS VEND_BANK_ACC_NO,
       CASH_DISBURSEMENT.PAYMENT_FILENAME,
       CASE WHEN CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE CONCAT(:oTORSATRA_PREFIX_FLAG , '%') THEN 'Y' ELSE 'N' END AS WasAlreadyInACHFile,
       CASH_DISBURSEMENT.PAYMENT_METHOD,
       NVL(VENDOR.PRIORITY, '') AS VEND_PRIORITY,
       NVL(A.VendorStandardEntryClassCode, '') AS VendorStandardEntryClassCode,
       NVL(CASH_DISBURSEMENT.ADDR_1, '') AS ADDR_1,
       NVL(CASH_DISBURSEMENT.ADDR_2, '') AS ADDR_2,
       NVL(CASH_DISBURSEMENT.ADDR_3, '') AS ADDR_3,
       NVL(CASH_DISBURSEMENT.CITY, '') AS CITY,
       NVL(CASH_DISBURSEMENT.STATE, '') AS STATE,
       NVL(CASH_DISBURSEMENT.ZIPCODE, '') AS ZIPCODE,
       NVL(CASH_DISBURSEMENT.COUNTRY, '') AS COUNTRY,
       NVL(CASH_DISBURSEMENT.PAYEE_REF_CODE, '') AS PAYEE_REF_CODE
  FROM CASH_DISBURSEMENT
    LEFT OUTER JOIN (SELECT USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID,
                            USER_DEF_FIELDS.STRING_VAL AS VendorStandardEntryClassCode
        FROM USER_DEF_FIELDS
          INNER JOIN (SELECT USER_DEF_FIELDS_1.ID
              FROM USER_DEF_FIELDS USER_DEF_FIELDS_1
              WHERE USER_DEF_FIELDS_1.DOCUMENT_ID IS NULL
                AND USER_DEF_FIELDS_1.PROGRAM_ID = 'VMVNDMNT'
                AND USER_DEF_FIELDS_1.LABEL = 'TORSATRA ACH Class Code') Z
            ON USER_DEF_FIELDS.ID = Z.ID
        WHERE NOT USER_DEF_FIELDS.STRING_VAL IS NULL) A
      ON CASH_DISBURSEMENT.VENDOR_ID = A.VENDOR_ID
      LEFT OUTER JOIN VENDOR
        ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR.ID
        LEFT OUTER JOIN (SELECT VENDOR_BANK.VENDOR_ID,
                                VENDOR_BANK.BANK_ID,
                                VENDOR_BANK.NAME,
                                VENDOR_BANK.DESCRIPTION,
                                VENDOR_BANK.IBAN,
                                VENDOR_BANK.SWIFT,
                                VENDOR_BANK.ACCOUNT_NO,
                                VENDOR_BANK.BRANCH_ID,
                                VENDOR_BANK.IS_DEFAULT,
                                VENDOR_BANK.COUNTRY_ID
            FROM VENDOR_BANK
            WHERE VENDOR_BANK.IS_DEFAULT = 1) VENDOR_BANK1
          ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR_BANK1.VENDOR_ID
  WHERE CASH_DISBURSEMENT.PAYMENT_METHOD LIKE :oPAYMENT_METHOD
    AND CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE :oBANK_ACCOUNT_ID
    AND CASH_DISBURSEMENT.STATUS <> 'X'
    AND NOT CASH_DISBURSEMENT.PAYMENT_BATCH_NO IS NULL
    AND CASH_DISBURSEMENT.PAYMENT_BATCH_NO > 0
    AND CASH_DISBURSEMENT.CHECK_DATE >= :oCHECK_DATE
    AND NVL(A.VendorStandardEntryClassCode, '-') LIKE :oStandardEntryClassCodeFilter
    AND VENDOR_BANK1.IS_DEFAULT = 1
  ORDER BY CASH_DISBURSEMENT.CONTROL_NO
 ]]></s>

                SqlCode = XmlOut.Value
            End If

            Dim COMMAND As New OracleClient.OracleCommand
            ' ODP.NET binds parameters by position unless BindByName is set. The Add calls below
            ' are in a different order from the placeholders in the text, where
            ' :oTORSATRA_PREFIX_FLAG comes first, so without this line values would land on the
            ' wrong placeholders.
            COMMAND.BindByName = True
            COMMAND.CommandText = SqlCode

            ' Names omit the colon used in the query text; with BindByName on, they are matched to
            ' those placeholders by name.
            COMMAND.Parameters.Add("oBANK_ACCOUNT_ID", OracleClient.OracleDbType.Varchar2)
            ' OracleDbType.Date stores date and time to the second; the value assigned later is
            ' already cut to midnight.
            COMMAND.Parameters.Add("oCHECK_DATE", OracleClient.OracleDbType.Date)
            COMMAND.Parameters.Add("oPAYMENT_METHOD", OracleClient.OracleDbType.Varchar2)
            COMMAND.Parameters.Add("oTORSATRA_PREFIX_FLAG", OracleClient.OracleDbType.Varchar2)
            COMMAND.Parameters.Add("oStandardEntryClassCodeFilter", OracleClient.OracleDbType.Varchar2)

            ' Same six branches as the SQL Server method. A change to one method's branches needs
            ' the matching change in the other, or the two back ends will filter differently.
            Select Case CmboAchIatEftAccount.Value

                Case "AchConfigSettings"
                    COMMAND.Parameters("oBANK_ACCOUNT_ID").Value = AppSettings.AchConfigSettings.AchVisualBankAccountId
                    COMMAND.Parameters("oPAYMENT_METHOD").Value = AppSettings.AchConfigSettings.PaymentMethodUsedToFilterAch.ToString ' will be F FOR ACH/CHECK
                    If AppSettings.AchConfigSettings.StandardEntryClassCode = StandardEntryClassCodeEnum.NONE Then
                        ' Vendors without a class code compare as '-' here, so an explicit code
                        ' from OP_ACHClassCode drops them unless the pattern also matches '-'.
                        _oStandardEntryClassCodeFilter = OP_ACHClassCode.Value
                    Else
                        _oStandardEntryClassCodeFilter = "%"
                    End If

                Case "Ach_2_ConfigSettings"

                    COMMAND.Parameters("oBANK_ACCOUNT_ID").Value = AppSettings.Ach_2_ConfigSettings.AchVisualBankAccountId
                    COMMAND.Parameters("oPAYMENT_METHOD").Value = AppSettings.Ach_2_ConfigSettings.PaymentMethodUsedToFilterAch.ToString ' will be F FOR ACH/CHECK
                    If AppSettings.Ach_2_ConfigSettings.StandardEntryClassCode = StandardEntryClassCodeEnum.NONE Then
                        _oStandardEntryClassCodeFilter = OP_ACHClassCode.Value
                    Else
                        _oStandardEntryClassCodeFilter = "%"
                    End If

                ' As in the SQL Server method, a blank VendorUserDefinableFilter means '%', which
                ' keeps vendors without a class code through the '-' fallback.
                Case "IatConfigSettings"

                    COMMAND.Parameters("oBANK_ACCOUNT_ID").Value = AppSettings.IatConfigSettings.IatVisualBankAccountId
                    COMMAND.Parameters("oPAYMENT_METHOD").Value = AppSettings.IatConfigSettings.PaymentMethodUsedToFilterIat.ToString  ' will be H FOR EFT
                    If AppSettings.IatConfigSettings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.IatConfigSettings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.IatConfigSettings.VendorUserDefinableFilter
                    End If

                Case "Eft1ConfigSettings"

                    COMMAND.Parameters("oBANK_ACCOUNT_ID").Value = AppSettings.Eft1ConfigSettings.EftVisualBankAccountId
                    COMMAND.Parameters("oPAYMENT_METHOD").Value = AppSettings.Eft1ConfigSettings.PaymentMethodUsedToFilterEft.ToString  ' will be H FOR EFT
                    If AppSettings.Eft1ConfigSettings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.Eft1ConfigSettings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.Eft1ConfigSettings.VendorUserDefinableFilter
                    End If

                Case "Eft2ConfigSettings"

                    COMMAND.Parameters("oBANK_ACCOUNT_ID").Value = AppSettings.Eft2ConfigSettings.EftVisualBankAccountId
                    COMMAND.Parameters("oPAYMENT_METHOD").Value = AppSettings.Eft2ConfigSettings.PaymentMethodUsedToFilterEft.ToString  ' will be H FOR EFT
                    If AppSettings.Eft2ConfigSettings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.Eft2ConfigSettings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.Eft2ConfigSettings.VendorUserDefinableFilter
                    End If

                Case "EftCpa005_1_Settings"
                    COMMAND.Parameters("oBANK_ACCOUNT_ID").Value = AppSettings.EftCpa005_1_Settings.EftVisualBankAccountId
                    COMMAND.Parameters("oPAYMENT_METHOD").Value = AppSettings.EftCpa005_1_Settings.PaymentMethodUsedToFilterEft.ToString  ' will be H FOR EFT
                    If AppSettings.EftCpa005_1_Settings.VendorUserDefinableFilter Is Nothing OrElse AppSettings.EftCpa005_1_Settings.VendorUserDefinableFilter = "" Then
                        _oStandardEntryClassCodeFilter = "%"
                    Else
                        _oStandardEntryClassCodeFilter = AppSettings.EftCpa005_1_Settings.VendorUserDefinableFilter
                    End If

            End Select

            ' Same midnight truncation as the SQL Server path, so the selected day is included in
            ' full.
            COMMAND.Parameters("oCHECK_DATE").Value = CDate(DT_ChequeDate.Value).Date
            COMMAND.Parameters("oTORSATRA_PREFIX_FLAG").Value = oTORSATRA_PREFIX_FLAG
            COMMAND.Parameters("oStandardEntryClassCodeFilter").Value = _oStandardEntryClassCodeFilter

            ' Fills the same typed table from the sysadm Oracle connection string. Because the
            ' aliases match the SQL Server query, code reading DsACH.CASH_DISBURSEMENT sees the
            ' same column names from either back end.
            Call OracleScriptsExecutor.GenericTableFillerOracle(DsACH.CASH_DISBURSEMENT, COMMAND, AppSettings.ConnectionStringSysadmOracle, True)
            COMMAND = Nothing

        Catch ex As Exception
            ' Errors are reported and swallowed here, as in the SQL Server method.
            MsgBox("Error while gathering new checks from Visual (SQL) " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
