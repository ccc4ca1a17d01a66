' Loads general ledger data on a background worker and then prepares three Infragistics grids on
' the UI thread. Worker_DoWork fills DsGL from the date, site, entity, currency and account
' filters, then applies any active extended queries for the LEDGER module to the DETAILS table.
' Its completion handler binds the grids, picks SITE_ID or ENTITY_ID by database version, styles
' drill-down document cells, and calls SplitColumnsMainCaller, which runs a second worker that
' splits REFERENCE_OR_DOC into REF_n columns. Both workers share the m_Progress dialog, and
' DETAILS change notifications stay off while a worker writes to the table. Toolbar clicks and
' DOC_ID double-clicks drive refresh, export, print, filter clearing and report drill-down.
Imports System.ComponentModel
Imports BMScommon
Imports BravoBex
Imports TorroRo
Imports TorroRo.LogicExtender
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class FGeneralLedger
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#Region " Class Level Purpose Declarations "

#End Region

#End Region

    Private Sub Worker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Worker.DoWork

        ' A blank account filter is sent as the SQL wildcard % rather than as empty text.
        Dim tempAccountFilter As String
        If String.IsNullOrWhiteSpace(TbAccountFilter.Text) Then
            tempAccountFilter = "%"
        Else
            tempAccountFilter = TbAccountFilter.Text
        End If

        ' Worker is passed in so the processor can report progress, which Worker_ProgressChanged
        ' shows on the shared dialog.
        GeneralLedgerProcessor.Step_0_RefreshAllGeneralLedgerData(CstringSysadmFGeneralLedger, DsGL, DsCombos, DirectCast(CMBO_START_DATE.Value, Date), DirectCast(CMBO_END_DATE.Value, Date), SelectedSitesStringForInClauseSqlGeneralLedger, CMBO_ENTITY.Text, CMBO_CURRENCY.Text, tempAccountFilter, Worker)

        If AppSettings.ExtendedQueries.Count > 0 Then
            ' Only extended queries that are both active and assigned to the LEDGER module are
            ' applied, and they write into the DETAILS table and its grid.
            Dim d1 = AppSettings.ExtendedQueries.Where(Function(x) x.Module = Settings_eBoard.AppModule.LEDGER And x.IsActive = True)
            LogicExtenderHelper.AddInfoWithLogicExtenderCommon(d1, DsGL.DETAILS, DGV_DETAILS_GL, CstringSysadmFGeneralLedger, Worker, Nothing)
        End If

    End Sub
    Private Sub Worker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles Worker.ProgressChanged
        ' Every ReportProgress call must supply a message in UserState, because it is turned into
        ' text here.
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub
    Private Sub Worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        Try

            ' Change notifications are switched back on before the error check, so the binding
            ' sources are not left silent when loading fails.
            ACCOUNT_SUMMARYBindingSource.RaiseListChangedEvents = True
            BATCHESBindingSource.RaiseListChangedEvents = True
            DETAILSBindingSource.RaiseListChangedEvents = True
            ' On failure the dialog is closed and the method returns without binding, styling or
            ' splitting.
            If e.Error IsNot Nothing Then
                m_Progress.Close()
                MsgBox("Error while gathering data " & vbNewLine & e.Error.Message, MsgBoxStyle.Critical, "TORSATRA365")
                Exit Sub
            End If
            DGV_ACCOUNT_SUMMARY.DataBind()
            DGV_BATCHES.DataBind()
            DGV_DETAILS_GL.DataBind()
            ' Version 709 or later shows SITE_ID and hides ENTITY_ID on the details and batches
            ' grids. A value such as 708 does the reverse.
            If oVisualInfoAllApps.DbVersion >= 709 Then
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("ENTITY_ID").Hidden = True

                DGV_BATCHES.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
                DGV_BATCHES.DisplayLayout.Bands(0).Columns("ENTITY_ID").Hidden = True
            Else
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("ENTITY_ID").Hidden = False

                DGV_BATCHES.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                DGV_BATCHES.DisplayLayout.Bands(0).Columns("ENTITY_ID").Hidden = False

            End If
            '---------- add color highlight for predefined types
            If DGV_DETAILS_GL.Rows.Count > 0 Then
                ' One Appearance instance is shared by every styled cell, so changing it later
                ' restyles all of them together.
                Dim oApp As New Infragistics.Win.Appearance
                oApp.ForeColor = Color.Blue
                oApp.FontData.Underline = DefaultableBoolean.True
                oApp.Cursor = Cursors.Hand
                For Each ROW As UltraGridRow In DGV_DETAILS_GL.Rows
                    ' These are the same batch types that DGV_DETAILS_DoubleClickCell accepts, so
                    ' the styled DOC_ID cells are the ones that respond to a double-click.
                    If oDOCS_WITH_DRILLDOWN.Contains(ROW.Cells("BATCH_TYPE").Value) Then
                        ROW.Cells("DOC_ID").Appearance = oApp
                    End If
                Next
            End If

            ' The load dialog closes first because SplitColumnsMainCaller opens a new modal one
            ' and blocks until splitting finishes. Only after that do row counts update and the
            ' cancel message appear.
            m_Progress.Close()
            SplitColumnsMainCaller()
            Me.UpdateRowsCount()

            If e.Cancelled Then
                MsgBox("Process cancelled by user", MsgBoxStyle.Information, "TORSATRA365")
            End If
        Catch ex As Exception
            MsgBox("Error while finishing the data gathering process " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub UpdateRowsCount()
        ' Called after loading and after filters are cleared, so each tab caption follows its
        ' grid's current rows.
        InfraWinHelper.GetDgvRowCount_Common2(UltraTabControl1.Tabs("General Ledger").Text, "General Ledger", DGV_ACCOUNT_SUMMARY, False, False, False)
        InfraWinHelper.GetDgvRowCount_Common2(UltraTabControl1.Tabs("Batches").Text, "Batches", DGV_BATCHES, False, False, False)
        InfraWinHelper.GetDgvRowCount_Common2(UltraTabControl1.Tabs("Details").Text, "Details", DGV_DETAILS_GL, False, False, False)
    End Sub

    ''' <summary>
    ''' With multi-line references on, rows size freely to wrapped text and the grid widens. On a
    ''' 1200-pixel form the grid is 1160 wide here, against 878 when the option is off.
    ''' </summary>
    Private Sub ShowMultiLineRef()
        Try
            If CHK_MULTI_LINE_REF.Checked Then
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("REFERENCE_OR_DOC").CellMultiLine = DefaultableBoolean.True
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Override.RowSizing = RowSizing.AutoFree
                DGV_DETAILS_GL.Width = Me.Width - 40
            Else
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("REFERENCE_OR_DOC").CellMultiLine = DefaultableBoolean.False
                DGV_DETAILS_GL.DisplayLayout.Bands(0).Override.RowSizing = RowSizing.Default
                DGV_DETAILS_GL.Width = Me.Width - 322
            End If

            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Disable_Enable_DrillDownDetails()

        ' Single-band view hides child bands, so account summary rows can no longer be expanded
        ' into their details.
        If CHK_DISABLE_DRILLDOWN_IN_SUMMARY.Checked Then
            DGV_ACCOUNT_SUMMARY.DisplayLayout.ViewStyle = ViewStyle.SingleBand
        Else
            DGV_ACCOUNT_SUMMARY.DisplayLayout.ViewStyle = ViewStyle.MultiBand
        End If

    End Sub


#Region " Splitting columns into 1-9 "

    Private Sub SplitColumnsMainCaller()
        ' DETAILS notifications are turned off before the worker adds columns and values, so the
        ' bound grid is not updated from the worker thread. BGW_SplitColumns_RunWorkerCompleted
        ' turns them back on.
        DETAILSBindingSource.RaiseListChangedEvents = False
        ' The worker starts before the dialog exists. Its progress and completion callbacks are
        ' posted to the UI thread and run only once ShowDialog pumps messages, and by then
        ' m_Progress holds the new dialog.
        BGW_SplitColumns.RunWorkerAsync()
        m_Progress = New FProgress
        m_Progress.ShowDialog()
    End Sub

    Private Sub BGW_SplitColumns_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW_SplitColumns.DoWork
        Try
            SplitColumns()
        Catch ex As Exception
            MsgBox("Error while splitting columns " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub BGW_SplitColumns_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGW_SplitColumns.ProgressChanged
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub
    Private Sub BGW_SplitColumns_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW_SplitColumns.RunWorkerCompleted
        Try
            ' Rebinding after notifications return makes the grid pick up the REF_n columns added
            ' during the split.
            DETAILSBindingSource.RaiseListChangedEvents = True
            DGV_DETAILS_GL.DataBind()
            m_Progress.Close()
            LogicExtenderHelper.Format_DGV_AfterLogicExtender(DGV_DETAILS_GL)
        Catch ex As Exception
            MsgBox("Error after splitting columns " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the BGW_SplitColumns thread, so every grid or checkbox access is marshalled through
    ''' Invoke.
    ''' </summary>
    Private Sub SplitColumns()
        Try

            Dim splitRefs As Boolean
            ' Invoke is synchronous, so splitRefs is set before the split loop reads it. Only
            ' REF_1 to REF_10 that already exist are shown or hidden here.
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                                                                  splitRefs = CHK_SPLIT_REF_INTO_COLUMNS.Checked
                                                                  For iCount = 1 To 10
                                                                      If DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns.Exists("REF_" & iCount) Then
                                                                          DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("REF_" & iCount).Hidden = Not splitRefs
                                                                      End If
                                                                  Next
                                                              End Sub))

            ' This is the last row index. Math.Max keeps the divisor at least 1, so a one-row
            ' table reports 0% instead of dividing by zero. With 201 rows, row 100 reports 50%.
            Dim iCountTotalRows As Integer = DsGL.DETAILS.Rows.Count - 1
            Dim RefCount As Integer
            If splitRefs Then
                For iCount = 0 To DsGL.DETAILS.Rows.Count - 1
                    BGW_SplitColumns.ReportProgress(CInt(iCount * 100 / Math.Max(iCountTotalRows, 1)), "Splitting columns." & vbNewLine & "Please wait...")
                    If DsGL.DETAILS(iCount).IsREFERENCE_OR_DOCNull = False Then

                        ' Splits on line feed only, so "A", LF, "B", LF, "C" fills REF_1 to REF_3.
                        ' A carriage return before a line feed stays at the end of the earlier
                        ' part.
                        Dim arr = DsGL.DETAILS(iCount).REFERENCE_OR_DOC.Split(ControlChars.Lf)

                        For RefCount = 0 To arr.Length - 1
                            ' Columns are created on first need with caption "Ref n", so the
                            ' column count matches the longest reference, and rows with fewer
                            ' lines leave their later REF columns as they were.
                            If DsGL.DETAILS.Columns.Contains("REF_" & RefCount + 1) = False Then
                                DsGL.DETAILS.Columns.Add("REF_" & RefCount + 1, GetType(String))
                                DsGL.DETAILS.Columns("REF_" & RefCount + 1).Caption = "Ref " & RefCount + 1
                            End If
                            DsGL.DETAILS(iCount)("REF_" & RefCount + 1) = arr(RefCount)
                        Next
                    End If
                Next

            End If

            ' Column auto-size is set after the data changes so widths can fit the new REF values
            ' once the grid is rebound.
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                                                                  For Each cl As UltraGridColumn In DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns
                                                                      cl.AutoSizeMode = ColumnAutoSizeMode.AllRowsInBand
                                                                  Next
                                                              End Sub))
        Catch ex As Exception
            MsgBox("Error while splitting columns. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

#End Region

    Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick

        Select Case e.Tool.Key
            Case "Refresh"
                REFRESH_DATA()
            Case "Export to Excel"

                ' Export follows the selected tab's key. Print and Remove Filters below act on
                ' fixed grids whichever tab is open.
                Select Case UltraTabControl1.SelectedTab.Key
                    Case "General Ledger"
                        InfraWinHelper.ExcelExporterCommon(DGV_ACCOUNT_SUMMARY, "", False)
                    Case "Batches"
                        InfraWinHelper.ExcelExporterCommon(DGV_BATCHES, "", False)
                    Case "Details"
                        InfraWinHelper.ExcelExporterCommon(DGV_DETAILS_GL, "", False)
                End Select


            Case "Print"
                Try
                    ' The details grid is stored in the shared PUBLIC_GENERIC_DGV before the
                    ' preview, so the preview always shows the details grid.
                    PUBLIC_GENERIC_DGV = DGV_DETAILS_GL
                    PUBLIC_GENERIC_DGV.PrintPreview()
                Catch ex As Exception
                    MsgBox("Error while generating quick print" & vbNewLine & ex.Message)
                End Try
            Case "Remove Filters"
                DGV_DETAILS_GL.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_BATCHES.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_ACCOUNT_SUMMARY.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

                ' Counts are refreshed because clearing filters changes which rows each grid
                ' shows.
                UpdateRowsCount()

        End Select
    End Sub

    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        ' The reset flag is set first, and the message appears only after Close has run, telling
        ' the user to reopen the window.
        oRESET_GRID_LAYOUTS_FGeneralLedger = True
        Me.Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout... ", MsgBoxStyle.Information, "TORSATRA365")
    End Sub
    Private Sub DGV_DETAILS_DoubleClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles DGV_DETAILS_GL.DoubleClickCell
        Try

            If e.Cell.Column.Key = "DOC_ID" Then

                ' Only DOC_ID cells whose batch type is in oDOCS_WITH_DRILLDOWN open a report.
                ' Other cells ignore the double-click.
                If oDOCS_WITH_DRILLDOWN.Contains(e.Cell.Row.Cells("BATCH_TYPE").Value) Then
                    Dim RPT_PATH As String = ""
                    Dim Doc As String = e.Cell.Row.Cells("DOC_ID").Value
                    Using oForm As New FReportViewer
                        ' "%" is passed as the report's second argument alongside the document id,
                        ' which goes first.
                        Dim NA = "%"
                        ' Each of the four batch types maps to its own RDL file in the shared
                        ' report folder. All four use the same connection and arguments.
                        Select Case e.Cell.Row.Cells("BATCH_TYPE").Value

                            Case "Payable Invoice"
                                RPT_PATH = TorsatraSharedData.RdlFilesFolder & "\API Details.rdl"
                                oForm.RUN_REPORT(CstringSysadmFGeneralLedger, RPT_PATH, Doc, NA, "")
                            Case "Purchasing"
                                RPT_PATH = TorsatraSharedData.RdlFilesFolder & "\PO Details.rdl"
                                oForm.RUN_REPORT(CstringSysadmFGeneralLedger, RPT_PATH, Doc, NA, "")
                            Case "General Journal"
                                RPT_PATH = TorsatraSharedData.RdlFilesFolder & "\GJ Details.rdl"
                                oForm.RUN_REPORT(CstringSysadmFGeneralLedger, RPT_PATH, Doc, NA, "")
                            Case "Receivables"
                                RPT_PATH = TorsatraSharedData.RdlFilesFolder & "\ARI Details.rdl"
                                oForm.RUN_REPORT(CstringSysadmFGeneralLedger, RPT_PATH, Doc, NA, "")

                        End Select

                        ' The viewer is modal, and Using disposes it once the user closes it.
                        oForm.ShowDialog()
                    End Using
                End If

            End If
        Catch ex As Exception
            ' Inner exception text is added because errors raised while running the report can
            ' hide the cause there.
            MsgBox("Error while opening details form" & vbNewLine & ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
        End Try
    End Sub


End Class
