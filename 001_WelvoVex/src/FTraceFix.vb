''' <summary>
''' A maximized form that lists trace tests for a chosen database in a summary grid and shows each
''' test's result rows in a details grid. Choosing a database rebuilds the shared connection string
''' and binds a new TraceTests list to the summary grid. Activating a summary row shows that test's
''' explanation and stored results, while its Run button reruns the test first. Clicking a PART_ID
''' cell in the details passes the part and the connection string to an FTraceDetails window,
''' reusing one that is already open, and both grids can be exported to Excel.
''' </summary>
Public Class FTraceFix

    Private Sub FTraceFix_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        oChiv.TE("Open Trace Fix")
    End Sub

    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        ' Every change of database rebuilds the connection string and rebinds the summary grid to
        ' a new test list, so results shown for the previous database are replaced.
        Starting()
    End Sub

    'Summary grid
    Private Sub DGV_SUMMARY_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DGV_TRACE_FIX_SUMMARY.InitializeLayout
        ' Runs when the grid gets its layout after binding; the hidden columns stay on the bound
        ' TraceTest objects but are not shown.
        Try
            For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns
                If oColumn.Key = "Query" Or oColumn.Key = "CString" Or oColumn.Key = "DetailsResultsTable" Or oColumn.Key = "FixSQLStatement" Or oColumn.Key = "FixExplanation" Then
                    oColumn.Hidden = True
                End If
                If oColumn.Key = "TestNumber" Then
                    oColumn.Header.Caption = "Test #"
                End If
                If oColumn.Key = "Name" Then
                    oColumn.Header.Caption = "Test Name"
                End If
            Next

            'add a column with buttons to initiate the query
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns.Add("btnRunQuery", "Run")
            ' The Run column is unbound and added after the bound columns; its key "btnRunQuery"
            ' is the one matched in DGV_SUMMARY_ClickCellButton.
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").DefaultCellValue = ""
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").NullText = ""
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").MinWidth = 55
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").MaxWidth = 55
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").CellButtonAppearance.Image = My.Resources.run
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").CellButtonAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnRunQuery").CellAppearance.Cursor = Cursors.Hand

            'add a column with buttons to initiate the fix
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns.Add("btnFix", "Fix")
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").DefaultCellValue = ""
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").NullText = ""
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").MinWidth = 55
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").MaxWidth = 55
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").CellButtonAppearance.Image = My.Resources.User24
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").CellButtonAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").CellAppearance.Cursor = Cursors.Hand
            ' The Fix column is built like Run but left hidden, so users see only the Run button
            ' until it is shown.
            DGV_TRACE_FIX_SUMMARY.DisplayLayout.Bands(0).Columns("btnFix").Hidden = True

        Catch ex As Exception
            ' A failure part way leaves the columns configured so far and is not reported.
            Return
        End Try
    End Sub

    Private Sub DGV_SUMMARY_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_TRACE_FIX_SUMMARY.AfterRowActivate
        Try
            ' With no explanation, the text box is cleared.
            If Not IsNothing(DGV_TRACE_FIX_SUMMARY.ActiveRow.Cells("FixExplanation").Value) Then
                tbExplanation.Text = DGV_TRACE_FIX_SUMMARY.ActiveRow.Cells("FixExplanation").Value
            Else
                tbExplanation.Text = ""
            End If

            ' The details grid binds the row's stored result table directly, so moving between
            ' rows shows the last results without running the test again; the caption joins name
            ' and count, for example "Test name (12)".
            DGV_TRACEFIX_DETAILS.DataSource = TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).DetailsResultsTable
            DGV_TRACEFIX_DETAILS.Text = TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).Name & " (" & TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).RecordsAffected & ")"
            FixDgvDetailsFormatting()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DGV_SUMMARY_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_TRACE_FIX_SUMMARY.ClickCellButton
        Try
            ' The column key picks the action; a click on any other button column only reformats
            ' the details grid.
            Select Case e.Cell.Column.Key
                Case "btnRunQuery"
                    ' RunTest has to finish before the result table and RecordsAffected are read
                    ' on the next lines, because both are taken from the same object afterwards.
                    TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).RunTest()
                    DGV_TRACEFIX_DETAILS.DataSource = TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).DetailsResultsTable
                    DGV_TRACEFIX_DETAILS.Text = TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).Name & " (" & TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).RecordsAffected & ")"
                Case "btnFix"
                    ' ApplyFix acts on the active row's test; the details grid is not rebound
                    ' here, so it keeps the rows from the last run.
                    TryCast(DGV_TRACE_FIX_SUMMARY.ActiveRow.ListObject, TraceTest).ApplyFix()
            End Select
            ' Formatting is applied after every button click because rebinding the details grid
            ' can replace its columns and drop their appearance settings.
            FixDgvDetailsFormatting()
        Catch ex As Exception
            MsgBox("Error while clicking button on Summary grid. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    'Details grid
    Private Sub DGV_DETAILS_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_TRACEFIX_DETAILS.AfterRowFilterChanged
        ' After filtering, the caption is replaced by the count of visible non-group rows, so the
        ' test name and count set on row activation are no longer shown.
        DGV_TRACEFIX_DETAILS.Text = "Total rows: " & DGV_TRACEFIX_DETAILS.Rows.FilteredInNonGroupByRowCount
    End Sub

    Private Sub DGV_DETAILS_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_TRACEFIX_DETAILS.ClickCell
        Try

            Select Case e.Cell.Column.Key
                Case "PART_ID"

                    ' Open forms are matched by Name; the first FTraceDetails found is updated and
                    ' focused, and the Return keeps a second window from being opened.
                    Dim openForms = Application.OpenForms
                    For Each oForm As Form In openForms
                        If oForm.Name = "FTraceDetails" Then
                            TryCast(oForm, FTraceDetails).UC_PartLoc1.TB_PART_ID.Text = e.Cell.Value
                            TryCast(oForm, FTraceDetails).UC_PartLoc1.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC = oCSTRING_SYSADM_TRACE_FIX
                            TryCast(oForm, FTraceDetails).UC_PartLoc1.REFRESH_ALL_PART_LOC_FOR_SELECTED_PART()
                            TryCast(oForm, FTraceDetails).Focus()
                            Return
                        End If
                    Next

                    ' Reached only when no FTraceDetails window is open; the part id and
                    ' connection string are set before the refresh, which needs both.
                    Dim oFTraceDetails As New FTraceDetails
                    oFTraceDetails.UC_PartLoc1.TB_PART_ID.Text = e.Cell.Value
                    oFTraceDetails.UC_PartLoc1.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC = oCSTRING_SYSADM_TRACE_FIX
                    oFTraceDetails.UC_PartLoc1.REFRESH_ALL_PART_LOC_FOR_SELECTED_PART()
                    oFTraceDetails.Show()

            End Select

        Catch ex As Exception
            MsgBox("Error while gathering trace details." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub Starting()
        ' The string is kept in a shared field because the details click handler hands the same
        ' value to FTraceDetails; the database name comes from the combo text.
        oCSTRING_SYSADM_TRACE_FIX = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20"

        Dim oTraceTests As New TraceTests(oCSTRING_SYSADM_TRACE_FIX)
        DGV_TRACE_FIX_SUMMARY.DataSource = oTraceTests.Tests
        ' Common formatting runs after binding so it sees the columns that the bound tests
        ' produce, then the columns are auto-sized.
        TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_TRACE_FIX_SUMMARY, True)
        DGV_TRACE_FIX_SUMMARY.DisplayLayout.PerformAutoResizeColumns(False, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.None)

    End Sub

    Private Sub FixDgvDetailsFormatting()
        TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_TRACEFIX_DETAILS, True)
        TorroRo.InfraWinHelper.AutoSize_DGV_Common(DGV_TRACEFIX_DETAILS, False)

        ' PART_ID gets a hand cursor and an icon to mark it as clickable, matching the case
        ' handled in DGV_DETAILS_ClickCell; the flag columns are centered.
        For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In DGV_TRACEFIX_DETAILS.DisplayLayout.Bands(0).Columns
            Select Case oColumn.Key
                Case "PART_ID"
                    oColumn.CellAppearance.Cursor = Cursors.Hand
                    oColumn.CellAppearance.Image = My.Resources.info
                Case "APPLY_TO_REC", "APPLY_TO_ISSUE", "Has Trace Profile", "APPLY_TO_ADJ"
                    oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            End Select
        Next
    End Sub

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel_summary.Click
        ' Exports the summary grid as shown; the hidden columns follow the grid's own export
        ' settings.
        TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_TRACE_FIX_SUMMARY, "", False, False)
    End Sub
    Private Sub Btn_export_to_excel_Details_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel_Details.Click
        TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_TRACEFIX_DETAILS, "", False, False)
    End Sub

End Class
