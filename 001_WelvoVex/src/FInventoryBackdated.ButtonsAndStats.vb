' Handles the backdated inventory form's toolbar buttons, chart label formatting and per-part
' unit-cost statistics. The button handlers switch how grid columns fit, open the GL transaction
' detail and smart-view dialogs against DGV_INVENTORY, and build a dashboard from the grid.
' RunStats queries per-part cost statistics from inventory transactions and writes them into
' columns it adds to T_INV_BACKDATED. RefreshInvStatsChart reads those columns back from the
' filtered grid rows, so it exits quietly until RunStats has added MinMaxDifF. The history chart
' and INVENTORY_BALANCE both read the shared connection string oPRIVATE_CSTRING_SYSADM and
' oDB_VERSION, and the history chart and GL dialog also use MAXDATE.
Imports System.ServiceModel.Channels
Imports BravoBex.FancyCharts.Common
Imports BravoBex.FancyCharts.ViewModels
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports TorroRo.InfraWinHelper
Imports System.Text.RegularExpressions
Imports Infragistics.Win
Imports System.Windows.Controls
Imports Infragistics.Win.UltraWinTabControl
Imports System.ComponentModel.DataAnnotations
Imports BMScommon.SqlScriptsExecutor
Imports System.Collections.ObjectModel


Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chart data label showing the series date as month and year, then on a new line the value
    ''' with one decimal and an "M" suffix, e.g. DATA_VALUE 12.345 renders as "Amt: $12.3M". CDate
    ''' throws if SERIES_LABEL is not convertible to a date.
    ''' </summary>
    Public Class Labels
        Implements Infragistics.UltraChart.Resources.IRenderLabel
        Function ToString(ByVal context As System.Collections.Hashtable) As String Implements Infragistics.UltraChart.Resources.IRenderLabel.ToString
            Return CDate(context("SERIES_LABEL")).ToString("MMM yyyy") & vbCrLf & "Amt: $" & CDec(context("DATA_VALUE")).ToString("N1") & "M"
        End Function
    End Class
    ''' <summary>
    ''' Axis label variant that keeps only the month-and-year part of the series label.
    ''' </summary>
    Public Class X_Axis_Labels
        Implements Infragistics.UltraChart.Resources.IRenderLabel
        Function ToString(ByVal context As System.Collections.Hashtable) As String Implements Infragistics.UltraChart.Resources.IRenderLabel.ToString
            Return CDate(context("SERIES_LABEL")).ToString("MMM yyyy")
        End Function
    End Class

    ''' <summary>
    ''' Toggle state for the scroll-bar button; it starts False, so the first click switches
    ''' auto-fit off.
    ''' </summary>
    Private Property ShowHideGridScrollBar As Boolean
    Private Sub BtnShowGridHorizontalScrollBar_Click(sender As Object, e As EventArgs) Handles BtnShowGridHorizontalScrollBar.Click
        ShowHideGridScrollBar = Not ShowHideGridScrollBar
        ' With AutoFitStyle None, columns keep their auto-sized widths and may exceed the grid
        ' width, which brings up the horizontal scroll bar; ResizeAllColumns squeezes every column
        ' into the visible width instead.
        If ShowHideGridScrollBar = True Then
            DGV_INVENTORY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            AutoSize_DGV_Common(DGV_INVENTORY, True)
        Else
            DGV_INVENTORY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        End If
    End Sub

    Private Sub BtnGetGlBalanceForAlternativeMonth_Click(sender As Object, e As EventArgs) Handles BtnGetGlBalanceForAlternativeMonth.Click
        GetGlBalanceForAlternativeMonth()
    End Sub

    Private Sub BtnGetCompleteCurrentInventoryBalances_Click(sender As Object, e As EventArgs) Handles BtnGetCompleteCurrentInventoryBalances.Click
        ' Opens the GL transaction detail dialog with "%" as the account rather than one account,
        ' the form's site selection, and MAXDATE as the posting date.
        Dim oFGLtransDetails = New FGLtransDetails
        oFGLtransDetails.oCONEXSTRING_SYSADM_GL_TRANS_DETAILS = oPRIVATE_CSTRING_SYSADM

        oFGLtransDetails.oDB_VERSION = oDB_VERSION
        oFGLtransDetails.oGL_ACCOUNT = "%"
        ' With multiple sites selected, the single site id is cleared and the sites go over as the
        ' CSV list; otherwise only the combo's site is passed.
        If ChkSelectMultipleSites.Checked Then
            oFGLtransDetails.oSITE_ID = ""
            oFGLtransDetails.oSelectedSitesCSV = oSelectedSitesCSV
        Else
            oFGLtransDetails.oSITE_ID = CMBO_SITE.Value
        End If
        oFGLtransDetails.oPOSTING_DATE = MAXDATE
        oFGLtransDetails.ShowDialog()
    End Sub

    Private Sub Btn_Save_Layout_Click(sender As Object, e As EventArgs) Handles Btn_Save_Layout.Click
        Try
            ' A missing active tab raises an exception here, which the Catch reports in a message
            ' box; the key comparison is exact and case-sensitive.
            Dim activeTabKey As String = TAB_CONTROL.ActiveTab.Key
            If activeTabKey = "Backdated Inventory" Then
                ' The smart-view dialog works directly on DGV_INVENTORY; the same dialog is used
                ' for loading, with only oLOAD_or_SAVE differing.
                Dim oFSmartViews = New TorroRo.FSmartViewsCommon With {
                .oLOAD_or_SAVE = "Save",
                .oDGV = DGV_INVENTORY
                }
                oFSmartViews.ShowDialog()
            Else
                MsgBox("Select the Backdated Inventory tab and try again", vbInformation, "BMS365")
            End If
        Catch ex As Exception
            MsgBox("Error while saving Smart View ..." & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub
    Private Sub Btn_Load_Layout_Click(sender As Object, e As EventArgs) Handles Btn_Load_Layout.Click
        Try
            Dim activeTabKey As String = TAB_CONTROL.ActiveTab.Key
            If activeTabKey = "Backdated Inventory" Then
                Dim oFSmartViews = New TorroRo.FSmartViewsCommon With {
                .oLOAD_or_SAVE = "Load",
                .oDGV = DGV_INVENTORY
                }
                oFSmartViews.ShowDialog()
            Else
                MsgBox("Select the Backdated Inventory tab and try again", vbInformation, "BMS365")
            End If
        Catch ex As Exception
            MsgBox("Error while saving smart view ..." & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    Private Sub BtnContextMenu_Click(sender As Object, e As EventArgs) Handles BtnContextMenu.Click
        ' Shows the grid's own context menu at a fixed point 100,80 relative to the grid.
        DGV_INVENTORY.ContextMenuStrip.Show(DGV_INVENTORY, New Point(100, 80))
    End Sub
    Private Sub BtnDashboard_Click(sender As Object, e As EventArgs) Handles BtnDashboard.Click
        CreateQuickDashboardFromUltraGrid_Common(DGV_INVENTORY, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the summed material, labor, burden and service balance for parts matching oPART_ID
    ''' with LIKE on one posting date. If any of the four amounts is NULL the row's sum is NULL and
    ''' counts as 0. When the query or connection fails, the message box is shown and the function
    ''' falls through, returning 0.
    ''' </summary>
    Private Function INVENTORY_BALANCE(oPART_ID As String, oPOSTING_DATE As Date, oSITE_ID As String) As Decimal
        Try
            Dim SQLcmd As String
            ' Below version 709 the sum covers every site in the system currency and @oSITE_ID,
            ' though still sent, is not referenced by the query.
            If oDB_VERSION < 709 Then
                SQLcmd = <s><![CDATA[

             SELECT     ISNULL(SUM(ISNULL(INVENTORY_BALANCE.MATERIAL_AMOUNT + INVENTORY_BALANCE.LABOR_AMOUNT + INVENTORY_BALANCE.BURDEN_AMOUNT + INVENTORY_BALANCE.SERVICE_AMOUNT,
                       0)), 0) AS TotAmnt
FROM         INVENTORY_BALANCE INNER JOIN
                      APPLICATION_GLOBAL ON INVENTORY_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
WHERE     (INVENTORY_BALANCE.PART_ID LIKE @oPART_ID) AND (INVENTORY_BALANCE.POSTING_DATE = @oPOSTING_DATE)

             ]]></s>.Value


            Else
                ' From version 709 balances count only in the functional currency of an active
                ' accounting entity that owns the site, grouped by site and limited by HAVING to
                ' @oSITE_ID; when that site has no rows no record comes back.
                SQLcmd = <s><![CDATA[

SELECT     ISNULL(SUM(ISNULL(INVENTORY_BALANCE.MATERIAL_AMOUNT + INVENTORY_BALANCE.LABOR_AMOUNT + INVENTORY_BALANCE.BURDEN_AMOUNT + INVENTORY_BALANCE.SERVICE_AMOUNT,
                       0)), 0) AS TotAmnt, INVENTORY_BALANCE.SITE_ID
FROM         INVENTORY_BALANCE INNER JOIN
                      SITE ON INVENTORY_BALANCE.SITE_ID = SITE.ID INNER JOIN
                          (SELECT     ID AS ENTITY_ID, FUNCTIONAL_CURRENCY_ID
                            FROM          ACCOUNTING_ENTITY
                            WHERE      (STATUS = 'A')) AS ae ON SITE.ENTITY_ID = ae.ENTITY_ID AND INVENTORY_BALANCE.CURRENCY_ID = ae.FUNCTIONAL_CURRENCY_ID
WHERE     (INVENTORY_BALANCE.PART_ID LIKE @oPART_ID) AND (INVENTORY_BALANCE.POSTING_DATE = @oPOSTING_DATE)
GROUP BY INVENTORY_BALANCE.SITE_ID
HAVING      (INVENTORY_BALANCE.SITE_ID = @oSITE_ID)

             ]]></s>.Value
            End If


            Using cn = New SqlConnection(oPRIVATE_CSTRING_SYSADM)
                Dim cmd = New SqlCommand(SQLcmd, cn)
                ' Timeout is 1200 seconds, i.e. twenty minutes, for large balance tables.
                cmd.CommandTimeout = 1200
                cmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
                cmd.Parameters("@oPART_ID").Value = oPART_ID
                cmd.Parameters.Add("@oPOSTING_DATE", SqlDbType.DateTime)
                cmd.Parameters("@oPOSTING_DATE").Value = oPOSTING_DATE
                cmd.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                cmd.Parameters("@oSITE_ID").Value = oSITE_ID
                cn.Open()
                ' ExecuteScalar takes the first column of the first row, so the SITE_ID column of
                ' the newer query is ignored; a missing row gives Nothing, which converts to 0 as
                ' a Decimal.
                Return cmd.ExecuteScalar()
            End Using
        Catch ex As Exception
            MsgBox("Error while calculating Inventory Balances" & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Function

    ''' <summary>
    ''' Builds per-part cost statistics and merges them into T_INV_BACKDATED so the grid and stats
    ''' chart can show them.
    ''' </summary>
    Private Sub RunStats()
        Try

            ' New Stats for Part
            Dim oStatsForCalculated As New DataTable
            ' Unit cost per transaction is the four actual costs over QTY, e.g. 100+20+10+0 over a
            ' QTY of 10 gives 13; QTY <> 0 avoids division by zero. Parts are upper-cased with
            ' NULL as an empty string, and STDEV of a single transaction is NULL, reported as 0.
            Dim SqlCmd = <s><![CDATA[
SELECT        UPPER(ISNULL(PART_ID, '')) AS Part, COUNT(TRANSACTION_ID) AS TotTrxs, MIN((ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) / QTY) AS MinTotUnitCost, 
                         AVG((ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) / QTY) AS AvgTotUnitCost, MAX((ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) / QTY) 
                         AS MaxTotUnitCost, ISNULL(STDEV((ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) / QTY), 0) AS StdDevTotUnitCost
FROM            INVENTORY_TRANS
WHERE        (QTY <> 0) AND (CASE WHEN TRANSFER_TRANS_ID IS NULL THEN 'N' ELSE 'Y' END LIKE @IsTransferTrx)
GROUP BY UPPER(ISNULL(PART_ID, ''))
ORDER BY UPPER(ISNULL(PART_ID, ''))

 ]]></s>.Value
            Dim oIsTransferTrx As String = ""
            ' With FIFO by location the pattern "%" includes transfer transactions; otherwise only
            ' non-transfer rows ('N') count.
            If oFIFO_BY_LOCATION Then
                oIsTransferTrx = "%"
            Else
                oIsTransferTrx = "N"
            End If
            Dim oSqlCmd As New SqlClient.SqlCommand
            oSqlCmd.CommandText = SqlCmd
            oSqlCmd.Parameters.Add("@IsTransferTrx", SqlDbType.VarChar)
            oSqlCmd.Parameters("@IsTransferTrx").Value = oIsTransferTrx
            GenericTableFillerSql(oStatsForCalculated, oSqlCmd, oPRIVATE_CSTRING_SYSADM, True)
            oSqlCmd = Nothing
            '' Add Columns form Stats
            For Each oStColumn As DataColumn In oStatsForCalculated.Columns
                If Not Me.DsInventory.T_INV_BACKDATED.Columns.Contains(oStColumn.ColumnName) Then
                    Dim oDataColumn As New DataColumn
                    oDataColumn.ColumnName = oStColumn.ColumnName
                    oDataColumn.DefaultValue = 0
                    oDataColumn.DataType = oStColumn.DataType
                    oDataColumn.AllowDBNull = True
                    Me.DsInventory.T_INV_BACKDATED.Columns.Add(oDataColumn)
                End If
            Next
            ' Computed column for the cost spread, e.g. max 15 and min 12 give 3; it is added
            ' after the stats columns because its expression references them.
            If Not Me.DsInventory.T_INV_BACKDATED.Columns.Contains("MinMaxDifF") Then
                Dim oDataColumn As New DataColumn
                oDataColumn.ColumnName = "MinMaxDifF"
                oDataColumn.DataType = GetType(System.Decimal)
                oDataColumn.DefaultValue = 0
                oDataColumn.Expression = "MaxTotUnitCost - MinTotUnitCost"
                Me.DsInventory.T_INV_BACKDATED.Columns.Add(oDataColumn)
            End If

            ''Update Inv_Backdated with calculated Misc Values like stats 
            Dim oCurrentPart As String
            For i As Integer = 0 To Me.DsInventory.T_INV_BACKDATED.Rows.Count - 1
                ' Single quotes are doubled so parts containing an apostrophe still form a valid
                ' Select filter.
                oCurrentPart = Me.DsInventory.T_INV_BACKDATED(i).Part.Replace("'", "''")
                ' If a backdated part has no stats row, indexing (0) throws and the Catch stops
                ' the loop, leaving that row and all later rows without stats.
                Dim oRowStatsForCalculated As DataRow = oStatsForCalculated.Select("Part = '" & oCurrentPart & "'")(0)
                ''Add Stats Data
                For Each StatsCol As DataColumn In oStatsForCalculated.Columns
                    ' Part is the match key and is not copied; MinMaxDifF is not in the stats
                    ' table, so its computed values are never written over.
                    If StatsCol.ColumnName <> "Part" Then
                        Me.DsInventory.T_INV_BACKDATED(i)(StatsCol.ColumnName) = oRowStatsForCalculated(StatsCol.ColumnName)
                    End If
                Next
            Next

        Catch ex As Exception
            MsgBox("Error while calculating Stats " & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the stats chart from the rows currently passing the grid filter, skipping group-by
    ''' rows, so the chart follows the user's filters.
    ''' </summary>
    Private Sub RefreshInvStatsChart()
        Try
            ' Runs only when stats are enabled, the chart option is "Chart Stats", and RunStats
            ' has already added the stats columns.
            If Not ChckAddInvStatsAndChart.Checked Then Exit Sub
            If OpChart.Value <> "Chart Stats" Then Exit Sub
            If Not DsInventory.T_INV_BACKDATED.Columns.Contains("MinMaxDifF") Then Exit Sub
            Dim oFilteredRows As UltraGridRow() = DGV_INVENTORY.Rows.GetFilteredInNonGroupByRows()
            Dim InvStatsForChart As New System.Collections.ObjectModel.ObservableCollection(Of InvStatsDataPoint)
            Dim InvStatsDataPoint As InvStatsDataPoint
            For i As Integer = 0 To oFilteredRows.Count - 1
                InvStatsDataPoint = New InvStatsDataPoint
                InvStatsDataPoint.Part = oFilteredRows(i).Cells("Part").Value
                InvStatsDataPoint.TotTrxs = oFilteredRows(i).Cells("TotTrxs").Value
                InvStatsDataPoint.MinTotUnitCost = oFilteredRows(i).Cells("MinTotUnitCost").Value
                InvStatsDataPoint.MinTotUnitCost = oFilteredRows(i).Cells("MinTotUnitCost").Value
                InvStatsDataPoint.AvgTotUnitCost = oFilteredRows(i).Cells("AvgTotUnitCost").Value
                InvStatsDataPoint.MaxTotUnitCost = oFilteredRows(i).Cells("MaxTotUnitCost").Value
                InvStatsDataPoint.StdDevTotUnitCost = oFilteredRows(i).Cells("StdDevTotUnitCost").Value
                InvStatsDataPoint.DiffMinMax = oFilteredRows(i).Cells("MinMaxDifF").Value
                InvStatsForChart.Add(InvStatsDataPoint)
            Next

            ''Fill the Chart InvStats
            If Not IsNothing(InvStatsForChart) Then
                ' A new view model replaces the chart's DataContext on every refresh rather than
                ' updating the previous collection.
                Dim ViewModelInvStats As New InvStatsViewModel(InvStatsForChart)
                InventoryStatsChart1.DataContext = ViewModelInvStats
            End If
        Catch ex As Exception
            MsgBox("Error while Refreshing Inv Stats Chart " & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub
    ''' <summary>
    ''' Charts the cost history of the active grid row's part, warehouse and site up to MAXDATE,
    ''' titled "Part - Description".
    ''' </summary>
    Private Sub RefreshPartInvTransHistoryChart()
        ' 'History of Part Cost
        Try
            ' With no active row there is no part to chart, so the chart keeps its previous data.
            If IsNothing(DGV_INVENTORY.ActiveRow) Then Exit Sub

            'GetDataForChart the Chart InvTransHistory
            Dim InvTransHistoryForChart As ObservableCollection(Of InvTransHistoryDataPoint) = InvTransHistory.GetDataForChart(oPRIVATE_CSTRING_SYSADM, MAXDATE, CStr(DGV_INVENTORY.ActiveRow.Cells("Part").Value), CStr(DGV_INVENTORY.ActiveRow.Cells("Whs").Value), CStr(DGV_INVENTORY.ActiveRow.Cells("SiteId").Value), oDB_VERSION)
            Dim ChartTiltleInvTransHistory As String = DGV_INVENTORY.ActiveRow.Cells("Part").Value & " - " & DGV_INVENTORY.ActiveRow.Cells("Description").Value
            If Not IsNothing(InvTransHistoryForChart) Then
                Dim ViewModelInvTransHistory As New InvTransHistoryViewModel(ChartTiltleInvTransHistory, InvTransHistoryForChart)
                InvTransHistoryChart1.DataContext = ViewModelInvTransHistory
                ' ShowHideSeries runs after the new DataContext is assigned, so it acts on the
                ' freshly bound series.
                InvTransHistoryChart1.ShowHideSeries()
            End If
            oChiv.TE("Refresh part history chart")

        Catch ex As Exception
            MsgBox("Error while refreshing part history chart " & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

End Class
