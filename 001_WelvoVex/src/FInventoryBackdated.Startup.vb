' Prepares the inventory valuation form for the chosen database and starts a valuation run.
' STARTING builds the SYSADM connection string, loads posting dates into two combos, and sets up
' footer summaries on both grids. It then reads the costing configuration through
' FillAplicationGlobalForTargetVisualVersion and sets labels and columns from it. ClearData
' empties the result tables, the site selection and the chart data. REFRESH_INVENTORY_DATA checks
' the date and site choices, passes a fill mode to the background worker and waits on a modal
' progress dialog before post-processing. The shared fields it depends on (connection string,
' oDB_VERSION, costing flags, MAXDATE) are set by STARTING or at the start of the refresh.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.ComponentModel

Imports TORSATRA3SharedTools
Imports TORSATRA3SharedTools.CommonDatabaseOperations
Imports visinfoGeneric.VisualInfoOperations

Imports BMScommon

Imports TORSATRAFinHelperCommon.BackdatedInvHelper
Imports TORSATRAFinHelperCommon.NetCoreResponseObjs
Imports Humanizer
Imports Newtonsoft

Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"


    ''' <summary>
    ''' WithEvents lets this form handle events raised by the progress dialog; a new instance is
    ''' created for every refresh.
    ''' </summary>
    Private WithEvents m_Progress As FProgress


#End Region

