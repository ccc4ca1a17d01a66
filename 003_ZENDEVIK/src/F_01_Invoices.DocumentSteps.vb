' Loads receivable invoices into the form's grid and turns the flagged ones into PDF files,
' printed copies and emails. Step_1 fills Ds.RECEIVABLE from SQL Server or Oracle, then adds pack
' list and order references, email addresses and highlighting to each row. Step_3 works on the
' rows whose Flag is set: it renders one PDF per invoice, then hands off to Step_4 for email and
' to Step_5 for marking invoices processed, and finally reloads the list. Steps 3, 4 and 6 all
' rebuild the same folder and file name from the customer and invoice date, so they depend on that
' naming staying the same. The Step_6 pair serves the IExecuteActionsOnSingleDoc interface and
' works on one invoice that is already loaded in the grid.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports BMScommon
Imports TorroRo
Imports System.Runtime.CompilerServices
Imports System.Linq

Partial Public Class F_01_Invoices
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    ''' <summary>
    ''' Rebuilds the invoice list from scratch. It clears the table and grid filters, runs the query
    ''' for the configured database platform, fills in the per-row extras, and then refreshes the
    ''' emails, highlighting and extended columns. Any exception is logged when logging is on and
    ''' shown to the user instead of being rethrown.
    ''' </summary>
    Public Sub Step_1_RefreshDocumentList()
        Try


            Me.LabelCurrentlyDoing.Text = "Gathering data. Please wait..."
            Me.LabelCurrentlyDoing.Refresh()

            ' Clearing the grid's column filters along with the data keeps an old filter from
            ' hiding rows in the fresh result.
            Me.Ds.RECEIVABLE.Clear()
            Me.DGV_RECEIVABLE.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()


            Dim oDate As Date

            oDate = Me.oDATE_FILTER.Value

            Dim oINVOICE_ID As String
            ' An empty search box becomes "%", which matches every invoice ID. Typed text is
            ' wrapped as a contains-search, so "123" becomes "%123%" and matches an ID such as
            ' INV01234.
            If Me.TB_INVOICE_ID.Text.Length = 0 Then
                oINVOICE_ID = "%"
            Else
                oINVOICE_ID = "%" & Me.TB_INVOICE_ID.Text & "%"
                ' A search by invoice ID drops the date lower bound, so older invoices are found
                ' too.
                oDate = "1/1/1900"
            End If


            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then
                If Me.CHK_HIDE_CREDIT_MEMOS.Checked Then
                    FILL_DOCS_FROM_ORACLE(Me.Ds.RECEIVABLE, oDate.Date, "I", "I", oINVOICE_ID)
                Else
                    FILL_DOCS_FROM_ORACLE(Me.Ds.RECEIVABLE, oDate.Date, "I", "M", oINVOICE_ID)
                End If
            Else
                'query for SQL server

                Dim oS As String


                ' Before DbVersion 709 the query has no site column and no site filter. The site
                ' combo is forced to "%" so that it shows all sites.
                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                    ' Printed_by_QUASATOR is Y when USER_ID is BMSEVR or matches LIKE '%_.', where
                    ' "_" is a single-character wildcard. That means any value of two or more
                    ' characters ending in a dot matches. RdlSubfolder comes from the user-defined
                    ' field labelled "RDL Subfolder": the row with a null DOCUMENT_ID gives the
                    ' field ID, and the value rows sharing that ID are keyed by customer. The left
                    ' join yields '' for customers without a value.
                    oS = <s><![CDATA[

SELECT        RECEIVABLE.INVOICE_ID, RECEIVABLE.CUSTOMER_ID, RECEIVABLE.TYPE, RECEIVABLE.INVOICE_DATE, RECEIVABLE.TOTAL_AMOUNT, RECEIVABLE.CREATE_DATE, ISNULL(RECEIVABLE.USER_ID, '')
                         AS USER_ID, RECEIVABLE.PRINTED_DATE, '' AS emailAddress, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, CASE WHEN receivable.user_id = 'BMSEVR' OR
                         receivable.user_id LIKE '%_.' THEN 'Y' ELSE 'N' END AS Printed_by_QUASATOR, RECEIVABLE.ENTITY_ID, ISNULL(L.RdlSubfolder, '') AS RdlSubfolder, ISNULL(CURRENCY.S_CURRENCY, '') AS Currency_Symbol
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS CUSTOMER_ID, USER_DEF_FIELDS.STRING_VAL AS RdlSubfolder
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMCUSMNT') AND (LABEL = 'RDL Subfolder')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS L ON RECEIVABLE.CUSTOMER_ID = L.CUSTOMER_ID
WHERE        (RECEIVABLE.INVOICE_DATE >= @oDATE) AND (RECEIVABLE.TYPE LIKE @oTYPE1 OR
                         RECEIVABLE.TYPE LIKE @oTYPE2) AND (RECEIVABLE.INVOICE_ID LIKE @oINVOICE_ID) AND (RECEIVABLE.STATUS <> 'X')
ORDER BY RECEIVABLE.INVOICE_ID

 ]]></s>.Value

                    Me.CMBO_SITE.Value = "%"
                Else
                    ' From version 709 the entity comes from SITE rather than RECEIVABLE, and the
                    ' inner join to SITE drops any receivable without a matching site. @oSITE_ID
                    ' narrows the rows to the site chosen in CMBO_SITE.
                    oS = <s><![CDATA[

SELECT        RECEIVABLE.INVOICE_ID, RECEIVABLE.CUSTOMER_ID, RECEIVABLE.TYPE, RECEIVABLE.INVOICE_DATE, RECEIVABLE.TOTAL_AMOUNT, RECEIVABLE.CREATE_DATE, ISNULL(RECEIVABLE.USER_ID, '')
                         AS USER_ID, RECEIVABLE.PRINTED_DATE, '' AS emailAddress, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, CASE WHEN receivable.user_id = 'BMSEVR' OR
                         receivable.user_id LIKE '%_.' THEN 'Y' ELSE 'N' END AS Printed_by_QUASATOR, SITE.ENTITY_ID, ISNULL(L.RdlSubfolder, '') AS RdlSubfolder, ISNULL(CURRENCY.S_CURRENCY, '') AS Currency_Symbol,
                         RECEIVABLE.SITE_ID
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID INNER JOIN
                         SITE ON RECEIVABLE.SITE_ID = SITE.ID LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS CUSTOMER_ID, USER_DEF_FIELDS.STRING_VAL AS RdlSubfolder
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMCUSMNT') AND (LABEL = 'RDL Subfolder')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS L ON RECEIVABLE.CUSTOMER_ID = L.CUSTOMER_ID
WHERE        (RECEIVABLE.INVOICE_DATE >= @oDATE) AND (RECEIVABLE.TYPE LIKE @oTYPE1 OR
                         RECEIVABLE.TYPE LIKE @oTYPE2) AND (RECEIVABLE.INVOICE_ID LIKE @oINVOICE_ID) AND (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.SITE_ID LIKE @oSITE_ID)
ORDER BY RECEIVABLE.INVOICE_ID

 ]]></s>.Value

                End If
                ' The exact-date option swaps the operator by text replacement, so this search
                ' string must match the query text character for character or the swap silently
                ' does nothing.
                If Me.ChkDateRangeInv.Checked Then
                    oS = oS.Replace("RECEIVABLE.INVOICE_DATE >= @oDATE", "RECEIVABLE.INVOICE_DATE = @oDATE")
                End If
                Dim oSqlCommand As SqlCommand
                oSqlCommand = New SqlCommand
                oSqlCommand.CommandText = oS
                oSqlCommand.Parameters.Add("@oINVOICE_ID", SqlDbType.VarChar)
                oSqlCommand.Parameters.Add("@oTYPE1", SqlDbType.VarChar)
                oSqlCommand.Parameters.Add("@oTYPE2", SqlDbType.VarChar)
                oSqlCommand.Parameters.Add("@oDATE", SqlDbType.DateTime)
                ' @oSITE_ID is bound for both query versions, but only the 709+ text refers to it.
                oSqlCommand.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

                oSqlCommand.Parameters("@oINVOICE_ID").Value = oINVOICE_ID
                oSqlCommand.Parameters("@oTYPE1").Value = "I"
                If Me.CHK_HIDE_CREDIT_MEMOS.Checked Then
                    oSqlCommand.Parameters("@oTYPE2").Value = "I"
                Else
                    oSqlCommand.Parameters("@oTYPE2").Value = "M"
                End If
                oSqlCommand.Parameters("@oDATE").Value = oDate.Date
                oSqlCommand.Parameters("@oSITE_ID").Value = Me.CMBO_SITE.Value


                ' GenericTableFillerSql is given the command text, its parameters and the sysadm
                ' connection string, and it fills Ds.RECEIVABLE.
                GenericTableFillerSql(Me.Ds.RECEIVABLE, oSqlCommand, AppSettings.ConnectionStringSysadmSql, True)
                oSqlCommand = Nothing
            End If


            If Me.Ds.RECEIVABLE.Count > 0 Then
                ' Each row costs two more queries, one for pack lists and one for customer orders,
                ' so load time grows with the number of invoices listed.
                For I = 0 To Me.Ds.RECEIVABLE.Count - 1

                    Me.Ds.RECEIVABLE(I).PackLists = PACKLIST_REFERENCES(Me.Ds.RECEIVABLE(I).INVOICE_ID)
                    Me.Ds.RECEIVABLE(I).CustOrders = CUST_ORDER_REFERENCES(Me.Ds.RECEIVABLE(I).INVOICE_ID)

                    ' The Oracle query has no RdlSubfolder column, so these values are null there.
                    ' Setting them to "" lets Step_3 read both fields without null checks.
                    If Me.Ds.RECEIVABLE(I).IsRdlSubfolderNull Then
                        Me.Ds.RECEIVABLE(I).RdlSubfolder = ""
                    End If
                    If Me.Ds.RECEIVABLE(I).IsRdlFileCompletePathNull Then
                        Me.Ds.RECEIVABLE(I).RdlFileCompletePath = ""
                    End If

                Next
            End If

            UpdateGridRowCountLabelAction()
            HideTotalsIfMoreThanOneCurrency(Me.DGV_RECEIVABLE)

            ' Email lookup depends on the schema version. Before 900 it is done per customer in
            ' Step_2. From 900 on, a shared routine fills the addresses by site for the "INV"
            ' document kind.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 900 Then
                Step_2_UpdateEmailAddresses_Before900()
            Else
                VelviDex.CommonRoutines.VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(Me.Ds.RECEIVABLE, "INV", AppSettings.ConnectionStringSysadmSql)

            End If


            ' Highlighting has to come after the addresses are filled, because it inspects them.
            Step_2a_HighlightEmailsWithProblems(DGV_RECEIVABLE)


            'Entry point for extended logic
            If AppSettings.ExtendedQueries.Count > 0 Then
                ' Extended queries may add columns to the table, so the grid formatting and
                ' summaries are applied again afterwards, with the row-count label as the
                ' callback.
                AddInfoWithLogicExtender(VelviDex.Settings.AppModule.Invoices, Me.Ds.RECEIVABLE, Me.DGV_RECEIVABLE)
                InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RECEIVABLE, True, AddressOf UpdateGridRowCountLabelAction)
            End If

            ' A new list invalidates the last PDF folder link and the select-all state.
            Me.TB_PDF_FOLDER_HYPERLINK.Clear()
            Me.CHK_SELECT_ALL_FILTERED.Checked = False

            Me.LabelCurrentlyDoing.Text = ""
            Me.LabelCurrentlyDoing.Refresh()
        Catch ex As Exception
            If AppSettings.MainAppSettings.EnableLogging Then
                LOG_TO_FILE("Error while gathering data from database" & ex.Message)
            End If
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    ''' <summary>
    ''' Fills emailAddress for every row, grouped by distinct CUSTOMER_ID. The address source
    ''' depends on platform and version: above 652 it is Aux_for_Emails with kind "INV"; at 652 or
    ''' below on SQL Server it is Aux_for_Emails652. Oracle at 652 or below does no lookup, so those
    ''' rows keep "".
    ''' </summary>
    Private Sub Step_2_UpdateEmailAddresses_Before900()

        Try

            ' Grouping yields each customer ID once, so the outer loop runs once per customer
            ' instead of once per row.
            Dim CustomerIds = (From V As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE
                      Group By V.CUSTOMER_ID
                         Into Count()
                               Select CUSTOMER_ID)

            Dim cdv = New DataView(Me.Ds.RECEIVABLE)

            Dim oEMAIL As String
            Dim I3 As Integer
            For Each row In CustomerIds

                ' Single quotes are doubled so that a customer ID containing a quote still forms a
                ' valid RowFilter literal. Writing emailAddress does not touch CUSTOMER_ID, so the
                ' view keeps the same rows while the loop indexes through them.
                cdv.RowFilter = "CUSTOMER_ID ='" & Replace(row, "'", "''") & "'"
                For I = 0 To cdv.Count - 1
                    ' The address is reset first, so a customer whose lookup finds nothing ends up
                    ' with "" and not a stale value.
                    cdv(I)("emailAddress") = ""
                    oEMAIL = ""
                    If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                            ' The lookup runs again for every row of the same customer, and each
                            ' fill replaces the contents of Aux_for_Emails.
                            GET_EMAILS_FROM_ORACLE_NEWER652(Me.Ds.Aux_for_Emails, "INV", row)
                            If Me.Ds.Aux_for_Emails.Count > 0 Then
                                For I3 = 0 To Me.Ds.Aux_for_Emails.Count - 1
                                    ' Null contact emails become "" before concatenation, and the
                                    ' empty segment is removed by the trim below.
                                    If Me.Ds.Aux_for_Emails(I3).IsCONTACT_EMAILNull Then
                                        Me.Ds.Aux_for_Emails(I3).CONTACT_EMAIL = ""
                                    End If
                                    oEMAIL = oEMAIL & Me.Ds.Aux_for_Emails(I3).CONTACT_EMAIL & ";"
                                Next

                            End If
                        End If
                    Else

                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                            Me.Aux_for_EmailsTableAdapter.Fill(Me.Ds.Aux_for_Emails, "INV", row)
                            If Me.Ds.Aux_for_Emails.Count > 0 Then

                                For I3 = 0 To Me.Ds.Aux_for_Emails.Count - 1
                                    oEMAIL = oEMAIL & Me.Ds.Aux_for_Emails(I3).CONTACT_EMAIL & ";"
                                Next
                            End If
                        Else
                            ' The pre-652 adapter takes the customer ID, "Y" and "%" as its
                            ' parameters.
                            Me.Aux_for_Emails652TableAdapter.Fill(Me.Ds.Aux_for_Emails652, row, "Y", "%")
                            If Me.Ds.Aux_for_Emails652.Count > 0 Then
                                For I3 = 0 To Me.Ds.Aux_for_Emails652.Count - 1
                                    oEMAIL = oEMAIL & Me.Ds.Aux_for_Emails652(I3).CONTACT_EMAIL & ";"
                                Next
                            End If
                        End If
                    End If
                    oEMAIL = oEMAIL.TrimEnd(";")
                    ' A result of one character or less is not stored, so the row keeps "".
                    If oEMAIL.Length > 1 Then
                        cdv(I)("emailAddress") = oEMAIL

                    End If

                Next
            Next


        Catch ex As Exception
            MsgBox("Error while gathering emails addresses." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Oracle counterpart of the SQL Server invoice query (before version 709: no site filter).
    ''' </summary>
    Private Sub FILL_DOCS_FROM_ORACLE(ByVal dt As DataTable, ByVal oDATE As Date, ByVal oTYPE1 As String, ByVal oTYPE2 As String, ByVal oINVOICE_ID As String)

        ' Errors are shown to the user and not rethrown, so Step_1 carries on with whatever rows
        ' the table already holds.
        Try
            dt.Clear()

            ' Column names and aliases match the SQL Server query, so the same typed table accepts
            ' them. Nulls become '-' here instead of ''.
            Dim oSQL As String = <s><![CDATA[

SELECT        RECEIVABLE.INVOICE_ID, RECEIVABLE.CUSTOMER_ID, RECEIVABLE.TYPE, RECEIVABLE.INVOICE_DATE, RECEIVABLE.TOTAL_AMOUNT, RECEIVABLE.CREATE_DATE, NVL(RECEIVABLE.USER_ID, '-')
                         AS USER_ID, RECEIVABLE.PRINTED_DATE, '-' AS emailAddress, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, CASE WHEN RECEIVABLE.USER_ID = 'BMSEVR' OR
                         RECEIVABLE.USER_ID LIKE '%_.' THEN 'Y' ELSE 'N' END AS Printed_by_QUASATOR, RECEIVABLE.ENTITY_ID, NVL(CURRENCY.S_CURRENCY, '-') AS Currency_Symbol
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID
WHERE        (RECEIVABLE.INVOICE_DATE >= :oDATE) AND (RECEIVABLE.TYPE LIKE :oTYPE1 OR
                         RECEIVABLE.TYPE LIKE :oTYPE2) AND (RECEIVABLE.INVOICE_ID LIKE :oINVOICE_ID) AND (RECEIVABLE.STATUS <> 'X')
ORDER BY RECEIVABLE.INVOICE_ID

 ]]></s>.Value

            If Me.ChkDateRangeInv.Checked Then
                oSQL = oSQL.Replace("RECEIVABLE.INVOICE_DATE >= :oDATE", "RECEIVABLE.INVOICE_DATE = :oDATE")
            End If

            Dim OracleConnection1 = New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)

            Dim OracleCommand1 As Oracle.ManagedDataAccess.Client.OracleCommand = OracleConnection1.CreateCommand
            ' Binding by name matches each parameter to its :name in the text, so the order they
            ' are added in does not matter.
            OracleCommand1.BindByName = True
            OracleCommand1.CommandText = oSQL
            OracleCommand1.CommandType = CommandType.Text

            OracleCommand1.Parameters.Add("oDATE", Oracle.ManagedDataAccess.Client.OracleDbType.Date)
            OracleCommand1.Parameters.Add("oTYPE1", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
            OracleCommand1.Parameters.Add("oTYPE2", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
            OracleCommand1.Parameters.Add("oINVOICE_ID", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)

            OracleCommand1.Parameters("oDATE").Value = oDATE
            OracleCommand1.Parameters("oTYPE1").Value = oTYPE1
            OracleCommand1.Parameters("oTYPE2").Value = oTYPE2
            OracleCommand1.Parameters("oINVOICE_ID").Value = oINVOICE_ID

            Dim OracleDataAdapter1 As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(OracleCommand1)

            ' The adapter opens the closed connection itself for the fill.
            OracleDataAdapter1.Fill(dt)
            OracleConnection1.Close()
            OracleConnection1.Dispose()

        Catch ex As Exception
            MsgBox("Error while gathering data from Oracle" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    ''' <summary>
    ''' The pack lists shipped on the invoice, separated by ", ".
    ''' </summary>
    Private Function PACKLIST_REFERENCES(ByVal oINVOICE_ID As String) As String
        Dim oREFERENCES As String = ""
        ' On Oracle no reference lookup is made and the result is "".
        If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then Return oREFERENCES
        ' Each call refills the shared PACKLISTS_FOR_REFER table, so only the rows for this
        ' invoice are read.
        Me.PACKLISTS_FOR_REFERTableAdapter.Fill(Me.Ds.PACKLISTS_FOR_REFER, oINVOICE_ID)
        For Each oROW As Ds.PACKLISTS_FOR_REFERRow In Me.Ds.PACKLISTS_FOR_REFER
            oREFERENCES = oREFERENCES & oROW.PACKLIST_ID & ", "
        Next
        ' Removes the last separator: "P1, P2, " becomes "P1, P2", and no rows give "".
        Return oREFERENCES.TrimEnd(" "c, ","c)
    End Function

    ''' <summary>
    ''' The customer orders shipped on the invoice, separated by ", ".
    ''' </summary>
    Private Function CUST_ORDER_REFERENCES(ByVal oINVOICE_ID As String) As String
        Dim oREFERENCES As String = ""
        If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then Return oREFERENCES
        Me.CUST_ORDER_FOR_REFERTableAdapter.Fill(Me.Ds.CUST_ORDER_FOR_REFER, oINVOICE_ID)
        For Each oROW As Ds.CUST_ORDER_FOR_REFERRow In Me.Ds.CUST_ORDER_FOR_REFER
            oREFERENCES = oREFERENCES & oROW.CUST_ORDER_ID & ", "
        Next
        ' Trimming works as in PACKLIST_REFERENCES: "C1, " becomes "C1".
        Return oREFERENCES.TrimEnd(" "c, ","c)
    End Function

    ''' <summary>
    ''' Runs the batch for every flagged row. It renders a PDF for each, optionally prints it,
    ''' optionally emails it, marks the invoices processed and reloads the list. Exiting early on a
    ''' failed email step skips both the post-processing and the reload, so the flags stay set for
    ''' another try.
    ''' </summary>
    Private Sub Step_3_ProcessAllFlaggedDocuments()

        Try
            If (From D As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE Where D.Flag = True).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "BMS365")
                Exit Sub
            End If

            ' The flagged rows are copied to a list first, because Step_1 at the end clears and
            ' refills the table these rows come from.
            Dim oACTIVE_DOCS_LIST = (From D As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE
                                     Where D.Flag = True
                                     Select D.INVOICE_ID, D.CUSTOMER_ID, D.INVOICE_DATE, D.RdlSubfolder, D.RdlFileCompletePath).ToList

            For Each oDOC In oACTIVE_DOCS_LIST

                LabelCurrentlyDoing.Text = "Creating PDF file for " & oDOC.INVOICE_ID
                LabelCurrentlyDoing.Refresh()

                ' Builds a year-month-day string with zero padding, so month 3 and day 7 give "03"
                ' and "07". Step_4 and Step_6 build the identical string, and the file path
                ' depends on it.
                Dim oDATE As String = oDOC.INVOICE_DATE.Year & "-" & oDOC.INVOICE_DATE.Month.ToString.PadLeft(2, "0") & "-" & oDOC.INVOICE_DATE.Day.ToString.PadLeft(2, "0")

                ' Step_4 rebuilds this path independently to find the attachment, so any change to
                ' the arguments or file naming here must be made there as well.
                Dim oFOLDER_PATH As String = FUNC_PATH_TO_FOLDER(AppSettings.InvoiceSettings, oDOC.CUSTOMER_ID, oDATE, "CustOrVendName", "BankAccount")
                Dim oPDF_FILE_NAME As String = oFOLDER_PATH & "\" & oDOC.INVOICE_ID & ".pdf"

                CREATE_FOLDER_FOR_PDF_FILES(oFOLDER_PATH)

                ' The chosen report path is kept in the form's oREPORT_PATH_AND_NAME field, which
                ' Step_6 also sets.
                oREPORT_PATH_AND_NAME = GetRdlCompletePath2024(oDOC.RdlFileCompletePath, oDOC.RdlSubfolder, AppSettings.InvoiceSettings)
                ' Clipboard and print are off here; hard copies are printed separately below from
                ' the finished PDF.
                oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1, oREPORT_PATH_AND_NAME, oDOC.INVOICE_ID, "", "", "", "", "", True, oPDF_FILE_NAME, False, False, "")

                If Me.CHK_PRINT_HARD_COPIES.Checked Then
                    ' The copy count is checked for each invoice. An invalid count shows the
                    ' message once per flagged invoice, and the PDF is still created.
                    If Not IsNumeric(Me.TB_NUMBER_OF_COPIES.Text) OrElse CInt(Me.TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "BMS365")
                    Else
                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(oPDF_FILE_NAME, CInt(Me.TB_NUMBER_OF_COPIES.Text), AppSettings.InvoiceSettings.DefaultPrinter)
                    End If
                End If

                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("Processed Invoice: - Cust: " & oDOC.CUSTOMER_ID & " - Invoice: " & oDOC.INVOICE_ID)
                End If

            Next

            If Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked Then
                ' Outlook has to be running only when SMTP is not used. Exiting here leaves the
                ' PDFs created and skips post-processing and the reload.
                If Not AppSettings.InvoiceSettings.UseSmtpInsteadOfOutlook AndAlso OUTLOOK_RUNNING() = False Then
                    MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' The confirmation defaults to No, so pressing Enter cancels the send.
                If AppSettings.InvoiceSettings.ForceSendReceiveAfterProcessing AndAlso MessageBox.Show("All flagged documents will be sent out. Proceed?", "BMS365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Exit Sub
                End If

                ' Anything other than the exact text "Ok" from the sender counts as a failure.
                If Step_4_GenerateAndSendEmails() <> "Ok" Then
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "Paperless")
                    Exit Sub
                End If
            End If

            ' Invoices already flagged by the email sender are not flagged a second time.
            If Not (Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked AndAlso AppSettings.InvoiceSettings.FlagInvoicesAsProcessedAsSoonAsAnEmailGetsCreated) Then
                Step_5_RunPostProcessing()
            End If

            ' Reloading puts fresh rows in the grid, so no row carries a flag over into the next
            ' batch.
            Step_1_RefreshDocumentList()

            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            MsgBox("Error while processing documents" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    ''' <summary>
    ''' Collects the flagged invoices into an EmailSender and returns that sender's result text. It
    ''' returns "Failed" when an address check fails or an exception is raised. Each attachment path
    ''' is computed the same way Step_3 computed it when it wrote the file.
    ''' </summary>
    Private Function Step_4_GenerateAndSendEmails() As String
        Try
            ' Merging PDFs only makes sense when emails are grouped by customer, so the merge
            ' option is cleared when grouping is off.
            If Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked = False Then
                Me.CHK_MERGE_PDF_FILES.Checked = False
            End If

            Dim oDOCS_LIST = (From D As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE
                              Where D.Flag = True
                              Select D.INVOICE_ID, D.CUSTOMER_ID, D.INVOICE_DATE, D.emailAddress, D.CUST_NAME, D).ToList

            ' In these modes mail goes out without the user reviewing each message. Every flagged
            ' invoice must therefore have a valid address, and a single bad one cancels the batch
            ' before any mail is built.
            If AppSettings.InvoiceSettings.ForceSendReceiveAfterProcessing Or Not AppSettings.InvoiceSettings.KeepEmailsOpen Or AppSettings.InvoiceSettings.UseSmtpInsteadOfOutlook Then
                For Each oDOC In oDOCS_LIST
                    If Not IsValidEmailAddress(oDOC.emailAddress) Then
                        MsgBox("The email address associated with Invoice " & oDOC.INVOICE_ID & " is not valid or empty. In batch processing mode all the selected documents must have a valid email address. This process will be cancelled. ", MsgBoxStyle.Information, "BMS365")
                        Return "Failed"
                    End If
                Next
            End If

            Dim oEmailSender As New EmailSender

            For Each oDOC In oDOCS_LIST

                Dim oDATE As String = oDOC.INVOICE_DATE.Year & "-" & oDOC.INVOICE_DATE.Month.ToString.PadLeft(2, "0") & "-" & oDOC.INVOICE_DATE.Day.ToString.PadLeft(2, "0")

                ' The same path as Step 3 wrote the PDF to.
                Dim oPDF_FILE_NAME As String = FUNC_PATH_TO_FOLDER(AppSettings.InvoiceSettings, oDOC.CUSTOMER_ID, oDATE, "CustOrVendName", "BankAccount") & "\" & oDOC.INVOICE_ID & ".pdf"

                oEmailSender.DocList.Add(New DocToSend With {
                    .DocId = oDOC.INVOICE_ID,
                    .CustomerOrVendorId = oDOC.CUSTOMER_ID,
                    .CustomerOrVendorName = oDOC.CUST_NAME,
                    .CompletePathToFile = oPDF_FILE_NAME,
                    .SendTo = oDOC.emailAddress,
                    .OtherReference = If(oDOC.D.IsCustOrdersNull, "", oDOC.D.CustOrders),
                    .CompleteDocRow = oDOC.D
                })

            Next

            Return oEmailSender.SendEmailByOutlookOrSmtp(AppSettings.InvoiceSettings, CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked, CHK_MERGE_PDF_FILES.Checked)

        Catch ex As Exception
            MsgBox("Error while generating Invoice emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return "Failed"
        End Try
    End Function

    ''' <summary>
    ''' Flags each flagged invoice as processed (USER_ID ends in "_."), so no dunning letter is sent
    ''' for it automatically. Invoices already flagged are left as they are.
    ''' </summary>
    Private Sub Step_5_RunPostProcessing()
        Try
            ' On Oracle nothing is marked as processed.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then Exit Sub

            ' This answer defaults to No, so invoices are marked only on an explicit Yes.
            If MessageBox.Show("Were all the flagged Invoices processed correctly?" & vbCrLf & "They will be flagged as processed.", "BMS365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Sub
            End If

            For Each oDOC As Ds.RECEIVABLERow In (From D As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE Where D.Flag = True).ToList
                ' A null Printed_by_QUASATOR is treated the same as "N", so that invoice is
                ' marked.
                If oDOC.IsPrinted_by_QUASATORNull OrElse oDOC.Printed_by_QUASATOR <> "Y" Then
                    FlagIndividualInvoiceAsProcessed(oDOC.INVOICE_ID)
                End If
            Next

        Catch ex As Exception
            MsgBox("Error while running post-processing actions " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Works out which actions were requested and runs Part_B once when any of them needs the
    ''' rendered PDF. Clipboard and print both imply viewing, because they act on the generated
    ''' file. Requests with none of VIEW, CLIPBOARD or PRINT do nothing.
    ''' </summary>
    Public Sub Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet) Implements IExecuteActionsOnSingleDoc.Step_6_ExecuteActionsOnSingleDocId_Part_A

        Dim oView As Boolean = oAutomationHelper_TypedParametersSet.oActions.Contains("VIEW")
        Dim oClipboard As Boolean = oAutomationHelper_TypedParametersSet.oActions.Contains("CLIPBOARD")
        Dim oPrint As Boolean = oAutomationHelper_TypedParametersSet.oActions.Contains("PRINT")

        If oClipboard Or oPrint Then
            oView = True
        End If

        If oView Then
            Step_6_ExecuteActionsOnSingleDocId_Part_B(oAutomationHelper_TypedParametersSet.oDocId, oClipboard, oPrint)
        End If

    End Sub

    Private Sub Step_6_ExecuteActionsOnSingleDocId_Part_B(ByVal oDocId As String, oCopyToClipboard As Boolean, oPrint As Boolean)
        Try
            ' Only rows already loaded in the grid can be found. An ID outside the current date or
            ' search filter makes the call return without doing anything or showing a message.
            Dim oDOC = (From D As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE Where D.INVOICE_ID = oDocId).FirstOrDefault
            If oDOC Is Nothing Then Exit Sub

            Dim oDATE As String = oDOC.INVOICE_DATE.Year & "-" & oDOC.INVOICE_DATE.Month.ToString.PadLeft(2, "0") & "-" & oDOC.INVOICE_DATE.Day.ToString.PadLeft(2, "0")

            Dim oFOLDER_PATH As String = FUNC_PATH_TO_FOLDER(AppSettings.InvoiceSettings, oDOC.CUSTOMER_ID, oDATE, "CustOrVendName", "BankAccount")
            Dim oPDF_FILE_NAME As String = oFOLDER_PATH & "\" & oDOC.INVOICE_ID & ".pdf"

            CREATE_FOLDER_FOR_PDF_FILES(oFOLDER_PATH)

            ' The RDL fields are null-checked here rather than relying on the cleanup done in
            ' Step_1.
            oREPORT_PATH_AND_NAME = GetRdlCompletePath2024(If(oDOC.IsRdlFileCompletePathNull, "", oDOC.RdlFileCompletePath), If(oDOC.IsRdlSubfolderNull, "", oDOC.RdlSubfolder), AppSettings.InvoiceSettings)

            ' Unlike Step_3, the clipboard and print flags and the default printer are passed
            ' straight to the renderer, so printing happens during rendering.
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oDOC.INVOICE_ID, "", "", "", "", "", True, oPDF_FILE_NAME, oCopyToClipboard, oPrint, AppSettings.InvoiceSettings.DefaultPrinter)

        Catch ex As Exception
            MsgBox("Error while Generating PDF and copying to clipboard. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub
End Class
