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
    ''' Reloads RECEIVABLE from Oracle or SQL Server using the current filters. It then adds
    ''' packing-list and order references and email addresses, and resets the PDF folder and the
    ''' select-all box.
    ''' </summary>
    Public Sub Step_1_RefreshDocumentList()
        Try


            ' Refresh makes the label repaint now, because the rest of this method runs on the UI
            ' thread before any normal repaint.
            Me.LabelCurrentlyDoing.Text = "Gathering data. Please wait..."
            Me.LabelCurrentlyDoing.Refresh()

            ' The old rows and grid filters are cleared first, so leftover filters cannot hide the
            ' new results.
            Me.Ds.RECEIVABLE.Clear()
            Me.DGV_RECEIVABLE.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()


            Dim oDate As Date

            oDate = Me.oDATE_FILTER.Value

            Dim oINVOICE_ID As String
            If Me.TB_INVOICE_ID.Text.Length = 0 Then
                ' An empty box gives "%", which matches every invoice number.
                oINVOICE_ID = "%"
            Else
                oINVOICE_ID = "%" & Me.TB_INVOICE_ID.Text & "%"
                ' An invoice number search ignores the date. The start date drops to 1900 so older
                ' invoices still match, and the number is wrapped in % to match any part of it.
                oDate = "1/1/1900"
            End If


            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then
                If Me.CHK_HIDE_CREDIT_MEMOS.Checked Then
                    ' Passing "I" for both types returns invoices only. Passing "I" and "M" adds
                    ' credit memos.
                    FILL_DOCS_FROM_ORACLE(Me.Ds.RECEIVABLE, oDate.Date, "I", "I", oINVOICE_ID)
                Else
                    FILL_DOCS_FROM_ORACLE(Me.Ds.RECEIVABLE, oDate.Date, "I", "M", oINVOICE_ID)
                End If
            Else
                'query for SQL server

                Dim oS As String


                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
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

                    ' Queries for versions before 709 have no site join or site filter, so the
                    ' site combo is reset to "%" to show that no site is applied.
                    Me.CMBO_SITE.Value = "%"
                Else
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
                If Me.ChkDateRangeInv.Checked Then
                    ' This text must match the query strings exactly, spacing included. If the
                    ' queries are edited so it no longer matches, Replace changes nothing and the
                    ' checkbox silently stops limiting results to a single day.
                    oS = oS.Replace("RECEIVABLE.INVOICE_DATE >= @oDATE", "RECEIVABLE.INVOICE_DATE = @oDATE")
                End If
                Dim oSqlCommand As SqlCommand
                oSqlCommand = New SqlCommand
                oSqlCommand.CommandText = oS
                oSqlCommand.Parameters.Add("@oINVOICE_ID", SqlDbType.VarChar)
                oSqlCommand.Parameters.Add("@oTYPE1", SqlDbType.VarChar)
                oSqlCommand.Parameters.Add("@oTYPE2", SqlDbType.VarChar)
                oSqlCommand.Parameters.Add("@oDATE", SqlDbType.DateTime)
                oSqlCommand.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

                oSqlCommand.Parameters("@oINVOICE_ID").Value = oINVOICE_ID
                oSqlCommand.Parameters("@oTYPE1").Value = "I"
                ' Setting both type parameters to "I" excludes credit memos without changing the
                ' query text.
                If Me.CHK_HIDE_CREDIT_MEMOS.Checked Then
                    oSqlCommand.Parameters("@oTYPE2").Value = "I"
                Else
                    oSqlCommand.Parameters("@oTYPE2").Value = "M"
                End If
                ' .Date drops the time part, so ">=" includes the whole start day and "=" compares
                ' against midnight.
                oSqlCommand.Parameters("@oDATE").Value = oDate.Date
                oSqlCommand.Parameters("@oSITE_ID").Value = Me.CMBO_SITE.Value


                GenericTableFillerSql(Me.Ds.RECEIVABLE, oSqlCommand, AppSettings.ConnectionStringSysadmSql, True)
                oSqlCommand = Nothing
            End If


            If Me.Ds.RECEIVABLE.Count > 0 Then
                For I = 0 To Me.Ds.RECEIVABLE.Count - 1

                    ' Each row runs two reference lookups, so the time taken grows with the number
                    ' of rows returned.
                    Me.Ds.RECEIVABLE(I).PackLists = PACKLIST_REFERENCES(Me.Ds.RECEIVABLE(I).INVOICE_ID)
                    Me.Ds.RECEIVABLE(I).CustOrders = CUST_ORDER_REFERENCES(Me.Ds.RECEIVABLE(I).INVOICE_ID)

                    ' Typed row properties throw when they read DBNull, so these columns get ""
                    ' before later code reads them.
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

            ' From version 900 on, email addresses come from the by-site lookup. Older versions
            ' use the per-customer lookup below.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 900 Then
                Step_2_UpdateEmailAddresses_Before900()
            Else
                VelviDex.CommonRoutines.VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(Me.Ds.RECEIVABLE, "INV", AppSettings.ConnectionStringSysadmSql)

            End If


            ' This runs after the email addresses are filled, because the highlighting checks the
            ' emailAddress column.
            Step_2a_HighlightEmailsWithProblems(DGV_RECEIVABLE)


            'Entry point for extended logic
            If AppSettings.ExtendedQueries.Count > 0 Then
                ' The extender can add columns, so the grid layout and summaries are formatted
                ' again afterwards.
                AddInfoWithLogicExtender(VelviDex.Settings.AppModule.Invoices, Me.Ds.RECEIVABLE, Me.DGV_RECEIVABLE)
                InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RECEIVABLE, True, AddressOf UpdateGridRowCountLabelAction)
            End If

            Me.TB_PDF_FOLDER_HYPERLINK.Clear()
            Me.CHK_SELECT_ALL_FILTERED.Checked = False

            Me.LabelCurrentlyDoing.Text = ""
            Me.LabelCurrentlyDoing.Refresh()
        Catch ex As Exception
            If AppSettings.MainAppSettings.EnableLogging Then
                LOG_TO_FILE("Error while gathering data from database" & ex.Message)
            End If
            ' The message is shown whether or not logging is on. Rows loaded before the error stay
            ' in the grid.
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    ''' <summary>
    ''' Fills emailAddress for each row with that customer's invoice contacts, joined by ";". Rows
    ''' with no usable contact keep "".
    ''' </summary>
    Private Sub Step_2_UpdateEmailAddresses_Before900()

        Try

            ' The distinct customer IDs, so each customer's rows can be handled as a group.
            Dim CustomerIds = (From V As Ds.RECEIVABLERow In Me.Ds.RECEIVABLE
                      Group By V.CUSTOMER_ID
                         Into Count()
                               Select CUSTOMER_ID)

            Dim cdv = New DataView(Me.Ds.RECEIVABLE)

            Dim oEMAIL As String
            Dim I3 As Integer
            For Each row In CustomerIds

                ' Single quotes are doubled so an ID that contains a quote still forms a valid
                ' RowFilter expression.
                cdv.RowFilter = "CUSTOMER_ID ='" & Replace(row, "'", "''") & "'"
                For I = 0 To cdv.Count - 1
                    cdv(I)("emailAddress") = ""
                    oEMAIL = ""
                    If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.oracle Then
                        ' On Oracle at version 652 or lower there is no lookup, and the address
                        ' stays empty.
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                            GET_EMAILS_FROM_ORACLE_NEWER652(Me.Ds.Aux_for_Emails, "INV", row)
                            If Me.Ds.Aux_for_Emails.Count > 0 Then
                                For I3 = 0 To Me.Ds.Aux_for_Emails.Count - 1
                                    ' Null contacts become "", so they add only a bare ";" to the
                                    ' list.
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
                            Me.Aux_for_Emails652TableAdapter.Fill(Me.Ds.Aux_for_Emails652, row, "Y", "%")
                            If Me.Ds.Aux_for_Emails652.Count > 0 Then
                                For I3 = 0 To Me.Ds.Aux_for_Emails652.Count - 1
                                    oEMAIL = oEMAIL & Me.Ds.Aux_for_Emails652(I3).CONTACT_EMAIL & ";"
                                Next
                            End If
                        End If
                    End If
                    oEMAIL = oEMAIL.TrimEnd(";")
                    If oEMAIL.Length > 1 Then
                        cdv(I)("emailAddress") = oEMAIL

                    End If

                Next
            Next


        Catch ex As Exception
            ' Rows handled before the error keep their addresses. Later rows stay empty.
            MsgBox("Error while gathering emails addresses." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
