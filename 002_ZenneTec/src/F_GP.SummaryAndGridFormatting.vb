' Saves the gross-profit dataset to the data-warehouse table TORSATRA_GROSS_PROFIT on a background
' worker, and loads a per-period summary of that table into DsGP.DW_GROSS_PROFIT_SUMMARY on a
' second worker while a modal progress form is shown. The summary path runs in this order:
' RefreshGpSummary starts the worker, GetSummaryDataFromDb fills the table,
' GetSitesForGPSummaryRow may add site lists, and the completion handler closes the progress form
' and redraws the grid. It also filters the detail grids by the selected customer order, opens the
' pivot smart-view dialog, and lays out extra query columns in a details grid.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports BMScommon
Imports BravoBex.Settings_eBoard
Imports TorroRo
Imports Infragistics.Win.UltraWinGrid

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form

#Region "Infra Grid: Common Filtering"
#End Region

#Region "Summary"

    ''' <summary>
    ''' Runs on the BGW_SAVE worker thread. It first makes sure the GP_VERSION column exists, then
    ''' back-fills unit cost and price on older rows, and only then inserts the dataset's rows. The
    ''' order matters because the back-fill writes GP_VERSION.
    ''' </summary>
    Private Sub BGW_SAVE_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW_SAVE.DoWork
        Try
            BGW_SAVE.ReportProgress(0, "Saving to Data-Warehouse. " & vbNewLine & "Please wait...")
            ' Adds GP_VERSION only when INFORMATION_SCHEMA does not already list it, so running
            ' this on every save is harmless.
            Dim oSqlXmlDataXCDATA As String = New XCData(
                vbLf &
                "IF NOT EXISTS (" & vbLf _
                & "    SELECT *" & vbLf _
                & "    FROM INFORMATION_SCHEMA.COLUMNS" & vbLf _
                & "    WHERE TABLE_NAME = 'TORSATRA_GROSS_PROFIT'" & vbLf _
                & "        AND COLUMN_NAME = 'GP_VERSION'" & vbLf _
                & ")" & vbLf _
                & "BEGIN" & vbLf _
                & "    ALTER TABLE TORSATRA_GROSS_PROFIT" & vbLf _
                & "    ADD GP_VERSION SMALLINT;" & vbLf _
                & "END; " & vbLf).Value

            ' Unit values come from totals divided by QTY, with 0 when QTY is 0. For example, COST
            ' 120 and QTY 4 give a unit cost of 30. Setting GP_VERSION to 3 takes the row out of
            ' the WHERE filter, so each row is back-filled only once.
            Dim oSqlForUpdateXcData As String = New XCData(
                vbLf & vbLf & vbLf &
                "UPDATE       TORSATRA_GROSS_PROFIT" & vbLf _
                & "SET                PART_UNIT_COST_REF = CASE WHEN QTY <> 0 THEN COST / QTY ELSE 0 END, PART_UNIT_PRICE_REF = CASE WHEN QTY <> 0 THEN SALES_AMOUNT / QTY ELSE 0 END, GP_VERSION = 3" & vbLf _
                & "WHERE        (GP_VERSION IS NULL)" & vbLf & vbLf).Value

            Dim oUpdateCount As Integer = 0
            Dim oSQLCmd As New SqlCommand With {.CommandText = oSqlXmlDataXCDATA}
            SqlScriptsExecutor.GenericExecuteNonQuerySql(oSQLCmd, CstringSysadm_DW, 600)
            oSQLCmd.CommandText = oSqlForUpdateXcData
            ' The same command object is reused with new text, and the affected-row count is kept
            ' for the log entry.
            oUpdateCount = SqlScriptsExecutor.GenericExecuteNonQuerySql(oSQLCmd, CstringSysadm_DW, 600)
            If oUpdateCount > 0 Then
                oChiv.TE("Updated " & oUpdateCount & " Unit Cost and Prices in the GP Table")

            End If
            Dim oTotalrecordsSaved As Integer = InsertNewRecordsInDWDynamically()
            BGW_SAVE.ReportProgress(100, "Total number of records saved: " & oTotalrecordsSaved)
            ' Pauses 1.8 seconds while the final progress message is shown, before the worker
            ' completes.
            Threading.Thread.Sleep(1800)
        Catch ex As Exception
            MsgBox("Error while saving to data-warehouse " & vbNewLine &
                   ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BGW_SAVE_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_SAVE.ProgressChanged
        m_Progress.SHOW_PROGRESS(e.UserState.ToString(), e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Closes the progress form that BGW_SAVE reports into, on every completion path, including
    ''' cancellation.
    ''' </summary>
    Private Sub BGW_SAVE_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_SAVE.RunWorkerCompleted
        m_Progress.Close()

        If e.Cancelled = True Then
            MsgBox("Process cancelled by user", vbInformation, "TORSATRA365")
        End If
    End Sub

    ''' <summary>
    ''' Pushes the pending rows of the dataset's TORSATRA_GROSS_PROFIT table to the warehouse and
    ''' returns the adapter's count of affected rows, or 0 after showing an error.
    ''' </summary>
    Private Function InsertNewRecordsInDWDynamically() As Integer
        Try
            Dim oUpdatedRecords As Integer = 0
            Using oSqlC As New SqlConnection(CstringSysadm_DW)
                Dim oSqlDA As New SqlDataAdapter
                ' A batch size of 1 sends each row as its own command rather than grouping rows
                ' into batches.
                oSqlDA.UpdateBatchSize = 1
                ' The TOP 1 select is used only so the command builder can read the table schema
                ' and generate the insert, update and delete commands.
                oSqlDA.SelectCommand = New SqlCommand("SELECT TOP 1 * FROM [TORSATRA_GROSS_PROFIT] ", oSqlC)
                Dim cb As New SqlCommandBuilder(oSqlDA)
                oSqlC.Open()
                cb.GetUpdateCommand()
                ' DataAdapter.Update acts on each row by its RowState, so only added, changed or
                ' deleted rows reach the database.
                oUpdatedRecords = oSqlDA.Update(DsGP, "TORSATRA_GROSS_PROFIT")
                Return oUpdatedRecords

            End Using

        Catch ex As Exception
            Dim oExMsg As String
            ' The adapter raises this message when a warehouse column has no matching DataColumn
            ' in the dataset, so the user is told which columns to remove.
            If ex.Message.StartsWith("Missing the DataColumn") Then
                oExMsg = "It seems that some columns exist in the data-warehouse but are no longer required. " & vbNewLine _
                       & "Please review the error details and manually remove the correspondent columns from the ‘TORSATRA_GROSS_PROFIT’ table within the data-warehouse. " & vbNewLine _
                       & ex.Message
            Else
                oExMsg = ex.Message
            End If
            MsgBox("Error while saving records to the Data-warehouse " & vbNewLine & oExMsg, MsgBoxStyle.Critical, "TORSATRA365")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' oDB is passed to the query as a LIKE pattern, so it may hold wildcards to cover several
    ''' databases. The summary table is cleared and grid painting is suspended here; EndUpdate
    ''' happens in BgwSummary_RunWorkerCompleted.
    ''' </summary>
    Private Sub RefreshGpSummary(oDB As String)
        Try
            If oControlsLoaded = False Then Exit Sub
            DsGP.DW_GROSS_PROFIT_SUMMARY.Clear()
            DGV_DW_GP_SUMMARY.BeginUpdate()
            ' The worker starts before the progress form exists. The completion handler runs on
            ' the UI thread and cannot run until ShowDialog pumps messages, and it is what closes
            ' this modal form.
            BgwSummary.RunWorkerAsync(oDB)
            m_Progress = New FProgress
            m_Progress.ShowDialog()
        Catch ex As Exception
            MsgBox("Error while refreshing summary..." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the worker thread. The summary rows must be filled first, because the site lookup
    ''' loops over them.
    ''' </summary>
    Private Sub BgwSummary_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwSummary.DoWork
        GetSummaryDataFromDb(e.Argument.ToString())

        ' Site lists are filled only from DbVersion 709 on, with one query per summary row.
        If oVisualInfoAllApps.DbVersion >= 709 Then
            For Each r As DsGP.DW_GROSS_PROFIT_SUMMARYRow In DsGP.DW_GROSS_PROFIT_SUMMARY.Rows
                GetSitesForGPSummaryRow(r)
            Next
        End If
    End Sub

    ''' <summary>
    ''' EndUpdate runs before any worker error is rethrown, so the grid's painting is resumed even
    ''' when loading failed. The rethrown worker exception then goes to the catch below, which shows
    ''' it and logs it.
    ''' </summary>
    Private Sub BgwSummary_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwSummary.RunWorkerCompleted
        Try
            m_Progress.Opacity = 0
            m_Progress.Close()
            m_Progress = Nothing
            DGV_DW_GP_SUMMARY.EndUpdate()
            If e.Error IsNot Nothing Then Throw e.Error
            ' Bar indicators and the row-count label are refreshed only after the data has loaded
            ' without error.
            REFRESH_GRID_BAR_INDICATORS(DGV_DW_GP_SUMMARY, "GP_Percent")
            UpdateGridRowCountLabelAction_GpSummary()
            oChiv.TE("Refreshed GP Summary - Periods: " & DsGP.DW_GROSS_PROFIT_SUMMARY.Count)
        Catch ex As Exception
            Dim oErrorMsg = "Error while refreshing GP Summary." & vbNewLine & ex.Message
            If ex.InnerException IsNot Nothing Then
                oErrorMsg = oErrorMsg + ": " + ex.InnerException.Message
            End If

            MsgBox(oErrorMsg, MsgBoxStyle.Information, "TORSATRA365")
            oChiv.TE(oErrorMsg)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one of two grouped queries, depending on ChkConsolidateSites. When unchecked, SITE_ID
    ''' is part of the grouping, so each period gets one row per site. When checked, sites are
    ''' merged into one row per DB, currency and period.
    ''' </summary>
    Private Sub GetSummaryDataFromDb(oDB As String)
        BgwSummary.ReportProgress(0, "Please wait...")
        Dim oXmlSqlForSumDT_xcData As String
        Dim oXmlSqlForSumDT As XElement


        If ChkConsolidateSites.Checked = False Then ' make the query to include sites or not
            ' GP_Percent is gross profit over sales, times 100. For example, Sales 200 and
            ' TotalCost 150 give GP 50 and GP_Percent 25. When sales total 0, the CASE returns 0
            ' instead of dividing by zero.
            oXmlSqlForSumDT = <s>
                                  <![CDATA[

SELECT        DB, CURRENCY_ID, PERIOD, COUNT(ROW_ID) AS NumberOfRecords, SUM(SALES_AMOUNT) AS Sales, SUM(COST) AS TotalCost, SUM(SALES_AMOUNT) - SUM(COST) AS GP, CASE WHEN SUM(SALES_AMOUNT)
                         <> 0 THEN (SUM(SALES_AMOUNT) - SUM(COST)) / SUM(SALES_AMOUNT) * 100 ELSE 0 END AS GP_Percent, SITE_ID
FROM            TORSATRA_GROSS_PROFIT
GROUP BY DB, CURRENCY_ID, PERIOD, SITE_ID
HAVING        (DB LIKE @oDB)
ORDER BY DB, CURRENCY_ID, PERIOD

             ]]>
                              </s>
            oXmlSqlForSumDT_xcData = oXmlSqlForSumDT.Value

        Else
            oXmlSqlForSumDT = <s>
                                  <![CDATA[

           SELECT        DB, CURRENCY_ID, PERIOD, COUNT(ROW_ID) AS NumberOfRecords, SUM(SALES_AMOUNT) AS Sales, SUM(COST) AS TotalCost, SUM(SALES_AMOUNT)
                         - SUM(COST) AS GP, CASE WHEN SUM(SALES_AMOUNT) <> 0 THEN (SUM(SALES_AMOUNT) - SUM(COST)) / SUM(SALES_AMOUNT) *100
                         ELSE 0 END AS GP_Percent
FROM            TORSATRA_GROSS_PROFIT
GROUP BY DB, CURRENCY_ID, PERIOD
HAVING        (DB LIKE @oDB)
ORDER BY DB, CURRENCY_ID, PERIOD

             ]]>
                              </s>
            oXmlSqlForSumDT_xcData = oXmlSqlForSumDT.Value
        End If

        If ChkLoadDataInDescOrder.Checked Then
            ' DESC is appended after the ORDER BY list, so it reverses only PERIOD; DB and
            ' CURRENCY_ID stay ascending.
            oXmlSqlForSumDT_xcData = oXmlSqlForSumDT_xcData & " DESC"
        End If

        Using oSqlC As New SqlConnection(CstringSysadm_DW)
            ' The command timeout is 1200 seconds because the query aggregates the whole table.
            Using oSqlCmd As New SqlCommand(oXmlSqlForSumDT_xcData, oSqlC) With {.CommandTimeout = 1200}
                oSqlCmd.Parameters.Add("@oDB", SqlDbType.VarChar)
                oSqlCmd.Parameters("@oDB").Value = oDB
                Using oDa As New SqlDataAdapter(oSqlCmd)
                    oDa.Fill(DsGP.DW_GROSS_PROFIT_SUMMARY)
                End Using
            End Using
        End Using
        System.Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Runs once per summary row, so the number of queries grows with the number of periods. A
    ''' failure shows a message but does not stop the loop that calls this.
    ''' </summary>
    Private Sub GetSitesForGPSummaryRow(r As DsGP.DW_GROSS_PROFIT_SUMMARYRow)
        Try
            ' FOR XML PATH('') joins the distinct sites into one string with a trailing separator.
            ' For example, sites S1 and S2 give "S1, S2, ". XML special characters in a site id
            ' come back escaped, for example "&" as "&amp;".
            Dim oXmlSqlForSumDT As XElement = <s>
                                                  <![CDATA[

SELECT DISTINCT            (
SELECT        SITE_ID + ', ' AS [text()]
FROM            TORSATRA_GROSS_PROFIT
WHERE        (DB = @DB) AND (PERIOD = @PERIOD) AND (CURRENCY_ID = @CURRENCY_ID)
GROUP BY SITE_ID + ', ' FOR XML PATH('')
						   ) as Z

 ]]>
                                              </s>
            Dim oXmlSqlForSumDT_xcData As String
            oXmlSqlForSumDT_xcData = oXmlSqlForSumDT.Value

            Dim xcmd As New SqlCommand
            xcmd.CommandText = oXmlSqlForSumDT_xcData
            xcmd.Parameters.Add("@DB", SqlDbType.VarChar)
            xcmd.Parameters.Add("@PERIOD", SqlDbType.DateTime)
            xcmd.Parameters.Add("@CURRENCY_ID", SqlDbType.VarChar)

            ' The filter uses the summary row's DB, PERIOD and CURRENCY_ID, so a consolidated row
            ' collects every site of that period and currency.
            xcmd.Parameters("@DB").Value = r.DB
            xcmd.Parameters("@PERIOD").Value = r.PERIOD
            xcmd.Parameters("@CURRENCY_ID").Value = r.CURRENCY_ID

            r.SITES = SqlScriptsExecutor.GenericExecuteScalarSql(xcmd, CstringSysadm_DW, 600)

        Catch ex As Exception
            MsgBox("Error while getting sites for GP summary " & vbNewLine &
                   ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub REFRESH_CHAR_REPORT(oParameter1 As String)
    End Sub

#End Region

#Region "Apppearance"

#End Region

#Region "Details"

    ''' <summary>
    ''' Both detail grids' filters are cleared on every call, so the previous order's filter never
    ''' stacks with the new one. When the checkbox is off, or no row is active, the grids are simply
    ''' left unfiltered.
    ''' </summary>
    Private Sub APPLY_FILTER_BY_CO()
        Try
            DGV_GP2.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            If CHK_FILTER_SELECTED_CO.Checked AndAlso Not IsNothing(DGV_GP1.ActiveRow) Then
                Dim oSoId As String = DGV_GP1.ActiveRow.Cells("CUST_ORDER_ID").Value
                Dim oSoLine As Integer = DGV_GP1.ActiveRow.Cells("CUST_ORDER_LINE_NO").Value

                ' The same customer-order filter goes on both grids so that they show matching
                ' rows.
                DGV_GP2.DisplayLayout.Bands(0).ColumnFilters("CUST_ORDER_ID").FilterConditions.Add(FilterComparisionOperator.Like, oSoId)
                DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0).ColumnFilters("CUST_ORDER_ID").FilterConditions.Add(FilterComparisionOperator.Like, oSoId)
                UpdateGridRowCountLabelAction_GpDetails()

            End If
            ' The label counts rows that pass the filters and are not group-by rows, and it is
            ' refreshed whether or not a filter was applied.
            LBL_DGV_GP2_ROWS.Text = "Revenue items: " & DGV_GP2.Rows.FilteredInNonGroupByRowCount
            LBL_DGV_GP2_ROWS.Refresh()
        Catch ex As Exception
            MsgBox("Error while applying filter by Customer Order..." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "Pivot Table"

    ''' <summary>
    ''' Opens the smart-view dialog in load mode on the pivot grid; the dialog itself applies the
    ''' chosen view to that control.
    ''' </summary>
    Private Sub LOAD_SMART_VIEW()
        Try
            Dim ofrm As New FSmartViewsForXamPivotGrid
            ofrm.oLOAD_or_SAVE = "Load"
            ofrm.oXamPivotGrid = UC_Pivot2.XamPivotGrid1
            ofrm.ShowDialog()
        Catch ex As Exception
            MsgBox("Error while loading Pivot Smart View. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    ''' <summary>
    ''' Same dialog as LOAD_SMART_VIEW, but in save mode, so it stores the pivot grid's current
    ''' layout.
    ''' </summary>
    Private Sub SAVE_SMART_VIEW()
        Try
            Dim ofrm As New FSmartViewsForXamPivotGrid
            ofrm.oLOAD_or_SAVE = "Save"
            ofrm.oXamPivotGrid = UC_Pivot2.XamPivotGrid1
            ofrm.ShowDialog()
        Catch ex As Exception
            MsgBox("Error while saving Pivot Smart View. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

#End Region

#Region "DGV Formatting"

    ''' <summary>
    ''' Lays out the grid columns that come from the extended queries set up for oCallingModule,
    ''' taking the queries in order of StartingColumnPosition. Each query is run only to learn its
    ''' result columns. Styling is applied only to grid columns of the same name, and common grid
    ''' formatting is applied at the end.
    ''' </summary>
    Public Sub FormatGrossProfitDetailsDGV(oCallingModule As BravoBex.Settings_eBoard.AppModule, ByRef dt As DataTable, ByRef oDGV As UltraGrid, Cstring As String)

        Try
            For Each oExtendedQuery In (From s In Module1.AppSettings.ExtendedQueries
                                        Where s.Module = oCallingModule
                                        Order By s.StartingColumnPosition)
                Dim oNewDt As New DataTable
                ' Collects each @name token in the SQL text. A name that appears twice is added
                ' only once, because of the Contains check below.
                Dim oMatches = System.Text.RegularExpressions.Regex.Matches(oExtendedQuery.Query, "\@\w+")
                Dim oParametersFromSql = (From m As System.Text.RegularExpressions.Match In oMatches Select m.Value).ToList
                Using oSqlC As New SqlConnection(Cstring)
                    Dim oSqlCmd As New SqlCommand(oExtendedQuery.Query, oSqlC)
                    For Each oParameter In oParametersFromSql
                        ' A parameter is added only when dt has a column of the same name without
                        ' the @. Its value is DBNull, since only the shape of the result is used
                        ' here.
                        If dt.Columns.Contains(oParameter.Trim().Replace("@", "")) AndAlso Not oSqlCmd.Parameters.Contains(oParameter) Then
                            oSqlCmd.Parameters.AddWithValue(oParameter, DBNull.Value)
                        End If
                    Next

                    Using oDA As New SqlDataAdapter
                        oDA.SelectCommand = oSqlCmd
                        oDA.Fill(oNewDt)
                    End Using
                    oSqlCmd = Nothing
                End Using


                ' Positions are given one after another from the query's starting position. For
                ' example, a start of 5 with result columns A, B and C in the grid gives positions
                ' 5, 6 and 7. A result column missing from the grid is skipped and does not use up
                ' a position.
                Dim i As Integer = oExtendedQuery.StartingColumnPosition
                For Each c As DataColumn In oNewDt.Columns
                    If oDGV.DisplayLayout.Bands(0).Columns.Exists(c.ColumnName) Then
                        oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Header.VisiblePosition = i
                        i = i + 1
                        ' ActivateOnly lets the user select and copy cells but not edit them.
                        ' Multi-line cells and free row sizing let long text show in full.
                        oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).CellActivation = Activation.ActivateOnly
                        oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                        oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).VertScrollBar = True

                        oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).AutoSizeMode = ColumnAutoSizeMode.VisibleRows
                        If String.IsNullOrEmpty(oExtendedQuery.Caption) = False AndAlso oDGV.DisplayLayout.Bands(0).Columns.Exists(c.ColumnName) Then
                            ' The query's caption goes on every column it returns, so a query with
                            ' several columns gives them all the same header.
                            oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Header.Caption = oExtendedQuery.Caption
                        End If
                        If IsNothing(oExtendedQuery.BackGroundColor) = False Then
                            oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).CellAppearance.BackColor = oExtendedQuery.BackGroundColor
                        End If
                        Select Case c.DataType.ToString
                            ' Only integer and decimal columns are right-aligned; other types keep
                            ' the default alignment.
                            Case "System.Integer", "System.Decimal", "System.Int32"
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        End Select
                        If Not oExtendedQuery.IsActive Then
                            ' An inactive query's columns stay in the grid at their positions but
                            ' are hidden.
                            oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Hidden = True
                        End If
                        ' Maps the configured field format to a .NET format string. Formats not
                        ' listed leave the column's Format unchanged.
                        Select Case oExtendedQuery.FieldFormat
                            Case FieldFormat.CurrencyValue_TwoDecimals
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "C2"
                            Case FieldFormat.NumericValue_OneDecimal
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "##,###,####.0"
                            Case FieldFormat.NumericValue_ThreeDecimals
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "##,###,####.000"
                            Case FieldFormat.Integer
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "N0"
                            Case FieldFormat.NumericValue_TwoDecimals
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "##,###,####.00"
                            Case FieldFormat.NumericValue_zeroDecimal
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "N0"
                            Case FieldFormat.percent
                                oDGV.DisplayLayout.Bands(0).Columns(c.ColumnName).Format = "P0"
                            Case Else
                        End Select

                    End If


                Next
                oNewDt = Nothing
            Next
            ' These grid-wide settings run once, after every query's columns have been placed, and
            ' before the common formatting helper.
            oDGV.DisplayLayout.Override.RowSizing = RowSizing.AutoFree
            oDGV.DisplayLayout.AutoFitStyle = AutoFitStyle.None
            InfraWinHelper.Format_DGV_and_Summaries_Common(oDGV, False)
        Catch ex As Exception
            MsgBox("Error while adding formatting the GP details grid.." & vbNewLine _
                   & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

#End Region

End Class
