' Event handlers for the backdated inventory form, reacting to user input on checkboxes, combos,
' grids, tabs and track bars. Changes to query inputs (dates, cost source, material consumption)
' call ClearData, so results must be reloaded before they match the new settings. Option
' checkboxes show or hide band 0 columns of DGV_INVENTORY. Cell clicks open modal detail dialogs,
' passing the form's shared connection string, oDB_VERSION, MAXDATE and row values. Filter, sort,
' row activation, summary and tab events call the chart and display refresh routines, and
' UPDATE_DISPLAY waits until ALL_CONTROLS_LOADED is set.
Imports TORSATRA.DataConversion
Imports TORSATRA.LanguageManagement
Imports TORSATRA.CentralizedRowFilter
Imports TORSATRAFinHelperCommon
Imports Infragistics.Win.UltraWinGrid
Imports CydaLin

Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Keeps material consumption and warehouse detail mutually exclusive: while consumption is
    ''' checked, its date pickers, labels and the QtyConsumed, DollarsConsumed and Turns columns are
    ''' visible, and CHK_SHOW_WHS_DETAIL is forced off and disabled.
    ''' </summary>
    Private Sub CHK_MATERIAL_CONSUMPTION_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_MATERIAL_CONSUMPTION.CheckedChanged

        Try
            DT_START_MAT_CONSUMPTION.Visible = CHK_MATERIAL_CONSUMPTION.Checked
            DT_END_MAT_CONSUMPTION.Visible = CHK_MATERIAL_CONSUMPTION.Checked

            LBL_MAT_CONSU_START.Visible = CHK_MATERIAL_CONSUMPTION.Checked
            LBL_MAT_CONSU_END.Visible = CHK_MATERIAL_CONSUMPTION.Checked

            If CHK_MATERIAL_CONSUMPTION.Checked = True Then
                Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("QtyConsumed").Hidden = False
                Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("DollarsConsumed").Hidden = False
                Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("Turns").Hidden = False

                ' Unchecked before being disabled at the Enabled line below, so the warehouse
                ' detail box cannot stay checked while locked.
                CHK_SHOW_WHS_DETAIL.Checked = False
            Else
                Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("QtyConsumed").Hidden = True
                Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("DollarsConsumed").Hidden = True
                Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("Turns").Hidden = True
            End If

            CHK_SHOW_WHS_DETAIL.Enabled = Not CHK_MATERIAL_CONSUMPTION.Checked

            ' Runs on both check and uncheck, so every toggle discards the shown data and a reload
            ' is needed before consumption figures match the new setting.
            ClearData()
        Catch ex As Exception
            MsgBox("Error while calculating material consumption" + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each listed column is hidden exactly when the box is unchecked, and the column widths are
    ''' then refit. If any step throws, the remaining columns and the autofit are skipped without a
    ''' message.
    ''' </summary>
    Private Sub CHK_LOAD_ADDITIONAL_PART_INFO_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_LOAD_ADDITIONAL_PART_INFO.CheckedChanged
        Try
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("PURCHASED").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("FABRICATED").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked

            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("SAFETY_STOCK_QTY").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("QTY_IN_DEMAND").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("QTY_ON_HAND").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("QTY_ON_ORDER").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked

            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("UNIT_PRICE").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("UNIT_MATERIAL_COST").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("UNIT_LABOR_COST").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("UNIT_BURDEN_COST").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("UNIT_SERVICE_COST").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("FIXED_COST").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("TOT_UNIT_COST").Hidden = Not CHK_LOAD_ADDITIONAL_PART_INFO.Checked
            AdjustMainGridColumnsAutoFit()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ChckAddInvStatsAndChart_CheckedChanged(sender As Object, e As EventArgs) Handles ChckAddInvStatsAndChart.CheckedChanged
        EnableDisableChartsAndStats()
    End Sub

    ''' <summary>
    ''' Checking switches the site combo to checkbox items whose value is the set of checked items.
    ''' Unchecking only removes the checkbox style; EditorValueSource keeps whatever was set before.
    ''' </summary>
    Private Sub ChkSelectMultipleSites_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelectMultipleSites.CheckedChanged
        If ChkSelectMultipleSites.Checked Then
            CMBO_SITE.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.CheckBox
            CMBO_SITE.CheckedListSettings.EditorValueSource = Infragistics.Win.EditorWithComboValueSource.CheckedItems
        Else
            CMBO_SITE.CheckedListSettings.CheckBoxStyle = Infragistics.Win.CheckStyle.None
        End If
    End Sub

    ''' <summary>
    ''' One handler for five input controls: posting date, standard cost source, both consumption
    ''' dates and DT_PICKER. Any change invalidates the loaded results.
    ''' </summary>
    Private Sub DT_PICKER_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_POSTING_DATES.ValueChanged, OP_STD_COST_SOURCE.ValueChanged, DT_START_MAT_CONSUMPTION.ValueChanged, DT_END_MAT_CONSUMPTION.ValueChanged, DT_PICKER.ValueChanged
        ClearData()
    End Sub

    Private Sub ChkGetGlBalanceForAlternativeMonth_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGetGlBalanceForAlternativeMonth.CheckedChanged
        HideShowGlBalancesOtherPostingDate()
    End Sub

    '===========================================================================================
    '           Pop-up Screen
    '===========================================================================================
    ' Open New Screen with Details
    Private Sub DGV_INV_BALANCE_BY_GL_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_INV_BALANCE_BY_GL.ClickCell
        ' Only the Total and TotalOtherPostingDate columns drill down; clicks on other columns do
        ' nothing. Both open the GL transaction dialog for the row's account, and they differ only
        ' in the posting date passed.
        Try
            Select Case e.Cell.Column.Key
                Case "Total"
                    Dim FGLtransDetails = New FGLtransDetails
                    FGLtransDetails.oDB_VERSION = oDB_VERSION
                    FGLtransDetails.oCONEXSTRING_SYSADM_GL_TRANS_DETAILS = oPRIVATE_CSTRING_SYSADM
                    FGLtransDetails.oGL_ACCOUNT = e.Cell.Row.Cells("Account").Value
                    ' A DBNull SiteId is not passed, so the dialog keeps its own default for
                    ' oSITE_ID in that case.
                    If Not IsDBNull(e.Cell.Row.Cells("SiteId").Value) Then
                        FGLtransDetails.oSITE_ID = e.Cell.Row.Cells("SiteId").Value
                    End If
                    ' Total is drilled to MAXDATE, the form's main cut-off date.
                    FGLtransDetails.oPOSTING_DATE = MAXDATE
                    FGLtransDetails.ShowDialog()

                Case "TotalOtherPostingDate"
                    Dim FGLtransDetails = New FGLtransDetails
                    FGLtransDetails.oDB_VERSION = oDB_VERSION
                    FGLtransDetails.oCONEXSTRING_SYSADM_GL_TRANS_DETAILS = oPRIVATE_CSTRING_SYSADM
                    FGLtransDetails.oGL_ACCOUNT = e.Cell.Row.Cells("Account").Value
                    If Not IsDBNull(e.Cell.Row.Cells("SiteId").Value) Then
                        FGLtransDetails.oSITE_ID = e.Cell.Row.Cells("SiteId").Value
                    End If
                    ' The alternative-month column is drilled to the date chosen in the
                    ' alternative posting date combo rather than MAXDATE.
                    FGLtransDetails.oPOSTING_DATE = CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Value
                    FGLtransDetails.ShowDialog()
            End Select
        Catch ex As Exception
            MsgBox("Error while drilling down to GL Trx details" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' A new alternative date makes the alternative-month figures stale, so both alternative
    ''' columns are zeroed on every GL row. For example, a row showing 1,250 for the old date shows
    ''' 0 until the balances are reloaded.
    ''' </summary>
    Private Sub CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.ValueChanged
        For Trx As Int32 = 0 To Me.DsInventory.INV_BALANCE_BY_GL.Rows.Count - 1
            Me.DsInventory.INV_BALANCE_BY_GL(Trx).TotalOtherPostingDate = 0
            Me.DsInventory.INV_BALANCE_BY_GL(Trx).GLBalanceOtherPostingDate = 0
        Next

    End Sub


    '===========================================================================================
    '           DRILL DOWN TO SHOW INVENTORY TRANSACTIONS OR FIFO DIAGRAMS
    '===========================================================================================
    Private Sub DGV_INVENTORY_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_INVENTORY.ClickCell
        ' The dialog is created before the Select and released in Finally, which also runs on the
        ' Exit Sub below and when a column outside the drill-down list is clicked.
        Dim FtransDetails As FtransDetails = Nothing
        Try
            FtransDetails = New FtransDetails
            Select Case e.Cell.Column.Key
                Case "TotCost", "CalcValByWhsWhenFIFObyPart"
                    ' Under standard costing ("S"), drill-down is refused when costs come from
                    ' Part Maintenance; otherwise the dialog is told to use method S. For any
                    ' other costing method, oCOSTING_METHOD_TRANS_DETAILS is left at the dialog's
                    ' default.
                    If oPRIVATE_COSTING_METHOD = "S" Then
                        If OP_STD_COST_SOURCE.Value = "Part Maintenance" Then
                            MsgBox("Drill-down is not available for Std Cost when the source of cost is Part Maintenance.", MsgBoxStyle.Information, "TORSATRA365")
                            Exit Sub
                        End If
                        FtransDetails.oCOSTING_METHOD_TRANS_DETAILS = "S"
                    End If
                    FtransDetails.oCONEXSTRING_SYSADM_TRANS_DETAILS = oPRIVATE_CSTRING_SYSADM
                    FtransDetails.oPART_ID = e.Cell.Row.Cells("Part").Value
                    FtransDetails.oWHSE1 = e.Cell.Row.Cells("Whs").Value
                    ' SiteId is passed only when it is not DBNull, as in the GL drill-down.
                    If Not IsDBNull(e.Cell.Row.Cells("SiteId").Value) Then
                        FtransDetails.oSITE_TRANS_DETAILS = e.Cell.Row.Cells("SiteId").Value
                    End If
                    FtransDetails.oDB_VERSION_TRANS_DETAILS = oDB_VERSION
                    FtransDetails.oMAX_DATE_FOR_DETAILS = MAXDATE
                    FtransDetails.ShowDialog()
            End Select
        Catch ex As Exception
            MsgBox("Error while gathering Inventory Transaction Details " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        Finally
            If FtransDetails IsNot Nothing Then FtransDetails.Dispose()
        End Try
    End Sub


    '===========================================================================================
    '           SUMMARIES AT BOTTOM OF GRID
    '===========================================================================================
    Private Sub DGV_INVENTORY_SummaryValueChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.SummaryValueChangedEventArgs) Handles DGV_INVENTORY.SummaryValueChanged, DGV_INV_BALANCE_BY_GL.SummaryValueChanged
        Try
            ' Shared by both grids. Summaries can change while the form is still loading, so
            ' UPDATE_DISPLAY runs only once ALL_CONTROLS_LOADED is true. Any error it raises is
            ' ignored.
            If ALL_CONTROLS_LOADED Then UPDATE_DISPLAY()
        Catch ex As Exception

        End Try


    End Sub

    Private Sub DGV_INVENTORY_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_INVENTORY.AfterRowFilterChanged
        ' Filter changes and sort changes both rebuild the inventory stats chart through the same
        ' routine.
        RefreshInvStatsChart()

    End Sub


    Private Sub DGV_INVENTORY_AfterSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles DGV_INVENTORY.AfterSortChange
        RefreshInvStatsChart()

    End Sub

    Private Sub DGV_INVENTORY_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_INVENTORY.AfterRowActivate
        ' Activating a different row refreshes the per-part history chart or FIFO diagram for that
        ' row.
        RefreshPartInvTransHistoryChartOrFifoDiagram()
    End Sub

    Private Sub DGV_INV_EVOLUTION_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_INV_EVOLUTION.AfterRowFilterChanged
        ' Only the evolution grid's filter changes refresh the evolution chart.
        REFRESH_INVENTORY_EVOLUTION_CHART()
    End Sub


    Private Sub CMBO_CHART_GROUPEDBY_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_CHART_GROUPEDBY.ValueChanged
        Try
            ' ActiveTab can be Nothing, and reading Key would then throw. The main chart is
            ' rebuilt only while the Analytics tab is showing, unlike the chart type handler
            ' below, which refreshes unconditionally.
            If IsNothing(TAB_CONTROL.ActiveTab) Then
                Exit Sub
            End If


            If TAB_CONTROL.ActiveTab.Key = "Analytics" Then
                REFRESH_MAIN_CHART()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CMBO_CHART_TYPE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_CHART_TYPE.ValueChanged
        REFRESH_MAIN_CHART()
    End Sub


    Private Sub CHK_ADDIOTIONAL_CHART_CONTROLS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ADDIOTIONAL_CHART_CONTROLS.CheckedChanged
        ' The extra chart controls panel, which holds the rotation and scale track bars, is
        ' visible exactly while this box is checked.
        If CHK_ADDIOTIONAL_CHART_CONTROLS.Checked Then
            PANEL_CHART_CONTROL.Visible = True
        Else
            PANEL_CHART_CONTROL.Visible = False
        End If

    End Sub

    Private Sub trackBarX_Scroll(sender As Object, e As EventArgs) Handles trackBarX.Scroll
        ' Each track bar writes its raw value straight into the 3D transform and echoes it in its
        ' label. For example, trackBarX at 30 sets XRotation to 30 and shows "X: 30".
        UltraChart1.Transform3D.XRotation = trackBarX.Value
        LabelX.Text = $"X: {trackBarX.Value.ToString}"
    End Sub

    Private Sub TrackBarY_Scroll(sender As Object, e As EventArgs) Handles TrackBarY.Scroll
        UltraChart1.Transform3D.YRotation = TrackBarY.Value
        LabelY.Text = $"Y: {TrackBarY.Value.ToString}"
    End Sub

    Private Sub TrackBarZ_Scroll(sender As Object, e As EventArgs) Handles TrackBarZ.Scroll
        UltraChart1.Transform3D.ZRotation = TrackBarZ.Value
        LabelZ.Text = $"Z: {TrackBarZ.Value.ToString}"
    End Sub

    Private Sub TrackBarScale_Scroll(sender As Object, e As EventArgs) Handles TrackBarScale.Scroll
        Try
            ' Unlike the rotation handlers, the scale update is wrapped in Try. If the assignment
            ' throws, the label keeps its previous text and no message is shown.
            UltraChart1.Transform3D.Scale = TrackBarScale.Value
            LabelScale.Text = $"Scale: {TrackBarScale.Value.ToString}"
        Catch ex As Exception

        End Try

    End Sub


    Private Sub TAB_CONTROL_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles TAB_CONTROL.ActiveTabChanged
        ' ActiveTab is read here without the Nothing check used in the grouping handler. The
        ' Backdated Inventory tab triggers no refresh. Analytics rebuilds the main chart.
        ' Inventory Evolution resets oATTEMPT_NUMBER to 0 before reloading, so each visit to that
        ' tab starts its attempt count again.
        Select Case TAB_CONTROL.ActiveTab.Key
            Case "Backdated Inventory"
            Case "Analytics"
                REFRESH_MAIN_CHART()
            Case "Inventory Evolution"
                oATTEMPT_NUMBER = 0
                REFRESH_INVENTORY_EVOLUTION()
        End Select
    End Sub

    Private Sub OpChart_ValueChanged(sender As Object, e As EventArgs) Handles OpChart.ValueChanged
        ' Changing the chart option switches which stats chart is visible.
        SwitchVisibleStatsChart()
    End Sub

End Class
