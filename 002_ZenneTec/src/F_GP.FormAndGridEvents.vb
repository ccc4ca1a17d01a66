' Handles the form and grid events of the gross profit screen. On load it builds the
' data-warehouse connection string, decides whether to restore the saved details-grid layout, and
' gives both grids a callback that updates their tab captions. Shown then marks the controls as
' loaded and calls Starting. The InitializeLayout handlers add footer summaries, and the filter
' handlers refresh the row counts. Buttons in the summary grid either reload a stored period into
' the report combos or delete it from the warehouse, and later loads read those combo values.
Imports System.Runtime.InteropServices.ComTypes
Imports FinancialBoard.FinBoardClass
Imports BMScommon
Imports TORSATRAFinHelperCommon
Imports Infragistics.Win
Imports TorroRo
Imports SynoNo
Imports Infragistics.Shared
Imports BrariTra
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports BravoBex
Imports System.ComponentModel
Imports System.Data.Sql
Imports System.Threading
Imports Infragistics.Documents.Excel
Imports QuaveTra
Imports Reveal.Sdk
Imports Infragistics.Win.UltraWinTree
Imports ElmeLia

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form

    Private WithEvents m_Progress As FProgress

    Private Sub F_GP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            oVisualInfoAllApps = New VisualInfoAllApps
            oFinBoardHelper = New FinBoardHelper()
            SelectedSitesList = New List(Of String)

            ' Without the control box the title bar has no close, minimize or maximize buttons.
            Me.ControlBox = False
            Me.MaximizeBox = False
            Me.MinimizeBox = False

            ' The connection uses the SYSADM login, with the password taken from settings, and a
            ' 15-second connect timeout.
            CstringSysadm_DW = "Data Source=" & AppSettings.MainAppSettings.DatawarehouseServerName & ";Initial Catalog=" & AppSettings.MainAppSettings.DatawarehouseDatabaseName & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPasswordDW & ";Connect Timeout=15"

            ' The delete-button column stays visible only when the user name matches SYSADM,
            ' ignoring case, so "sysadm" also sees it.
            If USUARIO.ToUpper <> "SYSADM" Then DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("btnDelete").Hidden = True

            ' When the stored layout version is below the current constant, for example stored 3
            ' against 4, the saved layout is skipped once and the new version is saved. On the
            ' next start the versions match and the layout is restored.
            If My.Settings.GpDetailsGridLayoutVersion < DGV_GROSS_PROFIT_DETAILS_LAYOUT_VERSION Then
                oRESET_GRID_LAYOUTS_GPDetails = True
                My.Settings.GpDetailsGridLayoutVersion = DGV_GROSS_PROFIT_DETAILS_LAYOUT_VERSION
                My.Settings.Save()
            End If

            If Not oRESET_GRID_LAYOUTS_GPDetails Then
                LoadGridLayoutCommon(Me.DGV_GROSS_PROFIT_DETAILS)
            End If
            ' The reset flag is one-shot: it is cleared here whether or not the layout was
            ' skipped.
            oRESET_GRID_LAYOUTS_GPDetails = False

            ' Each grid receives its own row-count method as a delegate.
            Format_DGV_and_Summaries_Common(DGV_DW_GP_SUMMARY, True, AddressOf UpdateGridRowCountLabelAction_GpSummary)
            Format_DGV_and_Summaries_Common(DGV_GROSS_PROFIT_DETAILS, True, AddressOf UpdateGridRowCountLabelAction_GpDetails)
        Catch ex As Exception
            MsgBox("Error while starting Gross Profit module..." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub F_GP_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        DGV_GROSS_PROFIT_DETAILS.TorsatraAddMagicToDgv(Nothing)
        ' Shown fires after Load, once the form is first displayed, so the flag is already true
        ' while Starting runs.
        oControlsLoaded = True
        Starting()
    End Sub

    Private Sub F_GP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only the details grid layout is persisted, matching the LoadGridLayoutCommon call in
        ' Load.
        SaveGridLayoutCommon(DGV_GROSS_PROFIT_DETAILS)
        My.Settings.Save()
    End Sub

    Private Sub DGV_GROSS_PROFIT_DETAILS_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DGV_GROSS_PROFIT_DETAILS.InitializeLayout
        Try
            ' Summaries are cleared first so the handler can run again without adding the same
            ' summary keys twice.
            Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0).Summaries.Clear()

            With DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0)
                .Summaries.Add("TOT_SALES_AMOUNT", SummaryType.Sum, .Columns("SALES_AMOUNT"))
                .Summaries.Add("TOT_COST", SummaryType.Sum, .Columns("COST"))
                .Summaries.Add("TOT_MATERIAL_COST", SummaryType.Sum, .Columns("MATERIAL_COST"))
                .Summaries.Add("TOT_LABOR_COST", SummaryType.Sum, .Columns("LABOR_COST"))
                .Summaries.Add("TOT_BURDEN_COST", SummaryType.Sum, .Columns("BURDEN_COST"))
                .Summaries.Add("TOT_SERVICE_COST", SummaryType.Sum, .Columns("SERVICE_COST"))
                .Summaries.Add("TOT_GP", SummaryType.Sum, .Columns("GP"))

                For Each oSummary In DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0).Summaries
                    oSummary.Appearance.TextHAlign = HAlign.Right
                    ' With this format 1234567.5 shows as 1,234,567.50. The # digits suppress a
                    ' leading zero, so 0.5 shows as .50 and zero as .00.
                    oSummary.DisplayFormat = "{0:###,###,###.00}"
                    oSummary.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                Next
            End With

        Catch ex As Exception
            MsgBox("Error while adding Summaries to GP " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_GROSS_PROFIT_DETAILS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_GROSS_PROFIT_DETAILS.AfterRowFilterChanged
        UpdateGridRowCountLabelAction_GpDetails()
    End Sub

    Private Sub UpdateGridRowCountLabelAction_GpDetails()
        ' The caption counts rows that pass the filter, excluding group-by rows. If the DETAILS
        ' tab does not exist, nothing happens.
        If UltraTabControl1.Tabs.Exists("DETAILS") Then UltraTabControl1.Tabs("DETAILS").Text = "Gross Profit details (" & DGV_GROSS_PROFIT_DETAILS.Rows.FilteredInNonGroupByRowCount & ")"
    End Sub

    Private Sub DGV_DW_GP_SUMMARY_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DGV_DW_GP_SUMMARY.InitializeLayout
        Try
            ' The minimum and maximum of GP_Percent appear in the default footer area of the
            ' summary grid.
            e.Layout.Bands(0).Summaries.Add("oMin", Infragistics.Win.UltraWinGrid.SummaryType.Minimum, e.Layout.Bands(0).Columns("GP_Percent"))
            e.Layout.Bands(0).Summaries("oMin").SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Default

            e.Layout.Bands(0).Summaries.Add("oMax", Infragistics.Win.UltraWinGrid.SummaryType.Maximum, e.Layout.Bands(0).Columns("GP_Percent"))
            e.Layout.Bands(0).Summaries("oMax").SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Default

            e.Layout.Bands(0).Columns("GP_Percent").CellAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Catch ex As Exception
            MsgBox("Error while creating bars for GP summary " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_DW_GP_SUMMARY_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_DW_GP_SUMMARY.AfterRowFilterChanged
        UpdateGridRowCountLabelAction_GpSummary()
    End Sub

    Private Sub UpdateGridRowCountLabelAction_GpSummary()
        ' Besides updating the caption, this refreshes the Reveal viewer each time the count
        ' changes.
        UltraTabControl1.Tabs("DW_SUMMARY").Text = "Summary (" & DGV_DW_GP_SUMMARY.Rows.FilteredInNonGroupByRowCount & ")"
        UcRevealViewerFromGrid1.RefreshData()
    End Sub

    Private Sub DGV_DW_GP_SUMMARY_ClickCellButton(sender As Object, e As CellEventArgs) Handles DGV_DW_GP_SUMMARY.ClickCellButton
        Try
            ' Only the btnLoad and btnDelete columns act; button clicks in any other column are
            ' ignored.
            Select Case e.Cell.Column.Key
                Case "btnLoad"
                    ' The database, period end and currency are taken from the active row and
                    ' copied into the combos that the warehouse load reads.
                    CMBO_DATABASES.Value = DGV_DW_GP_SUMMARY.ActiveRow.Cells("DB").Value
                    CMBO_END_DATE.Text = CDate(DGV_DW_GP_SUMMARY.ActiveRow.Cells("PERIOD").Value).ToShortDateString

                    OP_ACTION.Value = "REPORT_FROM_DATAWAREHOUSE"

                    Dim dv As New DataView(DsGP.ACCOUNT_PERIOD)
                    ' The start date is found by matching the account period whose END_DATE equals
                    ' the combo's short-date text. If no period matches, the start date keeps its
                    ' previous value.
                    dv.RowFilter = "END_DATE = '" & CMBO_END_DATE.Text & "'"
                    If dv.Count > 0 Then CMBO_START_DATE.Text = dv(0).Item("BEGIN_DATE")

                    CMBO_CUR.Value = DGV_DW_GP_SUMMARY.ActiveRow.Cells("CURRENCY_ID").Value

                    ' Selecting the pivot tab fires SelectedTabChanged, which shows the load and
                    ' save view buttons before the data is loaded.
                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("PIVOT_VIEW")
                    LOAD_GROSS_PROFIF_FROM_DW(CMBO_DATABASES.Value.ToString)
                Case "btnDelete"
                    ' The second button, No, is the default, so pressing Enter cancels the delete.
                    If MessageBox.Show("Do you really want to delete this period from the data-warehouse?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The start and the data-mining end are both the row's period date. The
                        ' round trip through the short-date string drops any time part.
                        Dim oGPCalculationsParameters As New GPCalculationsParameters With {
                            .Database = DGV_DW_GP_SUMMARY.ActiveRow.Cells("DB").Value,
                            .ConnectionString = CstringSysadm_GP,
                            .PeriodStart = CDate(CDate(DGV_DW_GP_SUMMARY.ActiveRow.Cells("PERIOD").Value).ToShortDateString),
                            .PeriodEndForDataMining = CDate(CDate(DGV_DW_GP_SUMMARY.ActiveRow.Cells("PERIOD").Value).ToShortDateString),
                            .ReportingCurrency = CStr(DGV_DW_GP_SUMMARY.ActiveRow.Cells("CURRENCY_ID").Value)
                        }

                        ' The message shows the count returned by DeleteExistingGPRecordsFromDW.
                        MsgBox("A Total of " & DeleteExistingGPRecordsFromDW(oGPCalculationsParameters) & " were deleted from the data warehouse.", vbInformation)

                        ' The summary reloads for the database selected in the combo, which can
                        ' differ from the deleted row's DB.
                        RefreshGpSummary(CMBO_DATABASES.Value)
                    End If
            End Select
        Catch ex As Exception
            MsgBox("Error while loading GP details for selected period ." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Try
            ' All three tools are hidden first and then shown again only for the matching tab, so
            ' any other tab leaves all three hidden. Errors here are swallowed without a message.
            Me.ultraToolbarsManager1.Tools("BtnLoadView").SharedProps.Visible = False
            Me.ultraToolbarsManager1.Tools("BtnSaveView").SharedProps.Visible = False
            Me.ultraToolbarsManager1.Tools("BtnResetGPDetailsGridLayout").SharedProps.Visible = False

            Select Case UltraTabControl1.SelectedTab.Key.ToString
                Case "PIVOT_VIEW"
                    Me.ultraToolbarsManager1.Tools("BtnLoadView").SharedProps.Visible = True
                    Me.ultraToolbarsManager1.Tools("BtnSaveView").SharedProps.Visible = True
                Case "DETAILS"
                    Me.ultraToolbarsManager1.Tools("BtnResetGPDetailsGridLayout").SharedProps.Visible = True
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Sub DGV_GP1_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_GP1.AfterRowActivate
        ' Activating a different costing row re-applies the CO filter.
        APPLY_FILTER_BY_CO()
    End Sub


    ''' <summary>
    ''' Filter GP1 and GP2 by active CO# 
    ''' </summary>
    Private Sub DGV_GP1_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_GP1.AfterRowFilterChanged
        LBL_DGV_GP1_ROWS.Text = "Costing items: " & DGV_GP1.Rows.FilteredInNonGroupByRowCount
        ' Refresh repaints the label at once, before APPLY_FILTER_BY_CO runs.
        LBL_DGV_GP1_ROWS.Refresh()
        APPLY_FILTER_BY_CO()
    End Sub

    Private Sub DGV_GP2_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_GP2.AfterRowFilterChanged
        ' Unlike GP1, a filter change here only updates the count and does not re-apply the CO
        ' filter.
        LBL_DGV_GP2_ROWS.Text = "Revenue items: " & DGV_GP2.Rows.FilteredInNonGroupByRowCount
        LBL_DGV_GP2_ROWS.Refresh()
    End Sub

    Private Sub CHK_FILTER_SELECTED_CO_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_FILTER_SELECTED_CO.CheckedChanged
        APPLY_FILTER_BY_CO()
    End Sub

    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        ' Changing the database reruns Starting, the same routine the Shown event calls.
        Starting()
    End Sub

End Class
