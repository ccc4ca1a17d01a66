' Loads and shows the purchase-order acknowledgement lists, either one row per purchase order or
' one row per vendor. Step_1_RefreshDocumentList reads the filter controls (vendor, PO number,
' status boxes, date-range mode, site) and builds a parameterized SQL Server query. It fills
' Ds.PURCHASE_ORDERS or Ds.VENDOR_SUMMARY, depending on CHK_SUMMARY_BY_VENDOR, and then refreshes
' that grid's row-count label. The row-count helpers run after every fill, clear and grid filter
' change, and they clear ReportViewer1 when no rows remain visible. AdjustDatesRange and the
' refresh method read CHK_ENABLE_DATE_RANGE's three states the same way, so the date pickers on
' screen match the bounds sent to the query.
Imports VelviDex
Imports BMScommon
Imports System.Data.SqlClient
Imports TorroRo

Partial Public Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

#Region "Datagrid Events"
    'User-Customizable fields system


    Private Sub DGV_PURCHASE_ORDERS_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_PURCHASE_ORDERS.AfterRowFilterChanged
        ' The row count and the totals both depend on which rows pass the grid filter, so both are
        ' recomputed each time the filter changes.
        UpdateGridRowCountLabelActionPO()
        HideTotalsIfMoreThanOneCurrency(DGV_PURCHASE_ORDERS)
    End Sub

    ''' <summary>
    ''' Same pair of updates as the purchase-order grid, applied to the vendor summary grid and its
    ''' own label.
    ''' </summary>
    Private Sub DGV_VENDOR_SUMMARY_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_VENDOR_SUMMARY.AfterRowFilterChanged
        UpdateGridRowCountLabelActionVendorSummary()
        HideTotalsIfMoreThanOneCurrency(DGV_VENDOR_SUMMARY)

    End Sub

    ''' <summary>
    ''' The count comes from FilteredInNonGroupByRowCount, which counts only data rows that pass the
    ''' filter and ignores group-by header rows. At zero, the report viewer is cleared so a report
    ''' for a row that is now hidden does not stay on screen.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelActionPO()
        DGV_PURCHASE_ORDERS.TorsatraGetDgvRowCount(LBL_DGV_PURCHASE_ORDERS_ROWS, "Total rows: ", False, False)
        If DGV_PURCHASE_ORDERS.Rows.FilteredInNonGroupByRowCount = 0 Then
            ReportViewer1.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the purchase-order version, using the vendor summary grid and label. Either grid
    ''' reaching zero visible rows clears the shared report viewer.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelActionVendorSummary()
        DGV_VENDOR_SUMMARY.TorsatraGetDgvRowCount(LBL_DGV_VENDOR_SUMMARY_ROWS, "Total rows: ", False, False)
        If DGV_VENDOR_SUMMARY.Rows.FilteredInNonGroupByRowCount = 0 Then
            ReportViewer1.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Switches the form between vendor-summary mode and purchase-order mode. It brings forward the
    ''' panel named "MagickPanel" plus the grid name, then updates the title, the row label, the
    ''' PO-id filter's visibility and the text about where email addresses come from.
    ''' </summary>
    Private Sub ShowPoOrVendorSummaryInfo()
        Try
            If CHK_SUMMARY_BY_VENDOR.Checked Then
                ' Find with True also searches nested child controls. The panel is brought forward
                ' only if one with that name exists.
                If Me.Controls.Find("MagickPanel" & DGV_VENDOR_SUMMARY.Name, True).Length > 0 Then
                    Me.Controls.Find("MagickPanel" & DGV_VENDOR_SUMMARY.Name, True)(0).BringToFront()
                End If

                LblTitle.Text = "Vendor Summary"
                Me.Text = "Vendor Summary"
                ' Both modes share the purchase-order row label, so in summary mode it shows the
                ' vendor summary grid's filtered count.
                LBL_DGV_PURCHASE_ORDERS_ROWS.Text = "Total rows: " & DGV_VENDOR_SUMMARY.Rows.FilteredInNonGroupByRowCount
                LBL_DGV_PURCHASE_ORDERS_ROWS.Refresh()
                LblPOId.Visible = False
                ' The PO-id box is hidden because the vendor summary query has no PO-number
                ' filter.
                TB_DOC_ID.Visible = False
                LabelEmailSource.Text = "Email addresses are taken from the correspondent Vendor's Contact"
            Else
                If Me.Controls.Find("MagickPanel" & DGV_PURCHASE_ORDERS.Name, True).Length > 0 Then
                    Me.Controls.Find("MagickPanel" & DGV_PURCHASE_ORDERS.Name, True)(0).BringToFront()
                End If
                LblTitle.Text = "Purchase Orders"
                Me.Text = "Purchase Orders"
                LBL_DGV_PURCHASE_ORDERS_ROWS.Text = "Total rows: " & DGV_PURCHASE_ORDERS.Rows.FilteredInNonGroupByRowCount
                LBL_DGV_PURCHASE_ORDERS_ROWS.Refresh()
                LblPOId.Visible = True
                TB_DOC_ID.Visible = True
                LabelEmailSource.Text = "Email addresses are taken from the correspondent Purchase Orders"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the date pickers for the three check states. Unchecked shows only the end date
    ''' (upper bound). Checked shows only the start date (lower bound). Indeterminate shows both at
    ''' 88 wide, with the end picker at x 281. The single visible picker is widened to 207.
    ''' Step_1_RefreshDocumentList maps the same states to query bounds, so the two must be kept in
    ''' step.
    ''' </summary>
    Private Sub AdjustDatesRange()
        Select Case CHK_ENABLE_DATE_RANGE.CheckState
            Case CheckState.Unchecked
                CHK_ENABLE_DATE_RANGE.Text = "Order Date <= "
                oDATE_FILTER_START.Visible = False
                oDATE_FILTER_END.Visible = True
                oDATE_FILTER_START.Width = 88
                oDATE_FILTER_END.Width = 207
                ' With the start picker hidden, the end picker is moved to x 162 and given the
                ' wide layout.
                oDATE_FILTER_END.Location = New Point(162, 45)

            Case CheckState.Indeterminate
                CHK_ENABLE_DATE_RANGE.Text = "Order Date From:"
                oDATE_FILTER_START.Visible = True
                oDATE_FILTER_END.Visible = True
                oDATE_FILTER_START.Width = 88
                oDATE_FILTER_END.Width = 88
                oDATE_FILTER_END.Location = New Point(281, 45)

            Case CheckState.Checked
                CHK_ENABLE_DATE_RANGE.Text = "Order Date >= "
                oDATE_FILTER_START.Visible = True
                oDATE_FILTER_END.Visible = False
                oDATE_FILTER_START.Width = 207
                oDATE_FILTER_END.Width = 88
                oDATE_FILTER_END.Location = New Point(281, 45)
        End Select
    End Sub


    ''' <summary>
    ''' Clearing each table and then updating its label leaves both counts at zero, so the report
    ''' viewer is cleared as well.
    ''' </summary>
    Private Sub ClearData()
        Ds.PURCHASE_ORDERS.Clear()
        UpdateGridRowCountLabelActionPO()
        Ds.VENDOR_SUMMARY.Clear()
        UpdateGridRowCountLabelActionVendorSummary()
    End Sub

    ''' <summary>
    ''' Fills Ds.VENDOR with vendor IDs and names in ID order, turning NULL names into empty
    ''' strings. On any error, the message is shown and the method returns without rethrowing.
    ''' </summary>
    Private Sub GetVendorList()
        Try
            Dim strSQL As String
            strSQL = <s><![CDATA[

SELECT        ID, ISNULL(NAME, '') AS VendorName
FROM            VENDOR
ORDER BY ID

 ]]></s>.Value
            Dim oSelectCommand = New SqlCommand With {
                .CommandText = strSQL
            }
            SqlScriptsExecutor.GenericTableFillerSql(Ds.VENDOR, oSelectCommand, AppSettings.ConnectionStringSysadmSql, True)
            oSelectCommand = Nothing
        Catch ex As Exception
            MsgBox("Error while getting vendors list. " + vbNewLine + ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for reloading the list. Reading the filters first means a missing vendor or an
    ''' Oracle database stops the method before any query runs.
    ''' </summary>
    Public Sub Step_1_RefreshDocumentList()
        Try
            ' Oracle is refused before any control or table is touched, since only the SqlCommand
            ' path below exists.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = Settings.DatabasePlatform.Oracle Then
                MsgBox("This module has not been implemented for Oracle yet. Please contact TORSATRA365.", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            ' Empty date pickers are set to today because the date-bound code below applies CDate
            ' to these values, and CDate fails on DBNull.
            If IsDBNull(oDATE_FILTER_START.Value) Then
                oDATE_FILTER_START.Value = Date.Today
            End If

            If IsDBNull(oDATE_FILTER_END.Value) Then
                oDATE_FILTER_END.Value = Date.Today
            End If

            TB_PDF_FOLDER_HYPERLINK.Clear()
            Dim oVendor As String = ""
            Dim oPONumber As String = ""

            ' "%" is the LIKE wildcard, so every vendor ID matches. Otherwise the combo's Value,
            ' not its display text, becomes the pattern and matches that ID.
            If CHK_ALL_VENDORS.Checked Then
                oVendor = "%"
            Else
                If CMBO_VENDOR.Text.Length = 0 Then
                    MsgBox("Please select a Vendor", MsgBoxStyle.Information)
                    Return
                End If
                oVendor = CMBO_VENDOR.Value
            End If

            ' A typed PO number is wrapped in wildcards for a contains match: "123" becomes
            ' "%123%" and matches any ID containing 123. An empty box matches all.
            If TB_DOC_ID.Text.Length = 0 Then
                oPONumber = "%"
            Else
                oPONumber = "%" & TB_DOC_ID.Text & "%"
            End If


            ' Unchecked statuses stay as empty strings in the IN list. With only Released and
            ' Closed checked, the test becomes STATUS IN ('R','','C',''). With no box checked,
            ' only rows whose STATUS is empty can match.
            Dim strSTATUS1 As String = ""
            Dim strSTATUS2 As String = ""
            Dim strSTATUS3 As String = ""
            Dim strSTATUS4 As String = ""

            If CHK_RELEASED.Checked Then
                strSTATUS1 = "R"
            End If
            If CHK_FIRMED.Checked Then
                strSTATUS2 = "F"
            End If
            If CHK_CLOSED.Checked Then
                strSTATUS3 = "C"
            End If
            If CHK_CANCELLED.Checked Then
                strSTATUS4 = "X"
            End If

            ' Detail mode returns one row per purchase order. The query text depends on the
            ' database schema version.
            If CHK_SUMMARY_BY_VENDOR.Checked = False Then
                Dim strSQL As String
                ' Below version 709 the query has no site column or site filter, so CMBO_SITE is
                ' set to the wildcard.
                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                    ' RdlSubfolder comes from a user-defined field. Subquery Z finds the
                    ' definition row (no DOCUMENT_ID, program VMVNDMNT, label RDL Subfolder), and
                    ' rows sharing its ID carry the vendor ID in DOCUMENT_ID. The left join gives
                    ' '' to vendors without a value. Each date bound is written as ISNULL(@param,
                    ' ORDER_DATE): a DBNull parameter compares ORDER_DATE to itself, which
                    ' switches that bound off.
                    strSQL = <s><![CDATA[

SELECT        PURCHASE_ORDER.VENDOR_ID, ISNULL(VENDOR.NAME, '') AS VendorName, PURCHASE_ORDER.ID AS PO_ID, PURCHASE_ORDER.ORDER_DATE, ISNULL(PURCHASE_ORDER.BUYER, '') AS BUYER,
                         ISNULL(PURCHASE_ORDER.SHIP_VIA, '') AS SHIP_VIA, PURCHASE_ORDER.STATUS, PURCHASE_ORDER.PROMISE_DATE AS PO_PROMISE_DATE, PURCHASE_ORDER.CURRENCY_ID,
                         PURCHASE_ORDER.CREATE_DATE AS PO_CREATE_DATE, ISNULL(PURCHASE_ORDER.CONTACT_EMAIL, '') AS emailAddress,
                         PURCHASE_ORDER.CONTACT_FIRST_NAME + ' ' + PURCHASE_ORDER.CONTACT_LAST_NAME AS PO_CONTACT_INFO, PURCHASE_ORDER.CONTACT_PHONE AS PO_CONTACT_PHONE,
                         PURCHASE_ORDER.DESIRED_RECV_DATE AS PO_DESIRED_RECV_DATE, PURCHASE_ORDER.TOTAL_AMT_ORDERED AS PO_TOTAL_AMT_ORDERED, PURCHASE_ORDER.PRINTED_DATE,
                         PURCHASE_ORDER.PROMISE_SHIP_DATE AS PO_PROMISE_SHIP_DATE, PURCHASE_ORDER.USER_1 AS PoUser_1, PURCHASE_ORDER.USER_2 AS PoUser_2, PURCHASE_ORDER.USER_3 AS PoUser_3,
                         PURCHASE_ORDER.USER_4 AS PoUser_4, PURCHASE_ORDER.USER_5 AS PoUser_5, PURCHASE_ORDER.USER_6 AS PoUser_6, PURCHASE_ORDER.USER_7 AS PoUser_7,
                         PURCHASE_ORDER.USER_8 AS PoUser_8, PURCHASE_ORDER.USER_9 AS PoUser_9, PURCHASE_ORDER.USER_10 AS PoUser_10, ISNULL(CURRENCY.S_CURRENCY, '') AS Currency_Symbol,
                         ISNULL(L.RdlSubfolder, '') AS RdlSubfolder
FROM            VENDOR INNER JOIN
                         PURCHASE_ORDER ON VENDOR.ID = PURCHASE_ORDER.VENDOR_ID INNER JOIN
                         CURRENCY ON PURCHASE_ORDER.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS RdlSubfolder
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'RDL Subfolder')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS L ON PURCHASE_ORDER.VENDOR_ID = L.VENDOR_ID
WHERE        (PURCHASE_ORDER.ORDER_DATE >= ISNULL(@oORDER_DATE_START, PURCHASE_ORDER.ORDER_DATE)) AND (PURCHASE_ORDER.ORDER_DATE <= ISNULL(@oORDER_DATE_END, PURCHASE_ORDER.ORDER_DATE)) AND (PURCHASE_ORDER.STATUS IN (@oSTATUS1, @oSTATUS2, @oSTATUS3, @oSTATUS4)) AND
                         (PURCHASE_ORDER.VENDOR_ID LIKE @oVENDOR_ID) AND (PURCHASE_ORDER.ID LIKE @oPO_ID)
ORDER BY PURCHASE_ORDER.VENDOR_ID, PO_ID

 ]]></s>.Value
                    CMBO_SITE.Value = "%"

                Else
                    ' Same columns as the older query, plus SITE_ID and SITE.ENTITY_ID through a
                    ' left join. It also filters SITE_ID LIKE @oSITE_ID, and under SQL rules a
                    ' NULL SITE_ID fails that test even against "%".
                    strSQL = <s><![CDATA[

--DECLARE @oSTATUS1 as varchar (1)
--DECLARE @oSTATUS2 as varchar (1)
--DECLARE @oSTATUS3 as varchar (1)
--DECLARE @oSTATUS4 as varchar (1)
--DECLARE @oORDER_DATE as date
--DECLARE @oVENDOR_ID as varchar (15)
--DECLARE @oSITE_ID as varchar (15)

SELECT        PURCHASE_ORDER.VENDOR_ID, ISNULL(VENDOR.NAME, '') AS VendorName, PURCHASE_ORDER.ID AS PO_ID, PURCHASE_ORDER.ORDER_DATE, ISNULL(PURCHASE_ORDER.BUYER, '') AS BUYER,
                         ISNULL(PURCHASE_ORDER.SHIP_VIA, '') AS SHIP_VIA, PURCHASE_ORDER.STATUS, PURCHASE_ORDER.PROMISE_DATE AS PO_PROMISE_DATE, PURCHASE_ORDER.CURRENCY_ID,
                         PURCHASE_ORDER.CREATE_DATE AS PO_CREATE_DATE, ISNULL(PURCHASE_ORDER.CONTACT_EMAIL, '') AS emailAddress,
                         PURCHASE_ORDER.CONTACT_FIRST_NAME + ' ' + PURCHASE_ORDER.CONTACT_LAST_NAME AS PO_CONTACT_INFO, PURCHASE_ORDER.CONTACT_PHONE AS PO_CONTACT_PHONE,
                         PURCHASE_ORDER.DESIRED_RECV_DATE AS PO_DESIRED_RECV_DATE, PURCHASE_ORDER.TOTAL_AMT_ORDERED AS PO_TOTAL_AMT_ORDERED, PURCHASE_ORDER.PRINTED_DATE,
                         PURCHASE_ORDER.PROMISE_SHIP_DATE AS PO_PROMISE_SHIP_DATE, PURCHASE_ORDER.USER_1 AS PoUser_1, PURCHASE_ORDER.USER_2 AS PoUser_2, PURCHASE_ORDER.USER_3 AS PoUser_3,
                         PURCHASE_ORDER.USER_4 AS PoUser_4, PURCHASE_ORDER.USER_5 AS PoUser_5, PURCHASE_ORDER.USER_6 AS PoUser_6, PURCHASE_ORDER.USER_7 AS PoUser_7,
                         PURCHASE_ORDER.USER_8 AS PoUser_8, PURCHASE_ORDER.USER_9 AS PoUser_9, PURCHASE_ORDER.USER_10 AS PoUser_10, PURCHASE_ORDER.SITE_ID, SITE.ENTITY_ID,
                         ISNULL(CURRENCY.S_CURRENCY, '') AS Currency_Symbol, ISNULL(L.RdlSubfolder, '') AS RdlSubfolder
FROM            VENDOR INNER JOIN
                         PURCHASE_ORDER ON VENDOR.ID = PURCHASE_ORDER.VENDOR_ID INNER JOIN
                         CURRENCY ON PURCHASE_ORDER.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS RdlSubfolder
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'RDL Subfolder')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS L ON PURCHASE_ORDER.VENDOR_ID = L.VENDOR_ID LEFT OUTER JOIN
                         SITE ON PURCHASE_ORDER.SITE_ID = SITE.ID
WHERE        (PURCHASE_ORDER.ORDER_DATE >= ISNULL(@oORDER_DATE_START, PURCHASE_ORDER.ORDER_DATE)) AND (PURCHASE_ORDER.ORDER_DATE <= ISNULL(@oORDER_DATE_END, PURCHASE_ORDER.ORDER_DATE)) AND (PURCHASE_ORDER.STATUS IN (@oSTATUS1, @oSTATUS2, @oSTATUS3, @oSTATUS4)) AND
                         (PURCHASE_ORDER.VENDOR_ID LIKE @oVENDOR_ID) AND (PURCHASE_ORDER.SITE_ID LIKE @oSITE_ID) AND (PURCHASE_ORDER.ID LIKE @oPO_ID)
ORDER BY PURCHASE_ORDER.VENDOR_ID, PO_ID

 ]]></s>.Value
                End If

                Dim oSelectCommand = New SqlCommand With {
                    .CommandText = strSQL
                }
                ' @oSITE_ID is declared and filled in both schema branches, although only the
                ' newer query text uses it.
                oSelectCommand.Parameters.Add("@oORDER_DATE_START", SqlDbType.DateTime)
                oSelectCommand.Parameters.Add("@oORDER_DATE_END", SqlDbType.DateTime)
                oSelectCommand.Parameters.Add("@oSTATUS1", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSTATUS2", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSTATUS3", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSTATUS4", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oVENDOR_ID", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oPO_ID", SqlDbType.VarChar)

                ' Unchecked sends only the end bound, Indeterminate sends both, and Checked sends
                ' only the start bound. The bound left as DBNull is switched off by the ISNULL in
                ' the query. .Date drops the time part, so each bound is midnight of the chosen
                ' day.
                Select Case CHK_ENABLE_DATE_RANGE.CheckState
                    Case CheckState.Unchecked
                        oSelectCommand.Parameters("@oORDER_DATE_START").Value = DBNull.Value
                        oSelectCommand.Parameters("@oORDER_DATE_END").Value = CDate(oDATE_FILTER_END.Value).Date

                    Case CheckState.Indeterminate
                        oSelectCommand.Parameters("@oORDER_DATE_START").Value = CDate(oDATE_FILTER_START.Value).Date
                        oSelectCommand.Parameters("@oORDER_DATE_END").Value = CDate(oDATE_FILTER_END.Value).Date

                    Case CheckState.Checked
                        oSelectCommand.Parameters("@oORDER_DATE_START").Value = CDate(oDATE_FILTER_START.Value).Date
                        oSelectCommand.Parameters("@oORDER_DATE_END").Value = DBNull.Value
                End Select

                oSelectCommand.Parameters("@oSTATUS1").Value = strSTATUS1
                oSelectCommand.Parameters("@oSTATUS2").Value = strSTATUS2
                oSelectCommand.Parameters("@oSTATUS3").Value = strSTATUS3
                oSelectCommand.Parameters("@oSTATUS4").Value = strSTATUS4
                oSelectCommand.Parameters("@oVENDOR_ID").Value = oVendor
                oSelectCommand.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
                oSelectCommand.Parameters("@oPO_ID").Value = oPONumber
                ' Fills the purchase-order table, which backs DGV_PURCHASE_ORDERS.
                SqlScriptsExecutor.GenericTableFillerSql(Ds.PURCHASE_ORDERS, oSelectCommand, AppSettings.ConnectionStringSysadmSql, True)
                oSelectCommand = Nothing

                ' When extended queries are configured, extra information is added to the
                ' just-filled table and its grid before the row count is taken.
                If AppSettings.ExtendedQueries.Count > 0 Then
                    AddInfoWithLogicExtender(Settings.AppModule.POAck, Ds.PURCHASE_ORDERS, DGV_PURCHASE_ORDERS)
                End If

                'TORSATRA-3199
                'Verify if document has a sign attached to display the envelope icon
                If AppSettings.PoAckSettings.PODocuSignSettings.IsDocuSignedEnabled AndAlso Ds.PURCHASE_ORDERS.Rows.Count > 0 Then
                    ' Each loaded PO gets its DocuSignEnvelopeInfo value from a separate lookup
                    ' keyed by PO_ID, so the number of lookups grows with the row count.
                    For i As Integer = 0 To Ds.PURCHASE_ORDERS.Count - 1
                        Ds.PURCHASE_ORDERS(i)("DocuSignEnvelopeInfo") = oUserCustomizableFields.GetDocuSignEnvelopeReference(Settings.AppModule.POAck, oPoDocuSignCustomizableUdfId, Ds.PURCHASE_ORDERS(i).PO_ID, AppSettings.ConnectionStringSysadmSql)
                    Next
                End If

                ' The label is updated last so it counts the table after the extender and DocuSign
                ' steps have run.
                UpdateGridRowCountLabelActionPO()
            Else
                ' Summary mode counts matching purchase orders per vendor within the chosen
                ' statuses and dates. For example, a vendor with three released POs and one
                ' cancelled PO, with only Released checked, gets TOT_NUMBER_PO 3. The vendor
                ' filter is applied in HAVING after grouping, and there is no PO-number or site
                ' filter. Email comes from the vendor's contact, not from each PO.
                Dim strSQL As String
                strSQL = <s><![CDATA[

--DECLARE @oSTATUS1 as varchar (1)
--DECLARE @oSTATUS2 as varchar (1)
--DECLARE @oSTATUS3 as varchar (1)
--DECLARE @oSTATUS4 as varchar (1)
--DECLARE @oORDER_DATE as date
--DECLARE @oVENDOR_ID as varchar (15)
--DECLARE @oSITE_ID as varchar (15)

SELECT        VENDOR.ID AS VENDOR_ID, VENDOR.NAME, VENDOR.CITY, VENDOR.STATE, VENDOR.COUNTRY, COUNT(PURCHASE_ORDER.ID) AS TOT_NUMBER_PO, ISNULL(VENDOR.CONTACT_EMAIL, '')
                         AS emailAddress
FROM            VENDOR INNER JOIN
                         PURCHASE_ORDER ON VENDOR.ID = PURCHASE_ORDER.VENDOR_ID
WHERE        (PURCHASE_ORDER.STATUS IN (@oSTATUS1, @oSTATUS2, @oSTATUS3, @oSTATUS4)) AND  (PURCHASE_ORDER.ORDER_DATE >= ISNULL(@oORDER_DATE_START, PURCHASE_ORDER.ORDER_DATE)) AND (PURCHASE_ORDER.ORDER_DATE <= ISNULL(@oORDER_DATE_END, PURCHASE_ORDER.ORDER_DATE))
GROUP BY VENDOR.ID, VENDOR.NAME, VENDOR.CITY, VENDOR.STATE, VENDOR.COUNTRY, ISNULL(VENDOR.CONTACT_EMAIL, '')
HAVING        (VENDOR.ID LIKE @oVENDOR_ID)
ORDER BY VENDOR_ID

 ]]></s>.Value

                Dim oSelectCommand = New SqlCommand With {
                    .CommandText = strSQL
                }
                oSelectCommand.Parameters.Add("@oORDER_DATE_START", SqlDbType.DateTime)
                oSelectCommand.Parameters.Add("@oORDER_DATE_END", SqlDbType.DateTime)
                oSelectCommand.Parameters.Add("@oSTATUS1", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSTATUS2", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSTATUS3", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oSTATUS4", SqlDbType.VarChar)
                oSelectCommand.Parameters.Add("@oVENDOR_ID", SqlDbType.VarChar)

                ' Same state-to-bound mapping as the detail query. Both must stay consistent with
                ' AdjustDatesRange.
                Select Case CHK_ENABLE_DATE_RANGE.CheckState
                    Case CheckState.Unchecked
                        oSelectCommand.Parameters("@oORDER_DATE_START").Value = DBNull.Value
                        oSelectCommand.Parameters("@oORDER_DATE_END").Value = CDate(oDATE_FILTER_END.Value).Date

                    Case CheckState.Indeterminate
                        oSelectCommand.Parameters("@oORDER_DATE_START").Value = CDate(oDATE_FILTER_START.Value).Date
                        oSelectCommand.Parameters("@oORDER_DATE_END").Value = CDate(oDATE_FILTER_END.Value).Date

                    Case CheckState.Checked
                        oSelectCommand.Parameters("@oORDER_DATE_START").Value = CDate(oDATE_FILTER_START.Value).Date
                        oSelectCommand.Parameters("@oORDER_DATE_END").Value = DBNull.Value
                End Select

                oSelectCommand.Parameters("@oSTATUS1").Value = strSTATUS1
                oSelectCommand.Parameters("@oSTATUS2").Value = strSTATUS2
                oSelectCommand.Parameters("@oSTATUS3").Value = strSTATUS3
                oSelectCommand.Parameters("@oSTATUS4").Value = strSTATUS4
                oSelectCommand.Parameters("@oVENDOR_ID").Value = oVendor
                ' Fills the vendor summary table, which backs DGV_VENDOR_SUMMARY.
                SqlScriptsExecutor.GenericTableFillerSql(Ds.VENDOR_SUMMARY, oSelectCommand, AppSettings.ConnectionStringSysadmSql, True)
                If AppSettings.ExtendedQueries.Count > 0 Then
                    AddInfoWithLogicExtender(Settings.AppModule.VendorSummary, Ds.VENDOR_SUMMARY, DGV_VENDOR_SUMMARY)
                End If
                UpdateGridRowCountLabelActionVendorSummary()
            End If
            ' After loading, the folder link is cleared and select-all is unchecked, so a
            ' selection made on the old list is not carried over to the new rows.
            TB_PDF_FOLDER_HYPERLINK.Clear()
            CHK_SELECT_ALL_FILTERED.Checked = False
        Catch ex As Exception
            ' Errors from either mode are shown to the user and the method returns without
            ' rethrowing.
            MsgBox("Error while refreshing documents..." & vbCrLf & ex.Message, vbOKOnly + vbCritical)
            Return
        End Try
    End Sub

#End Region
End Class