#Region "TOP MENU / DATABASE SELECTION / VALIDATIIONS"


    ''' <summary>
    ''' Runs once a database is chosen. All setup is inside one Try, so any failure shows a single
    ''' message box and this call does not set ALL_CONTROLS_LOADED to True.
    ''' </summary>
    Private Sub STARTING()

        Try

            ' The caption carries the selected database name, so the user can see which database
            ' the figures come from.
            Me.Text = "Inventory \ " & CMBO_DATABASES.Text

            'INITIALIZE
            PANEL_MAIN_DATES.Enabled = True


            'STORE INFO GLOBAL 
            oPRIVATE_CSTRING_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;" & _
                                                 "User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20" 'REQ 101


            'INITIALIZE VISUAL_INFO AVAILABLE
            oBDI_VisualInfoAllApps = New BMScommon.VisualInfoAllApps()
            ' The connection string must be assigned before RefreshVisualInfo, which reads from
            ' that database.
            oBDI_VisualInfoAllApps.ConnectionStringSysadmSql = oPRIVATE_CSTRING_SYSADM
            oBDI_VisualInfoAllApps.RefreshVisualInfo()

            'REFRESH GAUGE SETTINGS
            REFRESH_GAUGE_SETTING_FOR_SELECTED_DATABASE()

            'SHOW POSTING DATES AVAILABLE / MOST RECENT FIRST
            DsInventory.T_POSTING_DATES.Clear()

            Dim oxe2 As XElement
            Dim oSQL_STR_post As String
            ' The XML literal with CDATA holds multi-line SQL without string concatenation; .Value
            ' returns the raw query text.
            oxe2 = <s><![CDATA[
SELECT        POSTING_DATE
FROM            INVENTORY_BALANCE
GROUP BY POSTING_DATE
ORDER BY POSTING_DATE DESC
 ]]></s>

            oSQL_STR_post = oxe2.Value
            ' The command gets only its text; the connection string is passed separately to
            ' GenericTableFiller.
            Dim oCMD_POSTING As New SqlCommand
            oCMD_POSTING.CommandText = oSQL_STR_post


            GenericTableFiller(DsInventory.T_POSTING_DATES, oCMD_POSTING, oPRIVATE_CSTRING_SYSADM)
            oCMD_POSTING = Nothing


            'FOR DGV_INV_BALANCE_BY_GL
            CMBO_POSTING_DATES.Items.Clear()
            CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Items.Clear()
            ' Each distinct posting date, newest first, goes into both combos in the same order as
            ' a short date string. REFRESH_INVENTORY_DATA later turns that text back into a date
            ' with CDate.
            For Each RP_POSTINGs As DsInventory.T_POSTING_DATESRow In DsInventory.T_POSTING_DATES
                'MSG-007
                CMBO_POSTING_DATES.Items.Add(RP_POSTINGs.POSTING_DATE.ToShortDateString)

                'MSG-001
                CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Items.Add(RP_POSTINGs.POSTING_DATE.ToShortDateString)
            Next

            'GRID DETAIL OFF BY DEFAULT
            CHK_SHOW_WHS_DETAIL.Checked = False

            'CLEAR EXISTING SUMMARY ROWS 
            DGV_INVENTORY.DisplayLayout.Bands.Item(0).Summaries.Clear()

            ' The summaries are cleared first, so running STARTING again for another database does
            ' not add a second set of summaries.
            With DGV_INVENTORY.DisplayLayout.Bands.Item(0)
                'DETAIL LINE
                'DETAIL SUMMARIES 
                .Summaries.Add("TOT_MATCOST", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("MaterialCost"))
                .Summaries.Add("TOT_LABCOST", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("LaborCost"))
                .Summaries.Add("TOT_BURCOST", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("BurdenCost"))
                .Summaries.Add("TOT_SERCOST", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("ServiceCost"))

                'FOOTER 
                .Summaries.Add("COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("TotCost"))
                .Summaries.Add("ESTIMATED_COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("CalcValByWhsWhenFIFObyPart"))

                .Summaries.Add("INV_BAL_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("InventoryBalance"))
                .Summaries.Add("DIFF_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Difference"))
                .Summaries.Add("TOTCONSUMP", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("DollarsConsumed"))

                ' The loop styles every summary added so far with the currency format, which puts
                ' a literal $ before the number. For example, 1234567.5 shows as $1,234,567.50,
                ' and 0.5 shows as $.50 because # prints no leading zero.
                For Each oGSUM As Object In DGV_INVENTORY.DisplayLayout.Bands.Item(0).Summaries
                    oGSUM.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    oGSUM.DisplayFormat = "${0:###,###,###.00}"

                    oGSUM.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                Next

                'TURNS IS AN AVE
                .Summaries.Add("TURNS_AVE", Infragistics.Win.UltraWinGrid.SummaryType.Average, .Columns.Item("Turns"))
                ' TURNS_AVE is added after the loop, so it keeps its own plain average format. For
                ' example, 4.256 displays as 4.26.
                DGV_INVENTORY.DisplayLayout.Bands.Item(0).Summaries.Item("TURNS_AVE").Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                DGV_INVENTORY.DisplayLayout.Bands.Item(0).Summaries.Item("TURNS_AVE").DisplayFormat = "{0:###.00}"
                DGV_INVENTORY.DisplayLayout.Bands.Item(0).Summaries.Item("TURNS_AVE").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            End With


            'CLEAR EXISTING SUMMARY ROWS 
            DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands.Item(0).Summaries.Clear()

            ' All GL grid summaries are sums, including the comparison columns for the other
            ' posting date.
            With DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands.Item(0)

                .Summaries.Add("TOT_MAT", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Material"))
                .Summaries.Add("TOT_LAB", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Labor"))
                .Summaries.Add("TOT_BUR", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Burden"))
                .Summaries.Add("TOT_SER", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Service"))
                .Summaries.Add("TOT_TOT", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Total"))

                .Summaries.Add("TOT_GLBalance", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("GLBalance"))
                .Summaries.Add("TOT_Difference", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("Difference"))

                .Summaries.Add("TOT_TotalOtherPostingDate", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("TotalOtherPostingDate"))
                .Summaries.Add("TOT_GLBalanceOtherPostingDate", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("GLBalanceOtherPostingDate"))
                .Summaries.Add("TOT_DifferenceOtherPostingDate", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns.Item("DifferenceOtherPostingDate"))

                'TOTALS
                For Each oGSUM As Object In DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands.Item(0).Summaries
                    oGSUM.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    oGSUM.DisplayFormat = "${0:###,###,###.00}"

                    oGSUM.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                Next

            End With

            ' oDB_VERSION has to be set here, before FillAplicationGlobalForTargetVisualVersion,
            ' which picks its source table from it. The site list is filled once for each grid.
            oDB_VERSION = GetVisualVersion(oPRIVATE_CSTRING_SYSADM)
            PopulateSiteList(oDB_VERSION, LblSite, CMBO_SITE, DGV_INVENTORY, oPRIVATE_CSTRING_SYSADM)
            PopulateSiteList(oDB_VERSION, LblSite, CMBO_SITE, DGV_INV_BALANCE_BY_GL, oPRIVATE_CSTRING_SYSADM)

            LBL_VERSION.Text = "Visual Version: " & oDB_VERSION

            FillAplicationGlobalForTargetVisualVersion(oPRIVATE_CSTRING_SYSADM)
            Dim oCostBetweenLevelsMsg As String = ""
            Dim oFifoMsg As String = ""

            ' If no configuration row came back, the costing method and both flags keep their
            ' earlier values, and the message strings stay empty.
            If DsInventory.APPLICATION_GLOBAL.Count > 0 Then
                oPRIVATE_COSTING_METHOD = DsInventory.APPLICATION_GLOBAL.Item(0).COSTING_METHOD

                ' Any interlevel value other than "S", including an empty one, folds costs to
                ' material. Only "S" keeps the four cost buckets separate.
                If DsInventory.APPLICATION_GLOBAL.Item(0).COSTING_INTERLEVEL <> "S" Then
                    oFOLD_TO_MATERIAL_COST = True
                    oCostBetweenLevelsMsg = "Cost between levels: Fold to Material."
                Else
                    oFOLD_TO_MATERIAL_COST = False
                    oCostBetweenLevelsMsg = "Cost between levels: Keep Separate Costs."
                End If

                ' Only "Y" means FIFO by location. Any other value means FIFO by part, where
                ' warehouse values are estimated, as the CalcValByWhsWhenFIFObyPart column shows.
                If DsInventory.APPLICATION_GLOBAL.Item(0).FIFO_BY_LOCATION <> "Y" Then
                    oFIFO_BY_LOCATION = False
                    oFifoMsg = "FIFO by Part. Values by warehouses are estimated."

                Else
                    oFIFO_BY_LOCATION = True
                    oFifoMsg = "FIFO method is by Part Location."
                End If

            End If

            ' "A" shows the configuration message and the consumption panel. "S" shows the
            ' standard cost source option instead. Any other code hides both and reports the
            ' method as unsupported.
            Select Case oPRIVATE_COSTING_METHOD
                Case "A"

                    LBL_APP_GLOBAL_MSG.Text = oCostBetweenLevelsMsg & "  " & oFifoMsg
                    OP_STD_COST_SOURCE.Visible = False
                    LblStdCostSource.Visible = False

                    PanelConsumption.Visible = True

                Case "S"
                    LBL_APP_GLOBAL_MSG.Text = "Costing Method: Standard Cost"

                    OP_STD_COST_SOURCE.Visible = True
                    LblStdCostSource.Visible = True

                    PanelConsumption.Visible = False

                Case Else
                    LBL_APP_GLOBAL_MSG.Text = "Costing Method not supported"

                    OP_STD_COST_SOURCE.Visible = False
                    LblStdCostSource.Visible = False

                    PanelConsumption.Visible = False

            End Select

            ' When folding, the four bucket columns are hidden and removed from the column
            ' chooser. The Else branch only puts them back in the chooser and leaves their Hidden
            ' state as it is.
            If oFOLD_TO_MATERIAL_COST Then
                With DGV_INVENTORY.DisplayLayout.Bands(0)
                    .Columns("MaterialCost").Hidden = True
                    .Columns("LaborCost").Hidden = True
                    .Columns("BurdenCost").Hidden = True
                    .Columns("ServiceCost").Hidden = True

                    .Columns("MaterialCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    .Columns("LaborCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    .Columns("BurdenCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    .Columns("ServiceCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End With

            Else
                'KEEP SEPARATE MAT, LAB, BUR, SER
                With DGV_INVENTORY.DisplayLayout.Bands(0)

                    .Columns("MaterialCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                    .Columns("LaborCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                    .Columns("BurdenCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                    .Columns("ServiceCost").ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False

                End With
            End If



            ' Reached only when every step above succeeded.
            ALL_CONTROLS_LOADED = True


            AdjustMainGridColumnsAutoFit()


        Catch ex As Exception
            MsgBox("Error while selecting database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Loads one costing configuration row into APPLICATION_GLOBAL. Databases below version 709
    ''' read the APPLICATION_GLOBAL table, and later versions read ACCOUNTING_ENTITY. For example,
    ''' version 708 uses the first query and 709 uses the second.
    ''' </summary>
    Private Sub FillAplicationGlobalForTargetVisualVersion(oConnectionString As String)
        Try

            'CLEAR APPLICATION_GLOBAL TABLE
            DsInventory.APPLICATION_GLOBAL.Clear()
            'FOR VERSION LOWER 709
            'FOR VERSION GREATER OR EQUAL TO  709
            'FILL COSTING_INTERLEVEL/ COSTING_METHOD// FIFO BY LOCATION FROM ACCOUNTING ENTITY TABLE

            If oDB_VERSION < 709 Then

                'FIND TABLE  APPLICATION_GLOBAL
                Dim oxe As XElement
                Dim oSQL_STR_glob As String

                oxe = <s><![CDATA[

SELECT        ID, COSTING_INTERLEVEL, COSTING_METHOD, FIFO_BY_LOCATION
FROM            APPLICATION_GLOBAL

 ]]></s>

                oSQL_STR_glob = oxe.Value

                ' The Using block disposes the connection even if Fill throws.
                Using oConn As New SqlClient.SqlConnection(oConnectionString)

                    oConn.Open()
                    Using oDA_appGLO As New SqlClient.SqlDataAdapter(oSQL_STR_glob, oConn)
                        oDA_appGLO.Fill(DsInventory.APPLICATION_GLOBAL)
                    End Using
                    oConn.Close()

                End Using
            Else

                'FIND TABLE  ACCOUNTING_ENTITY
                Dim oxe As XElement
                Dim oSQL_STR_glob As String

                ' The constant 1 stands in for ID, so this row fills the same typed table as the
                ' older query. TOP (1) limits the result to one active entity row.
                oxe = <s><![CDATA[

SELECT     TOP (1) 1 as ID, COSTING_INTERLEVEL, COSTING_METHOD, FIFO_BY_LOCATION
FROM         ACCOUNTING_ENTITY
WHERE     (STATUS = 'A')

 ]]></s>

                oSQL_STR_glob = oxe.Value

                Using oConn As New SqlClient.SqlConnection(oConnectionString)

                    oConn.Open()
                    Using oDA_appGLO As New SqlClient.SqlDataAdapter(oSQL_STR_glob, oConn)
                        oDA_appGLO.Fill(DsInventory.APPLICATION_GLOBAL)
                    End Using
                    oConn.Close()

                End Using
            End If
        Catch ex As Exception
            ' After showing its own message, the exception is rethrown, so STARTING's handler also
            ' reports it and its remaining setup is skipped.
            MsgBox("Error while gathering Visual costing configuration..." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets everything a previous run produced, so results from another database or site
    ''' selection are not shown.
    ''' </summary>
    Private Sub ClearData()

        DsInventory.T_INV_BACKDATED.Clear()
        DsInventory.INV_BALANCE_BY_GL.Clear()
        DsInventory.INVENTORY_BALANCE_EVOLUTION.Clear()

        oSelectedSites.Clear()
        oSelectedSitesCSV = ""


        ' The first chart's DataContext is set to Nothing, while the transaction history chart
        ' gets a fresh, empty view model.
        If Not IsNothing(InventoryStatsChart1) Then

            Dim InternalviewModelg As New BravoBex.FancyCharts.ViewModels.InvStatsViewModel

            InventoryStatsChart1.DataContext = Nothing
        End If

        If Not IsNothing(InvTransHistoryChart1) Then
            Dim viewModeltx As New BravoBex.FancyCharts.ViewModels.InvTransHistoryViewModel
            InvTransHistoryChart1.DataContext = viewModeltx
        End If

    End Sub


#End Region

#Region "MENU PROCESSES BUSINESS LOGIC"


    'UI
    Private Sub REFRESH_INVENTORY_DATA()
        ' Every call, including the retry from the Catch block, increases oATTEMPT_NUMBER. A
        ' failure retries while the count is below 4 and shows the error once it reaches 4.
        Try
            oATTEMPT_NUMBER += 1
            Lbl_Tot_Inventory.Text = "-"

            Cursor.Current = Cursors.WaitCursor

            'VALIDATE A POSTING DATE  SELECTED
            If Not CHK_RECONCILE_WITH_INV_BAL.Checked Then
                ' Without reconciliation the date comes from the picker with the time removed.
                ' With it, the date must come from a posting date in the combo.
                MAXDATE = DT_PICKER.Value.Date
            Else
                If CMBO_POSTING_DATES.Text.Length < 1 Then
                    MsgBox("Please select a valid posting date...", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                Else
                    ' CDate parses the combo text using the current culture, the same culture that
                    ' formatted it in STARTING.
                    MAXDATE = CDate(CMBO_POSTING_DATES.Text)
                End If
            End If


            ' In multi-site mode at least one site is required, and the "%" wildcard is refused
            ' because it belongs to single selection.
            If ChkSelectMultipleSites.Checked Then
                If oSelectedSites.Count = 0 Then
                    MsgBox("Please select at least one site", MsgBoxStyle.Information, "TORSATRA365")
                    CMBO_SITE.Focus()
                    Exit Sub
                End If

                If oSelectedSites.Contains("%") Then
                    MsgBox("Uncheck 'Select Multiple Sites' if you want to select ALL (%)", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If
            End If


            DsInventory.T_INV_BACKDATED.Clear()

            ' List change events are switched off so the grids are not updated row by row while
            ' the worker fills the bound tables.
            T_INV_BACKDATEDBindingSource.RaiseListChangedEvents = False
            INV_BALANCE_BY_GLBindingSource.RaiseListChangedEvents = False

            'CALL BY WORKER
            Dim oListOfParams(0) As Object
            '_______________________________________


            If CHK_SHOW_WHS_DETAIL.Checked Then
                ' The worker receives a one-element array naming the fill mode. Warehouse plus
                ' location detail uses Fill_Grouped_Whs_and_Loc, warehouse detail alone uses
                ' Fill_Grouped_Whs, and no detail uses FillBy.
                If CHK_SHOW_LOC_DETAILS.Checked Then
                    oListOfParams(0) = "Fill_Grouped_Whs_and_Loc"
                Else
                    oListOfParams(0) = "Fill_Grouped_Whs"

                End If

            Else

                oListOfParams(0) = "FillBy"
            End If


            ' RunWorkerAsync throws if the worker is already busy; that exception lands in the
            ' Catch below and counts as an attempt.
            BGW_INV_VALUATION.RunWorkerAsync(oListOfParams)

            'SHOW PROGRESS
            m_Progress = New FProgress

            ' ShowDialog blocks this method, so the steps below run only after the progress dialog
            ' closes, which the code treats as the worker being finished.
            m_Progress.ShowDialog()

            'WORKER FINISHED 

            'REMOVE INTERNAL SPACES
            VerifyPartsWithSpaces()

            ' Material consumption is worked out only on request and only after the valuation data
            ' is in place.
            If CHK_MATERIAL_CONSUMPTION.Checked Then
                CALCULATE_MATERIAL_CONSUMPTION()
            End If

        Catch ex As Exception
            ' Calling the method again repeats validation and the whole run, using the shared
            ' attempt counter to stop after the limit.
            If oATTEMPT_NUMBER < 4 Then
                oChiv.TE("Server not responding while calc Inventory")
                Lbl_now_doing.Text = "Server not responding. Trying again..."
                Lbl_now_doing.Refresh()

                REFRESH_INVENTORY_DATA()

            Else
                MsgBox("Error while calculating Inventory" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End If

        End Try
    End Sub

#End Region

End Class
