' Display and command handlers for the backdated inventory form. They read per-database gauge
' thresholds from the XML configuration file, decide which cost, warehouse, location and
' statistics columns of the main inventory grid are visible, and swap the WPF chart hosted beside
' it. SHOW_HIDE_COLUMNS_BASED_ON_FIFO_SETTING and EnableDisableChartsAndStats both end by calling
' AdjustMainGridColumnsAutoFit, so the statistics columns follow the chart checkbox whenever
' either one runs. Gauge thresholds live in form-level fields:
' REFRESH_GAUGE_SETTING_FOR_SELECTED_DATABASE fills them, and the expanded gauge dialog reads
' them. Refresh and export act on the active tab, chosen by its key, while the print, filter and
' pin buttons work on fixed grids.
Option Explicit On
Imports WelvoVex.DsInventory
Imports WelvoVex.DsInventory.T_INV_BACKDATEDDataTable
Imports System.ComponentModel.DataAnnotations
Imports System.Data.SqlClient
Imports WelvoVex.DsInventory.T_INV_BACKDATEDRow
Imports WelvoVex.DsInventory.T_INV_EVOLUTIONDataTable
Imports WelvoVex.DsInventory.T_INV_EVOLUTIONRow
Imports Infragistics.Win.UltraWinChart
Imports BMScommonBaseTableAdapters
Imports TorroRo
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports Infragistics.Win.UltraWinTabControl

Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the green, yellow and red thresholds and the divisor for the database in
    ''' CMBO_DATABASES into form fields. The configuration file is re-read from disk on every call,
    ''' so edits saved to it take effect on the next call.
    ''' </summary>
    Private Sub REFRESH_GAUGE_SETTING_FOR_SELECTED_DATABASE()
        Try
            Dim SYSTEM_SETTINGS As New DsConfig
            SYSTEM_SETTINGS.ReadXml(oCONFIG_FILE_WITH_PATH)
            Dim oDV As New DataView(SYSTEM_SETTINGS.CONFIG)
            ' The % wildcards make both tests substring matches. A database name contained in
            ' another name can therefore match that other setting too, and only the first matching
            ' row is used.
            oDV.RowFilter = "SETTING_NAME LIKE '%GAUGE%' AND SETTING_VALUE LIKE'%" & CMBO_DATABASES.Text & "%'"
            If oDV.Count > 0 Then
                ' The value is comma-separated and element 0 is skipped. For "X,100,200,300,1000"
                ' this gives green 100, yellow 200, red 300 and divisor 1000. With fewer than five
                ' parts ElementAt throws and the catch shows the message. Fields already assigned
                ' by then keep their new values.
                oDATABASE_INV_GREEN_MAX = CDec(oDV(0).Item("SETTING_VALUE").ToString.Split(CChar(",")).ElementAt(1))
                oDATABASE_INV_YELLOW_MAX = CDec(oDV(0).Item("SETTING_VALUE").ToString.Split(CChar(",")).ElementAt(2))
                oDATABASE_INV_RED_MAX = CDec(oDV(0).Item("SETTING_VALUE").ToString.Split(CChar(",")).ElementAt(3))
                oDIVISOR_FOR_GAUGE_VALUE = CDec(oDV(0).Item("SETTING_VALUE").ToString.Split(CChar(",")).ElementAt(4))
            Else
                'zero out the values-2 way to exclude them
                oDATABASE_INV_GREEN_MAX = 0
                oDATABASE_INV_YELLOW_MAX = 0
                oDATABASE_INV_RED_MAX = 0
                ' With no matching setting the divisor is set to 1 rather than 0, while the three
                ' thresholds are cleared.
                oDIVISOR_FOR_GAUGE_VALUE = 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing until oControlsLoaded is set, so calls made while the form is still loading
    ''' leave the grid alone. Band 0 must contain every column named here except Loc, since only Loc
    ''' is checked with Exists first.
    ''' </summary>
    Private Sub SHOW_HIDE_COLUMNS_BASED_ON_FIFO_SETTING()
        If oControlsLoaded Then
            If CHK_SHOW_WHS_DETAIL.Checked Then
                '------------1st set the ones to be shown depending on the fifo
                DGV_INVENTORY.DisplayLayout.Bands(0).Columns("Whs").Hidden = False
                ' When FIFO is by location, only Whs is changed in this branch, and the cost
                ' columns keep whatever state they already had.
                If oFIFO_BY_LOCATION = False Then
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("MaterialCost").Hidden = True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("LaborCost").Hidden = True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("BurdenCost").Hidden = True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("ServiceCost").Hidden = True

                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("MaterialCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("LaborCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("BurdenCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("ServiceCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("TotCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("CalcValByWhsWhenFIFObyPart").ExcludeFromColumnChooser = ExcludeFromColumnChooser.False
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("TotCost").Hidden = True
                    ' With warehouse detail and FIFO by part, the per-warehouse calculated value
                    ' replaces TotCost, and the cost breakdown columns are both hidden and removed
                    ' from the column chooser.
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("CalcValByWhsWhenFIFObyPart").Hidden = False
                End If
            Else
                '------------2nd hide everything that is not related to the fifo
                DGV_INVENTORY.DisplayLayout.Bands(0).Columns("Whs").Hidden = True
                DGV_INVENTORY.DisplayLayout.Bands(0).Columns("TotCost").Hidden = False
                DGV_INVENTORY.DisplayLayout.Bands(0).Columns("CalcValByWhsWhenFIFObyPart").Hidden = True
                DGV_INVENTORY.DisplayLayout.Bands(0).Columns("TotCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.False
                DGV_INVENTORY.DisplayLayout.Bands(0).Columns("CalcValByWhsWhenFIFObyPart").ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                ' Unchecking warehouse detail only puts the breakdown columns back in the chooser
                ' and does not unhide them. When costs are folded into material cost they stay out
                ' of the chooser.
                If oFOLD_TO_MATERIAL_COST = False Then
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("MaterialCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.False
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("LaborCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.False
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("BurdenCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.False
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns("ServiceCost").ExcludeFromColumnChooser = ExcludeFromColumnChooser.False
                End If
            End If

            If DGV_INVENTORY.DisplayLayout.Bands(0).Columns.Exists("Loc") Then DGV_INVENTORY.DisplayLayout.Bands(0).Columns("Loc").Hidden = Not CHK_SHOW_LOC_DETAILS.Checked
            ' Reapplies the statistics columns after the visibility changes above.
            AdjustMainGridColumnsAutoFit()
        End If
    End Sub

    Private Sub VerifyPartsWithSpaces()
        'This sub checks if a Part in table t_inv_backdated
        'ends with space and gives error message if any part with spaces is found.
        Try
            ' The query is deferred, so Count and the loop below each enumerate the table. Only a
            ' trailing space character is caught; a leading space or a trailing tab is not. A part
            ' that appears in several rows is listed once per row.
            Dim oFilteredTable = From r As DsInventory.T_INV_BACKDATEDRow In Me.DsInventory.T_INV_BACKDATED Where r.Part.EndsWith(" ") Select r.Part
            If oFilteredTable.Count = 0 Then Exit Sub
            Dim oMsg As String = "The following Part Ids end with space(s):" & vbCrLf
            For Each oPartWithSpace As String In oFilteredTable
                oMsg += vbCrLf & oPartWithSpace
            Next
            oMsg += vbCrLf & vbCrLf &
                    "There are inventory transactions where the PART_ID field contains 1 or more trailing spaces. They should be removed to avoid possible discrepancies in the calculations." & vbCrLf &
                    "Check the relevant Audits for further details."
            MsgBox(oMsg, vbInformation, "TORSATRA365")
            ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter does not add
            ' a filter.
            Dim Msg = MessageBox.Show("Would you like to apply a filter to see those parts? " & vbCrLf & vbCrLf &
                                      "Use the remove filter buttom above the grid to clear the filter and see all parts.", "TORSATRA365",
                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Msg = Windows.Forms.DialogResult.Yes Then
                ' EndsWith " " matches a trailing space in the Part, the same parts listed above.
                ' Each Yes adds another condition to the existing ones.
                DGV_INVENTORY.DisplayLayout.Bands(0).ColumnFilters("Part").FilterConditions.Add(FilterComparisionOperator.EndsWith, " ")
            End If
        Catch ex As Exception
            MsgBox("Error while checking Parts with spaces " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' SwitchVisibleStatsChart runs even when the checkbox is cleared, so the hosted chart is still
    ''' swapped and refreshed while its panel is hidden.
    ''' </summary>
    Private Sub EnableDisableChartsAndStats()
        'Run this sub at load and when user checks or unchecks the ChckAddInvStatsAndChart, to display only according to the user's choice
        PanelCharts.Visible = ChckAddInvStatsAndChart.Checked
        OpChart.Enabled = ChckAddInvStatsAndChart.Checked
        SwitchVisibleStatsChart()
        AdjustMainGridColumnsAutoFit()
    End Sub

    ''' <summary>
    ''' The grid is not auto-fitted here. Each listed statistics column that exists in band 0 is
    ''' hidden when the chart checkbox is clear. Otherwise it is shown and given its format, caption
    ''' and position, and columns missing from the band are skipped.
    ''' </summary>
    Private Sub AdjustMainGridColumnsAutoFit()
        'This sub adjusts the following columns that may be shown or hidden depending on the way user chooses to display the data

        Dim oColumnsList As String() = New String() {"TotTrxs", "MinTotUnitCost", "AvgTotUnitCost", "MaxTotUnitCost", "StdDevTotUnitCost", "MinMaxDifF"}
        ' One Appearance instance is created per call and shared by the stats columns; TotTrxs gets
        ' its own copy. A change made through a shared CellAppearance applies to all of them.
        Dim oAppearanceTextAlignRight As New Infragistics.Win.Appearance

        With oAppearanceTextAlignRight
            .BackColor = Drawing.Color.LightGray
            .ForeColor = Drawing.Color.Blue
            .TextHAlignAsString = "Right"
        End With

        For Each oColumn In oColumnsList
            If Not ChckAddInvStatsAndChart.Checked Then
                'In this case if column exists is hidden
                If DGV_INVENTORY.DisplayLayout.Bands(0).Columns.Exists(oColumn) Then DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Hidden = True
            Else
                If DGV_INVENTORY.DisplayLayout.Bands(0).Columns.Exists(oColumn) Then
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Hidden = False
                    ' Every shown statistics column first gets the shared light-gray appearance.
                    ' The TotTrxs case below replaces it with a dark-blue one.
                    DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).CellAppearance = oAppearanceTextAlignRight
                    Select Case oColumn
                        Case "TotTrxs"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Format = "N"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.Caption = "Total Transactions"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.ToolTipText = "In Systems with FIFO by ‘PART-LOCATION’,  Transfers Between Locations are Excluded from the Stats as their Unit Cost is always Zero. Transactions costed at $0 are also excluded."
                            ' Positions 2001 to 2006 are set in list order, so the statistics
                            ' columns sit together after columns with lower positions, in the
                            ' order listed.
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.VisiblePosition = 2001
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).CellAppearance = New Infragistics.Win.Appearance With {.BackColor = Drawing.Color.LightGray, .ForeColor = Drawing.Color.DarkBlue, .TextHAlignAsString = "Right"}
                        Case "MinTotUnitCost"
                            ' "C2" is currency with two decimals in the current culture's format.
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Format = "C2"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.Caption = "Min Unit Cost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.VisiblePosition = 2002
                        Case "AvgTotUnitCost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Format = "C2"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.Caption = "Avg Unit Cost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.VisiblePosition = 2003
                        Case "MaxTotUnitCost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Format = "C2"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.Caption = "Max Unit Cost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.VisiblePosition = 2004
                        Case "StdDevTotUnitCost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Format = "N"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.Caption = "Std Dev Unit Cost"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.VisiblePosition = 2005
                        Case "MinMaxDifF"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Format = "C2"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.Caption = "Min/Max Cost Difference"
                            DGV_INVENTORY.DisplayLayout.Bands(0).Columns(oColumn).Header.VisiblePosition = 2006
                    End Select
                End If
            End If
        Next
    End Sub

    Private Sub SwitchVisibleStatsChart()

        ' OpChart.Value is matched against literal strings. "Fifo" and any other value leave the
        ' hosted chart unchanged.
        Select Case OpChart.Value
            Case "Chart Stats"
                ElementHostWpf.Child = InventoryStatsChart1
                'the Inventory Stats Chart is a snapshot of the inventory details for current year
                RefreshInvStatsChart()
            Case "Part History"
                ElementHostWpf.Child = InvTransHistoryChart1
                RefreshPartInvTransHistoryChart()
            Case "Fifo"
        End Select
    End Sub

    ''' <summary>
    ''' Acts only while statistics and charts are enabled. Unlike SwitchVisibleStatsChart, it never
    ''' refreshes the Chart Stats view, so only the part history chart is redrawn here.
    ''' </summary>
    Private Sub RefreshPartInvTransHistoryChartOrFifoDiagram()
        If ChckAddInvStatsAndChart.Checked Then
            Select Case OpChart.Value
                Case "Part History"
                    ElementHostWpf.Child = InvTransHistoryChart1
                    RefreshPartInvTransHistoryChart()
                Case "Fifo"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The alternative posting-date combo, its button and the three comparison columns all follow
    ''' the same checkbox. The columns must exist in band 0 of the GL balance grid.
    ''' </summary>
    Private Sub HideShowGlBalancesOtherPostingDate()
        CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Visible = ChkGetGlBalanceForAlternativeMonth.Checked
        BtnGetGlBalanceForAlternativeMonth.Visible = ChkGetGlBalanceForAlternativeMonth.Checked

        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("TotalOtherPostingDate").Hidden = Not ChkGetGlBalanceForAlternativeMonth.Checked
        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("GLBalanceOtherPostingDate").Hidden = Not ChkGetGlBalanceForAlternativeMonth.Checked
        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("DifferenceOtherPostingDate").Hidden = Not ChkGetGlBalanceForAlternativeMonth.Checked

        ' The link-like styling (blue text, hand cursor, underline) is applied on every call,
        ' whether or not the column is visible.
        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("TotalOtherPostingDate").CellAppearance.ForeColor = Drawing.Color.Blue
        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("TotalOtherPostingDate").CellAppearance.BackColor = Drawing.Color.Lavender
        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("TotalOtherPostingDate").CellAppearance.Cursor = Cursors.Hand
        DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("TotalOtherPostingDate").CellAppearance.FontData.Underline = DefaultableBoolean.True
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        ' Writes the row count of the main inventory grid into the label, prefixed with "Total
        ' rows: ".
        DGV_INVENTORY.TorsatraGetDgvRowCount(LBL_TOT_ROWS_DGV_INVENTORY, "Total rows: ", False, False)
    End Sub

    Private Sub Btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Refresh.Click
        ' The action is chosen by the key of the active tab. Keys not listed fall through to Case
        ' Else and do nothing.
        Select Case TAB_CONTROL.ActiveTab.Key
            Case "Backdated Inventory"
                ' The attempt counter is reset before each user-started refresh, so the refresh
                ' routine starts counting its attempts from zero.
                oATTEMPT_NUMBER = 0
                REFRESH_INVENTORY_DATA()
            Case "Analytics"
                REFRESH_MAIN_CHART()
            Case "Inventory Evolution"
                oATTEMPT_NUMBER = 0
                REFRESH_INVENTORY_EVOLUTION()
            Case "INV_BAL_BY_GL"
                MsgBox("Please select the Backdated Inventory tab and try again.", vbInformation, "TORSATRA365")
            Case Else
                'do nothing
        End Select

    End Sub

    Private Sub Btn_export_to_excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_export_to_excel.Click
        ' Exports the grid of the active tab. The Analytics tab and any other key export nothing.
        Select Case TAB_CONTROL.ActiveTab.Key
            Case "Backdated Inventory"
                InfraWinHelper.ExcelExporterCommon(DGV_INVENTORY, "", False, False)
            Case "Inventory Evolution"
                InfraWinHelper.ExcelExporterCommon(DGV_INV_EVOLUTION, "", False, False)
            Case "INV_BAL_BY_GL"
                InfraWinHelper.ExcelExporterCommon(DGV_INV_BALANCE_BY_GL, "", False, False)
        End Select

    End Sub

    ''' <summary>
    ''' Opens the settings dialog modally. Nothing here re-reads configuration after it closes, so
    ''' gauge thresholds change only when REFRESH_GAUGE_SETTING_FOR_SELECTED_DATABASE runs again.
    ''' </summary>
    Private Sub BtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oFSettings As New FSettings
        oFSettings.ShowDialog()


    End Sub

    Private Sub Btn_Expand_Inv_Gauge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Expand_Inv_Gauge.Click
        Try


            Dim oFBig_Inventory_Gauge As New FBig_Inventory_Gauge
            'pass the current values of inventory & thresholds for gauge colors

            With oFBig_Inventory_Gauge

                ' The thresholds and divisor are copied from the fields filled by
                ' REFRESH_GAUGE_SETTING_FOR_SELECTED_DATABASE. If no setting matched, the gauge
                ' receives zero thresholds and a divisor of 1.
                .UC_Gauge_Big.oGREEN_MAX = oDATABASE_INV_GREEN_MAX
                .UC_Gauge_Big.oYELLOW_MAX = oDATABASE_INV_YELLOW_MAX
                .UC_Gauge_Big.oRED_MAX = oDATABASE_INV_RED_MAX
                .UC_Gauge_Big.oDIVISOR = oDIVISOR_FOR_GAUGE_VALUE
                ' This needs a "COST_SUMMARY" summary on the grid. If it is missing or cannot be
                ' converted, the catch shows the message and the dialog is never shown.
                .UC_Gauge_Big.oINVENTORY_ACTUAL = CDec(DGV_INVENTORY.Rows.SummaryValues("COST_SUMMARY").Value)
                .LBL_CURRENT_INVENTORY.Text = "Current Inventory as of: " & MAXDATE & " --> " & Lbl_Tot_Inventory.Text
                ' REFRESH_GAUGE is called only after every value above is assigned, so the gauge
                ' draws with the current thresholds and amount.
                .UC_Gauge_Big.REFRESH_GAUGE()
            End With

            oFBig_Inventory_Gauge.ShowDialog()
            ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
            ' disposed explicitly here.
            oFBig_Inventory_Gauge.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LBL_EnhancementReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_EnhancementReq.Click
        ' Any failure to start the browser is swallowed, and the user sees no message.
        Try
            'opens the URL in a Browser
            System.Diagnostics.Process.Start("https://requests.example/requests/addrequest")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnQuickPrintDGV_INVENTORY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnQuickPrintDGV_INVENTORY.Click
        Try
            ' The shared PUBLIC_GENERIC_DGV keeps pointing at this grid after the preview closes.
            PUBLIC_GENERIC_DGV = DGV_INVENTORY
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnQuickPrintDGV_INV_BALANCE_BY_GL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnQuickPrintDGV_INV_BALANCE_BY_GL.Click
        Try
            ' Same pattern as the inventory print, pointing the shared grid variable at the GL
            ' balance grid.
            PUBLIC_GENERIC_DGV = DGV_INV_BALANCE_BY_GL
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        ' The reset flag is set before Close, so code that runs while the form closes can already
        ' see it. The message is still shown after the form has closed.
        oRESET_GRID_LAYOUTS_FInventoryBackdated = True
        Me.Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout.", vbInformation, "TORSATRA365")
    End Sub

    Private Sub LBL_appStylistRuntime_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LBL_appStylistRuntime.DoubleClick
        ' Double-clicking this label opens the runtime styling editor for the application.
        AppStylistRuntime1.ShowRuntimeApplicationStylingEditor(Me, "Application Stylist")
    End Sub

    ''' <summary>
    ''' Clears column filters in every band of the main grid, including any trailing-space filter
    ''' added by VerifyPartsWithSpaces.
    ''' </summary>
    Private Sub BtnRemoveFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRemoveFilters.Click
        For Each BAND As UltraGridBand In DGV_INVENTORY.DisplayLayout.Bands
            BAND.ColumnFilters.ClearAllFilters()
        Next BAND
    End Sub

    Private Sub Btn_ALLOW_PIN_COL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ALLOW_PIN_COL.Click
        ' FreezeGridColumns holds the toggle state, so successive clicks alternate fixed headers
        ' on and off.
        FreezeGridColumns = Not FreezeGridColumns
        DGV_INVENTORY.DisplayLayout.UseFixedHeaders = FreezeGridColumns
    End Sub

End Class
