Imports Infragistics.Documents.RichText
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports BMScommon.Models.Audits
Imports TorroRo
Imports Newtonsoft.Json
Imports System.Net
Imports System.Reflection

''' <summary>
''' Windows form that lists audit definitions, runs each audit's SQL text against the database
''' chosen in CMBO_DATABASES, and shows the returned rows in DGV_RESULTS. Definitions come from a
''' local XML file. That file is refreshed from a web service when it is missing or more than seven
''' days old, and seven built-in audits are used as a fallback. Result tables are cached per audit
''' name in oDetailTables, so selecting an audit again shows its last run without querying again.
''' </summary>
Public Class FAuditPlus
    ''' <summary>
    ''' Cache of result tables, one per audit run since the last database change or definition
    ''' refresh. Each table is named "dt_" plus the audit name, and that name is the key used by
    ''' EXECUTE_AUDIT, DGV_AUDITS_AfterRowActivate and F_DETAILS_TABLE.
    ''' </summary>
    Private Property oDetailTables As New List(Of DataTable)
    ''' <summary>
    ''' Connection string that STARTINGAsync rebuilds on every database selection. It stays empty
    ''' until the first selection, so an audit run before then fails when the connection opens, and
    ''' EXECUTE_AUDIT's handler reports the error.
    ''' </summary>
    Private Property oCSTRING_SYSADM As String = ""
    ''' <summary>
    ''' Version number of the last package read by GetAuditsWS. It is shown in the status label
    ''' after an async refresh and stays unchanged when the service returns no package.
    ''' </summary>
    Private Property AuditsVerNo As String = ""

    ''' <summary>
    ''' Any exception during grid setup is swallowed, so the form still opens with whatever
    ''' formatting was applied before the failure.
    ''' </summary>
    Private Sub FAudit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.WindowState = FormWindowState.Maximized

            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_AUDITS, True)

            ' Only the results grid is given UpdateGridRowCountLabelAction as a callback. The
            ' audits grid's count label is set directly in LOAD_AUDITS and
            ' DGV_AUDITS_AfterRowFilterChanged.
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
            DGV_RESULTS.DisplayLayout.Override.SortComparisonType = SortComparisonType.CaseInsensitive
            ' Audits are listed in AUDIT_SEQUENCE order, a value copied from the downloaded
            ' package; the built-in audits leave it unset.
            DGV_AUDITS.DisplayLayout.Bands(0).Columns("AUDIT_SEQUENCE").SortIndicator = SortIndicator.Ascending

            oChiv.TE("Open BDI Audits")

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every database change rebuilds the connection string, drops cached results and reloads the
    ''' definitions. STARTINGAsync catches its own errors, so no exception escapes this Async Sub.
    ''' </summary>
    Private Async Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged

        Await STARTINGAsync()

    End Sub

    ''' <summary>
    ''' Shows the cached result and the explanation of the newly active audit. Nothing is queried
    ''' here: an audit not run since the cache was last cleared gets no data source.
    ''' </summary>
    Private Sub DGV_AUDITS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_AUDITS.AfterRowActivate
        Dim oTableName As String
        Try

            ' Group-by header rows carry no audit cells, so they are skipped and the results and
            ' explanation stay as they were.
            If Not DGV_AUDITS.DisplayLayout.ActiveRow.IsGroupByRow Then

                Dim oAuditName As String = DGV_AUDITS.DisplayLayout.ActiveRow.Cells("AUDIT_NAME").Value

                oTableName = "dt_" & oAuditName

                ' The friendly name stored in the grid's tag object is what
                ' UpdateGridRowCountLabelAction puts into the grid title.
                TryCast(DGV_RESULTS.Tag, TorroRo.TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName = oAuditName

                If oDetailTables.Exists(Function(x) x.TableName = oTableName) Then

                    DGV_RESULTS.DataSource = oDetailTables.Find(Function(x) x.TableName = oTableName)

                    'To clean up every single summary, we need first to clear everything
                    DGV_RESULTS.DisplayLayout.Bands(0).Summaries.Clear()
                    With DGV_RESULTS.DisplayLayout.Bands(0)

                        For Each oUG_Col In DGV_RESULTS.DisplayLayout.Bands(0).Columns

                            ' A Sum summary is added for each column whose upper-cased key
                            ' contains AMOUNT or AMNT, keyed "S" plus that upper-cased key. For
                            ' example, a column "Total_Amount" gets summary "STOTAL_AMOUNT", while
                            ' "Tot Amt Recvd" matches neither and gets none. EXECUTE_AUDIT does
                            ' not add summaries, so they appear only on this path.
                            If oUG_Col.Key.ToUpper().Contains("AMOUNT") OrElse oUG_Col.Key.ToUpper().Contains("AMNT") Then
                                .Summaries.Add("S" & oUG_Col.Key.ToUpper(), SummaryType.Sum, .Columns(oUG_Col.Key))
                            End If

                        Next


                    End With

                    ' Formatting and autosizing run after the new data source is bound and the
                    ' summaries are in place.
                    InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
                    InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)

                Else
                    DGV_RESULTS.DataSource = Nothing
                    DGV_RESULTS.Text = "No Results found"

                End If

                ' Refreshes the grid title from the tag name set above together with the current
                ' filtered row count.
                UpdateGridRowCountLabelAction()

                ' A fresh, empty document is assigned even when the explanation is null or DBNull,
                ' which removes the previous audit's text from the editor.
                Dim oExplanation As New RichTextDocument

                If Not IsNothing(DGV_AUDITS.ActiveRow.Cells("Explanation").Value) AndAlso Not IsDBNull(DGV_AUDITS.ActiveRow.Cells("Explanation").Value) Then

                    Dim IsHtml As String = DGV_AUDITS.ActiveRow.Cells("Explanation").Value
                    ' The explanation's UTF-8 bytes are wrapped in a MemoryStream for the
                    ' document's load calls. When the first byte is 60 the text is loaded as HTML,
                    ' otherwise as plain text, so any leading whitespace before markup sends it
                    ' down the plain-text path. An empty string passes the length guard into the
                    ' plain-text branch.
                    Dim Bytearray() As Byte = System.Text.Encoding.UTF8.GetBytes(IsHtml.ToCharArray)
                    Dim GETResults As New MemoryStream(Bytearray)

                    If Bytearray.Length > 0 AndAlso GETResults.ToArray()(0) = 60 Then
                        oExplanation.LoadFromHtml(GETResults, Nothing)
                    Else
                        oExplanation.LoadFromPlainText(GETResults, Nothing)
                    End If
                End If

                UC_TextEditor1.XamRichTextEditor1.Document = oExplanation


            End If

        Catch ex As Exception
            MsgBox("Error while selecting Audit" & vbCrLf & ex.Message, MsgBoxStyle.Information, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_AUDITS_ClickCellButton(sender As Object, e As CellEventArgs) Handles DGV_AUDITS.ClickCellButton

        ' Only the btnRunAudit column runs an audit. The row's name and SQL text go to
        ' EXECUTE_AUDIT, which also binds the results to the grid.
        If e.Cell.Column.Key = "btnRunAudit" Then

            Dim oAuditName As String = e.Cell.Row.Cells("AUDIT_NAME").Value
            Dim oQuery As String = e.Cell.Row.Cells("AUDIT_QUERY").Value

            EXECUTE_AUDIT(oAuditName, oQuery)

        End If

    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            ' Checking flags only the non-group rows that pass the current filter. Unchecking
            ' clears the flag on every non-group row regardless of filter, so rows hidden while
            ' checking keep their old value.
            If CHK_SELECT_ALL_FILTERED.Checked Then

                For Each oDGV_row In DGV_AUDITS.Rows.GetFilteredInNonGroupByRows
                    oDGV_row.Cells("FLAG_MASS_RUN").Value = True
                Next
            Else

                For Each oDGV_row In DGV_AUDITS.Rows.GetAllNonGroupByRows
                    oDGV_row.Cells("FLAG_MASS_RUN").Value = False
                Next
            End If

            ' AcceptChanges commits the flag edits so the rows return to an unchanged state.
            ' RUN_ALL_AUDITS reads FLAG_MASS_RUN straight from this table.
            DsAuditPlus.AUDITS.AcceptChanges()


        Catch ex As Exception

        End Try
    End Sub

    Private Sub DGV_RESULTS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_RESULTS.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()

    End Sub

    Private Sub DGV_AUDITS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_AUDITS.AfterRowFilterChanged

        ' Counts only the audit rows that pass the current filter, excluding group-by rows.
        LBL_DGV_AUDITS_ROWS.Text = "Total Audits: " & DGV_AUDITS.Rows.FilteredInNonGroupByRowCount
        LBL_DGV_AUDITS_ROWS.Refresh()
    End Sub

    ''' <summary>
    ''' Runs on each database selection: it sets the title, builds the connection string for the
    ''' chosen catalog, drops cached results, refreshes the definition file if needed, then loads
    ''' the definitions. The refresh is awaited before LOAD_AUDITS because the refresh rewrites the
    ''' file that LOAD_AUDITS reads.
    ''' </summary>
    Private Async Function STARTINGAsync() As Task


        Try
            Me.Text = "Audit Plus \ " & Me.CMBO_DATABASES.Text
            Me.oCSTRING_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & Me.CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20"
            CLEAR_ALL()

            'In case this is the first time this form is open, go and update the audits definitions
            '===============================================================================================

            If My.Computer.FileSystem.FileExists(oAUDITS_FILE_WITH_PATH) Then

                Dim LastWriteTime As DateTime = System.IO.File.GetLastWriteTime(oAUDITS_FILE_WITH_PATH)
                ' A download happens only when the file's last write is more than seven days
                ' before today's midnight; for example, a file written eight days ago gives 8 and
                ' triggers one. Because writing the file resets its last write time, the next
                ' seven days of opens skip the download.
                If DateDiff(DateInterval.Day, LastWriteTime, Now.Date) <= 7 Then
                    'The file has already been updated during the last 7 days.

                Else

                    Await Task_UPDATE_AUDITS_FROM_THE_CLOUD_Async()
                End If
            Else

                'The file does not exist yet.
                Await Task_UPDATE_AUDITS_FROM_THE_CLOUD_Async()

            End If


            ' LOAD_AUDITS runs even when the refresh failed, since GetAuditsWS and the refresh
            ' catch their own errors; it then loads the existing file or the built-in audits.
            LOAD_AUDITS()


        Catch ex As Exception
            MsgBox("Error while opening Audits" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Function

    ''' <summary>
    ''' Sets the results title to the tag's friendly name plus the filtered-in, non-group row count,
    ''' for example "Negative Location (12)". When the grid has no tag object, the title is left
    ''' alone.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()

        Try
            If Nothing Is DGV_RESULTS.Tag Then
                Exit Sub
            End If

            DGV_RESULTS.Text = TryCast(DGV_RESULTS.Tag, TorroRo.TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName & " (" & DGV_RESULTS.Rows.FilteredInNonGroupByRowCount & ")"

        Catch ex As Exception
            MsgBox("Error while updating total rows " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub CLEAR_ALL()
        DGV_RESULTS.DataSource = Nothing
        DGV_RESULTS.Text = ""

        ' Because this runs after the title is blanked, the title ends as the last friendly name
        ' with "(0)" whenever the grid carries a tag object.
        UpdateGridRowCountLabelAction()


        ' Cached tables are dropped because they were filled through the previous database's
        ' connection.
        oDetailTables.Clear()

    End Sub

    ''' <summary>
    ''' Reloads AUDITS from the XML file and rejects the whole set if any query fails the checks
    ''' below. A missing file, or one that reads back with no rows, falls back to the built-in
    ''' audits. On rejection the method exits before the audit count label is refreshed.
    ''' </summary>
    Private Sub LOAD_AUDITS()
        Try
            Me.DsAuditPlus.AUDITS.Clear()

            If My.Computer.FileSystem.FileExists(oAUDITS_FILE_WITH_PATH) Then

                Me.DsAuditPlus.AUDITS.ReadXml(oAUDITS_FILE_WITH_PATH)


                If Me.DsAuditPlus.AUDITS.Count > 0 Then

                    Dim oAsk As String
                    Dim oINDEX As Integer
                    For oINDEX = 0 To Me.DsAuditPlus.AUDITS.Count - 1

                        oAsk = Me.DsAuditPlus.AUDITS.Item(oINDEX).AUDIT_QUERY

                        ' Each query must begin with SELECT or DECLARE after upper-casing, so
                        ' leading whitespace or a comment before the keyword fails the test. A
                        ' failed check clears the whole dataset, not just AUDITS, leaving no audit
                        ' listed.
                        If Not oAsk.ToUpper().StartsWith("SELECT") AndAlso Not oAsk.ToUpper().StartsWith("DECLARE") Then

                            MsgBox("There is a problem with Audit " & Me.DsAuditPlus.AUDITS.Item(oINDEX).AUDIT_NAME & vbCrLf & "Please contact TORSATRA365", MsgBoxStyle.Information, "TORSATRA365")
                            Me.DsAuditPlus.Clear()
                            Exit Sub
                        Else

                            ' The keywords are found by a plain substring search over the
                            ' upper-cased text, so they also match inside longer words and
                            ' identifiers, such as a column named LAST_UPDATED.
                            If oAsk.ToUpper().Contains("DELETE") Or oAsk.ToUpper().Contains("INSERT") Or oAsk.ToUpper().Contains("UPDATE") Then
                                MsgBox("There is a problem with Audit " & Me.DsAuditPlus.AUDITS.Item(oINDEX).AUDIT_NAME & vbCrLf & "Please contact TORSATRA365", MsgBoxStyle.Information, "TORSATRA365")
                                Me.DsAuditPlus.Clear()
                                Exit Sub
                            End If
                        End If
                    Next
                Else
                    LOAD_OLD_STATIC_AUDITS()
                End If

            Else
                LOAD_OLD_STATIC_AUDITS()
            End If

            LBL_DGV_AUDITS_ROWS.Text = "Total Audits: " & DGV_AUDITS.Rows.FilteredInNonGroupByRowCount
            LBL_DGV_AUDITS_ROWS.Refresh()

        Catch ex As Exception
            MsgBox("Error while loading Audits" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the legacy built-in audits, used when no local audit definitions are available.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LOAD_OLD_STATIC_AUDITS()
        Try

            Dim oAudit1 As DsAuditPlus.AUDITSRow

            ' Each built-in audit is a typed AUDITS row with only AUDIT_NO, AUDIT_NAME,
            ' AUDIT_QUERY and EXPLANATION set; AREA and AUDIT_SEQUENCE stay null. AUDITS is
            ' cleared before every WriteXml, so these rows never reach the file, and the fallback
            ' repeats on every load until a download brings rows.
            oAudit1 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

            oAudit1.AUDIT_NO = 1
            oAudit1.AUDIT_NAME = "Missing Masters"
            ' Reading .Value from an XElement holding an XCData section returns the literal text
            ' with its line breaks and indentation. This query lists fabricated parts that have an
            ' engineering master set but no type M work order, with split and sub '0', whose lot
            ' id matches it. It does this with a left join and an IS NULL test on the joined side.
            oAudit1.AUDIT_QUERY = New XElement("s", New XCData("
SELECT     PART.ID AS Part, PART.DESCRIPTION AS Description, PART.FABRICATED AS Fab, PART.ENGINEERING_MSTR AS EngMaster
FROM         PART LEFT OUTER JOIN
                          (SELECT     PART_ID, LOT_ID AS ENG
                            FROM          WORK_ORDER
                            WHERE      (TYPE = 'M') AND (SPLIT_ID = '0') AND (SUB_ID = '0')) AS MASTERS ON PART.ID = MASTERS.PART_ID AND
                      PART.ENGINEERING_MSTR = MASTERS.ENG
WHERE     (MASTERS.PART_ID IS NULL) AND (NOT (PART.ENGINEERING_MSTR IS NULL)) AND (PART.FABRICATED = 'Y')
            ")).Value

            oAudit1.EXPLANATION = New XElement("s", New XCData("The Eng Master field in Part Maintenance represents the engineering ID of the current Engineering Master (BOM) for this part. This field should be filled in only for fabricated parts that have an Engineering Master and only with a valid engineering ID. This is the engineering master the system uses to compute standard costs for this part the next time you chose to implode costs. This audit identifies the Part-ID’s that are missing or have an invalid Eng Master ID in Part Maintenance.")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit1)

            Dim oAudit2 As DsAuditPlus.AUDITSRow

            oAudit2 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

            oAudit2.AUDIT_NO = 2
            oAudit2.AUDIT_NAME = "Qty Mismatch"
            ' The inner join keeps only parts that have location rows and whose QTY_ON_HAND
            ' differs from their summed location quantity. A part with stock on hand but no
            ' location rows is not listed.
            oAudit2.AUDIT_QUERY = New XElement("s", New XCData("

						SELECT     PART.ID AS Part, PART.DESCRIPTION AS Description, PART.STOCK_UM AS UOM, PART.QTY_ON_HAND AS [Qty On Hand],
                      PL.TotQtyFromLoc AS [Tot Qty From Loc]
FROM         PART INNER JOIN
                          (SELECT     PART_ID, SUM(QTY) AS TotQtyFromLoc
                            FROM          PART_LOCATION
                            GROUP BY PART_ID) AS PL ON PART.ID = PL.PART_ID AND PART.QTY_ON_HAND <> PL.TotQtyFromLoc
ORDER BY Part

            ")).Value

            oAudit2.EXPLANATION = New XElement("s", New XCData("This audit finds discrepancies between the Total Qty on Hand for a given part and the sum of the Qty on Hand for all Locations.")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit2)


            Dim oAudit3 As DsAuditPlus.AUDITSRow

            oAudit3 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

            oAudit3.AUDIT_NO = 3
            oAudit3.AUDIT_NAME = "Negative Location"
            ' Lists every location row with a quantity below zero, joined to its part for the
            ' description and stock unit.
            oAudit3.AUDIT_QUERY = New XElement("s", New XCData("

SELECT     PART.ID AS Part, PART.DESCRIPTION AS Description, PART.STOCK_UM AS UoM, PART_LOCATION.WAREHOUSE_ID AS Whs, PART_LOCATION.LOCATION_ID AS Loc,
                      PART_LOCATION.QTY AS Qty
FROM         PART_LOCATION INNER JOIN
                      PART ON PART_LOCATION.PART_ID = PART.ID
WHERE     (PART_LOCATION.QTY < 0)
ORDER BY Part, Whs, Loc

 ")).Value


            oAudit3.EXPLANATION = New XElement("s", New XCData("Negative quantities on hand create costing issues and should be corrected immediately. This audit identifies which Part-ID’s have negative quantities on hand at the location level.")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit3)


            Dim oAudit4 As DsAuditPlus.AUDITSRow

            oAudit4 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

            oAudit4.AUDIT_NO = 4
            oAudit4.AUDIT_NAME = "Parts without Product Code"
            ' The IS NULL branch is needed because DETAIL_ONLY <> 'Y' is not true for a null value
            ' in SQL, so parts with no flag would otherwise drop out.
            oAudit4.AUDIT_QUERY = New XElement("s", New XCData(" SELECT     ID AS Part, DESCRIPTION AS Description, PURCHASED AS Pur, FABRICATED AS Fab
FROM         PART
WHERE     (PRODUCT_CODE IS NULL) AND (DETAIL_ONLY <> 'Y' OR
                      DETAIL_ONLY IS NULL)
ORDER BY Part ")).Value

            oAudit4.EXPLANATION = New XElement("s", New XCData("Use Product codes to group parts for reporting purposes. Product codes specify which General Ledger accounts should be affected by transactions against a class or group of part IDs. If a Part-ID is not associated to a Product code that is linked to a set of gl codes, then Visual will use the default accounts define under the GL Interface to post the relevant transactions." & vbCrLf & "Parts flagged as Detail Only are not considered in this analysis as they never get a Product Code. ")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit4)


            Dim oAudit5 As DsAuditPlus.AUDITSRow

            oAudit5 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

            oAudit5.AUDIT_NO = 5
            oAudit5.AUDIT_NAME = "Costed Qty Discrepancy"
            ' QTY - COSTED_QTY < 0 selects transactions whose costed quantity exceeds the
            ' quantity; for example, QTY 10 with COSTED_QTY 12 gives -2 and is listed. The nested
            ' CASE turns TYPE and CLASS into a readable transaction type.
            oAudit5.AUDIT_QUERY = New XElement("s", New XCData("     SELECT     TRANSACTION_DATE AS TrxDate, TRANSACTION_ID AS Trx,
                      CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                      ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END AS TrxType, PART_ID AS Part,
                      QTY AS Qty, COSTED_QTY AS CostedQty, WAREHOUSE_ID AS Whs, WORKORDER_BASE_ID AS WO, CUST_ORDER_ID AS CO, PURC_ORDER_ID AS PO,
                      LOCATION_ID AS Loc, DESCRIPTION AS Description
FROM         INVENTORY_TRANS
WHERE     (QTY - COSTED_QTY < 0)         ")).Value


            oAudit5.EXPLANATION = New XElement("s", New XCData("In an Actual Costing System, transactions are costed based on the FIFO criteria. If the sequence of the inventory transactions is disrupted, the costing information could be compromised. This audit identifies the Part-ID’s that present costed quantities discrepancies (Costed Qty is greater than the Transaction Qty).")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit5)

            Dim oAudit6 As DsAuditPlus.AUDITSRow

            oAudit6 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)


            oAudit6.AUDIT_NO = 6
            oAudit6.AUDIT_NAME = "Out Transaction without Distributions"
            ' The right outer join keeps every inventory transaction. The listed rows are those of
            ' TYPE 'O' for which no INV_TRANS_DIST row has a matching OUT_TRANS_ID.
            oAudit6.AUDIT_QUERY = New XElement("s", New XCData("   SELECT     INVENTORY_TRANS.TRANSACTION_ID AS Trx, INVENTORY_TRANS.DESCRIPTION AS [Trx Desc], INVENTORY_TRANS.WORKORDER_BASE_ID AS [WO Base],
                      INVENTORY_TRANS.WORKORDER_LOT_ID AS [WO Lot], INVENTORY_TRANS.WORKORDER_SPLIT_ID AS [WO Split],
                      INVENTORY_TRANS.WORKORDER_SUB_ID AS [WO Sub], INVENTORY_TRANS.CUST_ORDER_ID AS CO, INVENTORY_TRANS.CUST_ORDER_LINE_NO AS [CO Ln],
                      INVENTORY_TRANS.PURC_ORDER_ID AS PO, INVENTORY_TRANS.PURC_ORDER_LINE_NO AS [PO Ln], INVENTORY_TRANS.PART_ID AS Part,
                      INVENTORY_TRANS.TYPE, INVENTORY_TRANS.CLASS, INVENTORY_TRANS.QTY AS Qty, INVENTORY_TRANS.COSTED_QTY AS [Costed Qty],
                      INVENTORY_TRANS.TRANSACTION_DATE AS [Trx Date], INVENTORY_TRANS.ACT_MATERIAL_COST AS Mat, INVENTORY_TRANS.ACT_LABOR_COST AS Lab,
                      INVENTORY_TRANS.ACT_BURDEN_COST AS Bur, INVENTORY_TRANS.ACT_SERVICE_COST AS Serv
FROM         INV_TRANS_DIST RIGHT OUTER JOIN
                      INVENTORY_TRANS ON INV_TRANS_DIST.OUT_TRANS_ID = INVENTORY_TRANS.TRANSACTION_ID
WHERE     (INVENTORY_TRANS.TYPE = 'O') AND (INV_TRANS_DIST.OUT_TRANS_ID IS NULL)           ")).Value

            oAudit6.EXPLANATION = New XElement("s", New XCData("These are transactions that consume inventory but are not assigned to a source FIFO layer.")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit6)


            Dim oAudit7 As DsAuditPlus.AUDITSRow

            oAudit7 = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

            oAudit7.AUDIT_NO = 7
            oAudit7.AUDIT_NAME = "Received Still in Inspection"
            ' Returns receiver lines with a nonzero inspection quantity, joined back through the
            ' order line and order to the vendor. The inner joins drop any receiver line that
            ' lacks one of those rows.
            oAudit7.AUDIT_QUERY = New XElement("s", New XCData("      SELECT     VENDOR.ID AS [Vendor Id], VENDOR.NAME AS [Vendor Name], PURCHASE_ORDER.BUYER AS Buyer, PURCHASE_ORDER.ORDER_DATE AS [PO Date],
                      RECEIVER_LINE.PURC_ORDER_ID AS PO, RECEIVER_LINE.PURC_ORDER_LINE_NO AS [PO Line], RECEIVER_LINE.RECEIVER_ID AS [Receiver Id],
                      RECEIVER_LINE.LINE_NO AS [Rec Line], RECEIVER.RECEIVED_DATE AS [Rcvd Date], RECEIVER_LINE.RECEIVED_QTY AS [Rcvd Qty],
                      RECEIVER_LINE.INSPECT_QTY AS [Qty Still in Inspection], RECEIVER_LINE.WAREHOUSE_ID AS Whse, RECEIVER_LINE.LOCATION_ID AS Loc,
                      RECEIVER_LINE.TRANSACTION_ID AS Trx, RECEIVER.USER_ID AS [User Id], PURC_ORDER_LINE.PART_ID AS [Part Id],
                      PURC_ORDER_LINE.TOTAL_AMT_RECVD AS [Tot Amt Recvd], PURC_ORDER_LINE.TOTAL_AMT_ORDERED AS [Tot Amt Ord]
FROM         VENDOR INNER JOIN
                      PURCHASE_ORDER ON VENDOR.ID = PURCHASE_ORDER.VENDOR_ID INNER JOIN
                      PURC_ORDER_LINE ON PURCHASE_ORDER.ID = PURC_ORDER_LINE.PURC_ORDER_ID INNER JOIN
                      RECEIVER_LINE ON PURC_ORDER_LINE.PURC_ORDER_ID = RECEIVER_LINE.PURC_ORDER_ID AND
                      PURC_ORDER_LINE.LINE_NO = RECEIVER_LINE.PURC_ORDER_LINE_NO INNER JOIN
                      RECEIVER ON RECEIVER_LINE.RECEIVER_ID = RECEIVER.ID
WHERE     (RECEIVER_LINE.INSPECT_QTY <> 0)
ORDER BY [Rcvd Date]        ")).Value

            oAudit7.EXPLANATION = New XElement("s", New XCData("These goods were received and still are in inspection. ")).Value
            Me.DsAuditPlus.AUDITS.Rows.Add(oAudit7)


        Catch ex As Exception
            ' An error here leaves any built-in rows already added in AUDITS.
            MsgBox("Error while loading static queries" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Downloads the package into BDI_AUDITS_CLOUD, then, only if that table has rows, replaces
    ''' AUDITS with a copy of them and writes AUDITS to the XML file. When the table is empty, the
    ''' current definitions and the file stay untouched. Cached results are cleared first in either
    ''' case.
    ''' </summary>
    Private Async Function Task_UPDATE_AUDITS_FROM_THE_CLOUD_Async() As Task

        Try

            oDetailTables.Clear()
            Me.LBL_NOW_DOING.Text = "Please wait while the audits get updated..."

            Await GetAuditsWS()

            If Not Me.DsAuditPlus.BDI_AUDITS_CLOUD.Count = 0 Then
                Me.DsAuditPlus.AUDITS.Clear()
                Me.DsAuditPlus.BDI_AUDITS_CLOUD.DefaultView.Sort = "AUDIT_SEQUENCE ASC"

                Dim oINDEX As Integer
                Dim oDe As DsAuditPlus.AUDITSRow

                For oINDEX = 0 To Me.DsAuditPlus.BDI_AUDITS_CLOUD.Count - 1

                    oDe = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

                    ' AUDIT_NO is narrowed to Short. An Id above 32767 throws here, the catch
                    ' skips WriteXml, and the following LOAD_AUDITS rereads the old file.
                    oDe.AUDIT_NO = CType(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_NO, Short)
                    ' Optional columns are copied only when not DBNull, because reading a null
                    ' column through a typed row property throws.
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("AREA")) Then oDe.AREA = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AREA
                    oDe.AUDIT_NAME = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_NAME
                    oDe.AUDIT_QUERY = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_QUERY
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("EXPLANATION")) Then oDe.EXPLANATION = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).EXPLANATION
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("LAST_UPDATED")) Then oDe.LAST_UPDATED = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).LAST_UPDATED
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("AUDIT_SEQUENCE")) Then oDe.AUDIT_SEQUENCE = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_SEQUENCE

                    Me.DsAuditPlus.AUDITS.Rows.Add(oDe)
                Next

                Me.DsAuditPlus.AUDITS.WriteXml(oAUDITS_FILE_WITH_PATH)
                LBL_NOW_DOING.Text = "All Audits have been updated - " & Now.ToLongDateString() & " - " & Now.ToLongTimeString() & " - Ver (" & Me.AuditsVerNo & ")"
            End If
        Catch ex As Exception
            MsgBox("Error while updating Audits Async from TORSATRA." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "TORSATRA365")
        End Try
    End Function

    ''' <summary>
    ''' Synchronous variant of the copy above that downloads nothing. It copies whatever
    ''' BDI_AUDITS_CLOUD currently holds and leaves AUDITS and the file alone when that table is
    ''' empty.
    ''' </summary>
    Private Sub UPDATE_AUDITS_FROM_THE_CLOUD()
        Try

            oDetailTables.Clear()

            If Not Me.DsAuditPlus.BDI_AUDITS_CLOUD.Count = 0 Then
                Me.DsAuditPlus.AUDITS.Clear()
                Me.DsAuditPlus.BDI_AUDITS_CLOUD.DefaultView.Sort = "AUDIT_SEQUENCE ASC"

                Dim oINDEX As Integer
                Dim oDe As DsAuditPlus.AUDITSRow

                For oINDEX = 0 To Me.DsAuditPlus.BDI_AUDITS_CLOUD.Count - 1

                    oDe = CType(Me.DsAuditPlus.AUDITS.NewRow(), DsAuditPlus.AUDITSRow)

                    oDe.AUDIT_NO = CType(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_NO, Short)
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("AREA")) Then oDe.AREA = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AREA
                    oDe.AUDIT_NAME = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_NAME
                    oDe.AUDIT_QUERY = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_QUERY
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("EXPLANATION")) Then oDe.EXPLANATION = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).EXPLANATION
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("LAST_UPDATED")) Then oDe.LAST_UPDATED = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).LAST_UPDATED
                    If Not IsDBNull(Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX)("AUDIT_SEQUENCE")) Then oDe.AUDIT_SEQUENCE = Me.DsAuditPlus.BDI_AUDITS_CLOUD.Item(oINDEX).AUDIT_SEQUENCE

                    Me.DsAuditPlus.AUDITS.Rows.Add(oDe)
                Next

                Me.DsAuditPlus.AUDITS.WriteXml(oAUDITS_FILE_WITH_PATH)
                LBL_NOW_DOING.Text = "All Audits have been updated - " & Now.ToLongDateString() & " - " & Now.ToLongTimeString()
                LBL_NOW_DOING.Refresh()
                oChiv.TE("Updated Audits definitions")
            End If
        Catch ex As Exception
            MsgBox("Error while updating Audits from TORSATRA." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the latest audit package as JSON and refills BDI_AUDITS_CLOUD with its audits from
    ''' five accepted areas. Network and JSON errors are shown in a message box; a failure before
    ''' the table is cleared leaves its earlier contents for the caller.
    ''' </summary>
    Private Async Function GetAuditsWS() As Task

        Try
            Dim BaseUri = "https://auditpackages.example/api/AuditPackages/GetLastAuditPackage"
            Dim client As New WebClient
            ' ServicePointManager is process-wide, so this TLS 1.2 setting also applies to later
            ' WebClient and HttpWebRequest connections elsewhere in the application.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim oResult As String = Await client.DownloadStringTaskAsync(New Uri(BaseUri))
            Dim results As AuditPackageDTO = JsonConvert.DeserializeObject(Of AuditPackageDTO)(oResult)

            ' A body that deserializes to Nothing gets a placeholder package with one audit whose
            ' Area is "-". That area fails the filter below, so the cloud table ends up cleared
            ' and empty and the caller keeps the existing definitions. AuditsVerNo is left
            ' unchanged in this case.
            If IsNothing(results) Then
                results = New AuditPackageDTO
                Dim ox As New AuditDTO
                ox.Area = "-"
                ox.Name = "Enter Name here"
                ox.Query = ""
                ox.LastModified = Now
                ox.Id = 1
                ox.Sequence = 1
                ox.AuditPackageId = 1
                results.Audits.Add(ox)
            Else
                Me.AuditsVerNo = results.Version_No.ToString()
            End If

            ' An empty audit list exits without clearing BDI_AUDITS_CLOUD, so rows from an earlier
            ' download in this session would still be copied by the caller.
            If results.Audits.Count = 0 Then
                Exit Function
            Else
                DsAuditPlus.BDI_AUDITS_CLOUD.Clear()

                ' Only audits whose Area equals one of these five names are kept; any other area
                ' is dropped without notice.
                Dim queryResults = From oAudit In results.Audits
                                   Where oAudit.Area = "Costing" Or oAudit.Area = "Finance" Or oAudit.Area = "Manufacturing" Or oAudit.Area = "Purchasing" Or oAudit.Area = "System"

                For Each Audit In queryResults
                    Dim oDRow As DsAuditPlus.BDI_AUDITS_CLOUDRow = CType(DsAuditPlus.BDI_AUDITS_CLOUD.NewRow, DsAuditPlus.BDI_AUDITS_CLOUDRow)

                    oDRow.AREA = Audit.Area
                    oDRow.AUDIT_NAME = Audit.Name
                    oDRow.AUDIT_QUERY = Audit.Query
                    oDRow.AUDIT_SEQUENCE = Audit.Sequence
                    oDRow.EXPLANATION = Audit.Explanation
                    oDRow.LAST_UPDATED = Audit.LastModified
                    oDRow.AUDIT_NO = Audit.Id
                    DsAuditPlus.BDI_AUDITS_CLOUD.Rows.Add(oDRow)

                Next

            End If

        Catch ex As Exception
            MsgBox("Error while refreshing audits (ws)." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Function

    ''' <summary>
    ''' Runs one audit's SQL against the selected database into that audit's cached table, records
    ''' the row count on the audit row, and shows the table in the results grid. Everything runs
    ''' synchronously on the UI thread, so the form waits until Fill returns.
    ''' </summary>
    Private Sub EXECUTE_AUDIT(oAuditName As String, oQuery As String)

        Dim oDataTAble As DataTable
        Dim oTableName As String

        Try
            LBL_NOW_DOING.Text = "Executing Audit " & oAuditName
            LBL_NOW_DOING.Refresh()

            oTableName = "dt_" & oAuditName

            ' Rerunning an audit reuses its cached table. Clear removes the rows but keeps the
            ' columns, and Fill then adds rows to that schema, appending any new columns the query
            ' returns.
            If oDetailTables.Exists(Function(x) x.TableName = oTableName) Then
                oDataTAble = oDetailTables.Find(Function(x) x.TableName = oTableName)
                oDataTAble.Clear()

            Else

                oDataTAble = New DataTable
                oDataTAble.TableName = oTableName

                oDetailTables.Add(oDataTAble)
            End If


            ' With CaseSensitive off, string comparisons within this table, such as Select and
            ' RowFilter, ignore case.
            oDataTAble.CaseSensitive = False

            Dim oSQLConn As New Data.SqlClient.SqlConnection
            Try
                oSQLConn.ConnectionString = Me.oCSTRING_SYSADM
                oSQLConn.Open()

                Dim Sdap As New SqlClient.SqlDataAdapter(oQuery, oSQLConn)
                Sdap.Fill(oDataTAble)


                oSQLConn.Close()
            Finally
                ' Dispose in Finally releases the connection even when Open or Fill throws; the
                ' outer catch then reports the error.
                oSQLConn.Dispose()
            End Try
            oSQLConn = Nothing

            ' The audit row is found by name through a filtered view, with single quotes doubled
            ' for the filter syntax; for example, Parts' Costs becomes AUDIT_NAME ='Parts''
            ' Costs'.
            Dim oDV As New DataView(Me.DsAuditPlus.AUDITS) With {
                    .RowFilter = "AUDIT_NAME ='" & oAuditName.Replace("'", "''") & "'"
                }

            ' Only the first matching row gets TOT_REC_RETURNED when names repeat. If no row
            ' matches, the index error is caught below after the data was fetched but before it is
            ' shown.
            oDV.Item(0)("TOT_REC_RETURNED") = oDataTAble.Rows.Count

            LBL_NOW_DOING.Text = ""
            LBL_NOW_DOING.Refresh()

            DGV_RESULTS.DataSource = oDataTAble
            DGV_RESULTS.Text = oAuditName & " (" & DGV_RESULTS.Rows.FilteredInNonGroupByRowCount & ")"
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True)
            InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)

            UpdateGridRowCountLabelAction()


            If MODULE_18_ACTIVE Then
                oChiv.TE("Ran Audit: " & oAuditName & " R= " & oDataTAble.Rows.Count)
            End If

        Catch ex As Exception
            MsgBox("Error while executing Audit " & oAuditName & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs every flagged audit in AUDIT_NO order. EXECUTE_AUDIT catches its own errors, so one
    ''' failing query does not stop the rest, and the results grid ends up showing the last audit
    ''' run.
    ''' </summary>
    Private Sub RUN_ALL_AUDITS()

        Try
            ' IsFLAG_MASS_RUNNull is tested first because reading a null flag through the typed
            ' property throws. The query is deferred, so Count and each indexed access evaluate it
            ' again; EXECUTE_AUDIT only writes TOT_REC_RETURNED, which does not change which rows
            ' match.
            Dim oAUDITS = From A In DsAuditPlus.AUDITS
                          Where Not A.IsFLAG_MASS_RUNNull AndAlso A.FLAG_MASS_RUN
                          Select A.AUDIT_NAME, A.AUDIT_QUERY, A.AUDIT_NO
                          Order By AUDIT_NO

            If oAUDITS.Count > 0 Then

                Dim oINDEX As Integer
                For oINDEX = 0 To oAUDITS.Count - 1

                    EXECUTE_AUDIT(oAUDITS(oINDEX).AUDIT_NAME, oAUDITS(oINDEX).AUDIT_QUERY)

                Next
            End If
        Catch ex As Exception
            MsgBox("Error while running flagged Audits" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a form from a separately deployed assembly through reflection, or brings an already
    ''' open instance to the front. The form type needs a constructor taking this form as its single
    ''' argument; otherwise CreateInstance throws and the outer catch reports it.
    ''' </summary>
    Private Sub LoadAiWizardForBdiAudits()
        Try


            Dim formTypeName As String = "TORSATRAStdModAI.UI.FVirtualAssistantUi"

            ' Check if the form is already open
            For Each form As Form In Application.OpenForms
                ' Matching is by full type name, so only an instance of that exact type counts as
                ' already open.
                If form.GetType().FullName = formTypeName Then
                    form.BringToFront()
                    Exit Sub
                End If
            Next

            ' Prepare the full path of the assembly
            Dim assemblyPath As String = IO.Path.Combine(BMScommon.TorsatraSharedData.StandardModulesFolder, "TORSATRAStdModAI.dll")
            Dim oAssembly As Assembly = Nothing

            ' Check if the assembly file exists
            If IO.File.Exists(assemblyPath) Then
                Try
                    ' Load the assembly
                    oAssembly = Assembly.Load(IO.File.ReadAllBytes(assemblyPath))
                Catch ex As Exception
                    MessageBox.Show("Failed to load AI Wizard. " & ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub ' Exit the method in case of error
                End Try
            Else
                MessageBox.Show("AI Wizard not found in: " & assemblyPath, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Get the main form type from the assembly
            Dim frmType As Type = oAssembly.GetType(formTypeName)
            If frmType IsNot Nothing Then
                ' Create and show the form
                Dim frm As Form = CType(Activator.CreateInstance(frmType, New Object() {Me}), Form)

                If BMScommon.TorsatraSharedData.iChiv IsNot Nothing Then
                    BMScommon.TorsatraSharedData.iChiv.TE("Open Ai Wizard for BDI Audits")
                End If

                frm.Show()
            Else
                MessageBox.Show("Main Form type not found in the AI Wizard assembly.", "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            MessageBox.Show("Uh-oh, something went wrong while opening Wizard for Month-End" & vbCrLf & ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        'The new way of exporting to excel the Ultragrid
        InfraWinHelper.ExcelExporterCommon(DGV_RESULTS, "", False, False)

    End Sub

    ''' <summary>
    ''' Process.Start passes the address to the system's default handler; any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)

        Try
            System.Diagnostics.Process.Start("https://requests.example/requests/addrequest")

        Catch ex As Exception
        End Try

    End Sub


    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' The results grid is stored in the shared PUBLIC_GENERIC_DGV before the preview
            ' opens.
            PUBLIC_GENERIC_DGV = DGV_RESULTS
            PUBLIC_GENERIC_DGV.PrintPreview()

        Catch ex As Exception
            MsgBox("Error while printing results" & vbCrLf & ex.Message)
        End Try


    End Sub

    Private Sub Btn_Run_All_Flagged_Click(sender As Object, e As EventArgs) Handles Btn_Run_All_Flagged.Click
        RUN_ALL_AUDITS()

    End Sub

    ''' <summary>
    ''' Forces a download whatever the file's age, then reloads. The confirmation appears even when
    ''' the download failed, because both steps report and swallow their own errors.
    ''' </summary>
    Private Async Function BtnUpdateAudits_ClickAsync(sender As Object, e As EventArgs) As Task Handles BtnUpdateAudits.Click

        Await Task_UPDATE_AUDITS_FROM_THE_CLOUD_Async()

        LOAD_AUDITS()
        MsgBox("All Audits have been updated.", MsgBoxStyle.Information, "TORSATRA365")

    End Function

    Private Sub BtnPrintAuditList_Click(sender As Object, e As EventArgs) Handles BtnPrintAuditList.Click
        Try
            ' The audits grid, rather than the results, is stored in the shared PUBLIC_GENERIC_DGV
            ' before the preview opens.
            PUBLIC_GENERIC_DGV = DGV_AUDITS
            PUBLIC_GENERIC_DGV.PrintPreview()

        Catch ex As Exception
            MsgBox("Error while printing Audit List" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtnAiWizard_Click(sender As Object, e As EventArgs) Handles BtnAiWizard.Click
        LoadAiWizardForBdiAudits()
    End Sub

    ''' <summary>
    ''' Returns the cached table with the given name, for example "dt_Negative Location", or Nothing
    ''' when that audit has not run since the cache was last cleared.
    ''' </summary>
    Private Function F_DETAILS_TABLE(oTableName As String) As DataTable


        F_DETAILS_TABLE = (From oTtable In oDetailTables
                           Where oTtable.TableName = oTableName).Select(Function(oTtable) oTtable).FirstOrDefault

    End Function

End Class
