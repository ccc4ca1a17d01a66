' Drives the gross-profit screen of F_GP. Choosing a database rebuilds the shared connection
' string, reloads the period, currency and site lists and the Reveal dashboard, then refreshes the
' summary grid. Any change to mode, currency, dates or sites clears the computed GP tables, so
' results never outlive the inputs that produced them. Recalculation checks the selections,
' optionally deletes overlapping data-warehouse rows, and hands a GPCalculationsParameters object
' to the Worker BackgroundWorker, whose steps run behind a modal FProgress dialog. When Worker
' finishes, the grids are released, voided invoices are reported, and the user may save through
' BGW_SAVE before the summary and pivot are refreshed.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports System.Reflection
Imports Reveal.Sdk
Imports System.Threading
Imports BMScommon

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form

    '###########################################################################################################

    Private Sub OP_ACTION_ValueChanged(sender As Object, e As EventArgs) Handles OP_ACTION.ValueChanged
        Try
            ' Switching the action changes which inputs apply, so results computed under the
            ' previous mode are discarded first.
            CLEAR_WORKING_DATA()

            ' Data mining works on the start period only, so the end date and descending-order
            ' options are hidden, the ship-to skip option is shown and site selection is enabled;
            ' the other branch reverses each of these.
            If OP_ACTION.CheckedItem.DataValue = "DATA_MINING_FROM_VISUAL" Then
                ChkSkipShipToAddressDuringDataMining.Visible = True
                ChkLoadDataInDescOrder.Visible = False
                CMBO_END_DATE.Visible = False
                LBL_END_DATE.Visible = False

                LblSites.Enabled = True
                DropDownEntitiesSites.Enabled = True

                ' The toolbar is only altered once oControlsLoaded is set; in data mining the
                ' Refresh tool becomes a Run tool and Load All DW is disabled.
                If oControlsLoaded = True Then
                    ultraToolbarsManager1.Tools("Refresh").SharedProps.Caption = "Run"
                    ultraToolbarsManager1.Tools("Refresh").SharedPropsInternal.AppearancesLarge.Appearance.Image = My.Resources.eb_Run


                    ultraToolbarsManager1.Tools("Load All DW").SharedProps.Enabled = False
                End If
            Else
                ChkSkipShipToAddressDuringDataMining.Visible = False
                ChkLoadDataInDescOrder.Visible = True
                CMBO_END_DATE.Visible = True
                LBL_END_DATE.Visible = True

                ' Restores the Refresh caption and image and re-enables Load All DW, mirroring the
                ' data mining branch.
                If oControlsLoaded = True Then
                    ultraToolbarsManager1.Tools("Refresh").SharedProps.Caption = "Refresh"
                    ultraToolbarsManager1.Tools("Refresh").SharedPropsInternal.AppearancesLarge.Appearance.Image = My.Resources.eb_Refresh2

                    ultraToolbarsManager1.Tools("Load All DW").SharedProps.Enabled = True
                End If


                ' Sites can only be picked in data mining mode; here the picker is disabled but
                ' keeps its last selection.
                LblSites.Enabled = False
                DropDownEntitiesSites.Enabled = False

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    '###########################################################################################################
    Private Sub CMBO_CUR_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_CUR.ValueChanged
        ' Each parameter change clears computed results, so the grids never show figures for a
        ' different currency or period than the one selected.
        CLEAR_WORKING_DATA()
    End Sub

    '###########################################################################################################
    Private Sub CMBO_START_DATE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_START_DATE.ValueChanged
        CLEAR_WORKING_DATA()
    End Sub

    '###########################################################################################################
    Private Sub CMBO_END_DATE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_END_DATE.ValueChanged
        CLEAR_WORKING_DATA()
    End Sub

    '###########################################################################################################
    Private Sub ChkConsolidateSites_CheckedChanged(sender As Object, e As EventArgs) Handles ChkConsolidateSites.CheckedChanged
        ' Column visibility is recomputed before the summary reloads, since consolidation swaps
        ' the SITES column for SITE_ID.
        ConsolidateSites()
        RefreshGpSummary(CStr(CMBO_DATABASES.Value))
    End Sub

    '###########################################################################################################
    Private Sub TreeEntitySites_AfterCheck(sender As Object, e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles TreeEntitySites.AfterCheck
        ' Any check change invalidates computed results; the combos are kept because they are
        ' loaded per database, not per site.
        CLEAR_ALL_EXCEPT_COMBOS()
        SelectedSitesList.Clear()
        SelectedSitesStringForInClauseSql = ""

        ' Sites sit two levels below the root (root, branch, site), and only checked site nodes at
        ' that level are collected.
        For Each oBranch As Infragistics.Win.UltraWinTree.UltraTreeNode In TreeEntitySites.Nodes(0).Nodes
            For Each oSite As Infragistics.Win.UltraWinTree.UltraTreeNode In oBranch.Nodes
                If oSite.CheckedState = CheckState.Checked Then SelectedSitesList.Add(oSite.Text)
            Next
        Next

        If SelectedSitesList.Count > 0 Then
            Dim oStrBld As New StringBuilder
            For Each oSiteName As String In SelectedSitesList
                oStrBld.Append("'" & oSiteName & "',")
            Next
            ' Builds a quoted list for an SQL IN clause and trims the trailing comma, e.g. sites A
            ' and B give 'A','B'; with no checked sites the string stays empty, which
            ' RECALCULATE_ALL_FIGURES treats as no site selected.
            SelectedSitesStringForInClauseSql = oStrBld.ToString.Remove(oStrBld.Length - 1, 1)
        End If
        ' The drop-down shows the same list without quotes, e.g. A,B.
        Me.DropDownEntitiesSites.Text = SelectedSitesStringForInClauseSql.Replace("'", "")

        ' Persisted so LOAD_COMBOS can re-check these sites the next time the tree is built.
        My.Settings.LastSelectedSitesGP = SelectedSitesStringForInClauseSql
        My.Settings.Save()

    End Sub

    '###########################################################################################################
    Private Sub ChkLoadDataInDescOrder_CheckedChanged(sender As Object, e As EventArgs) Handles ChkLoadDataInDescOrder.CheckedChanged
        ' Only the summary is reloaded; computed GP tables are left as they are.
        RefreshGpSummary(CStr(CMBO_DATABASES.Value))
    End Sub

    '###########################################################################################################
    Private Sub Starting()
        Try
            If Not oControlsLoaded Then Return 'This is to initialize or refresh the datasource for the combos. This will redo everything
            If IsNothing(CMBO_DATABASES.Value) Then Return 'no ls database is selected

            ' CLEAR_ALL_DATA also empties the currency combo, which LOAD_COMBOS refills for the
            ' new database.
            CLEAR_ALL_DATA()

            ' Rebuilt for the catalog chosen in CMBO_DATABASES and shared with oVisualInfoAllApps
            ' and oFinBoardHelper, so later queries in this module target the same database.
            CstringSysadm_GP = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"
            oVisualInfoAllApps.ConnectionStringSysadmSql = CstringSysadm_GP
            ' Must precede LOAD_COMBOS and ConsolidateSites, which both branch on DbVersion and
            ' Sites.Count.
            oVisualInfoAllApps.RefreshVisualInfo()  'This is to get the DbVersion and sites
            oFinBoardHelper.Cstring = CstringSysadm_GP

            LOAD_COMBOS()
            ConsolidateSites()

            'Load Reveal dashboard
            Dim oStrm As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Nothing, "ZenneTec.DGV_DW_GP_SUMMARY.rdash")
            ' The dashboard definition is read from an embedded resource; the grid is assigned
            ' before RebuildDashboardFromGrid so the viewer builds from DGV_DW_GP_SUMMARY.
            Dim Dashboard1 As New RVDashboard(oStrm)
            UcRevealViewerFromGrid1.DashboardFromAppResource = Dashboard1
            UcRevealViewerFromGrid1.Grid = DGV_DW_GP_SUMMARY
            UcRevealViewerFromGrid1.RebuildDashboardFromGrid()

            Me.RefreshGpSummary(CStr(CMBO_DATABASES.Value))

        Catch ex As Exception
            MsgBox("Error while loading static data from " & CMBO_DATABASES.Text & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    '###########################################################################################################
    Private Sub ConsolidateSites()
        ' Without database info there is no version to branch on, so column visibility is left
        ' unchanged.
        If IsNothing(oVisualInfoAllApps) Then Exit Sub
        ' Three cases: a multi-site database with consolidation checked shows SITES and hides
        ' SITE_ID and the delete button; otherwise, from 709 on, SITE_ID is shown; below 709 both
        ' site columns are hidden. The delete button is only unhidden for SYSADM, and for other
        ' users its visibility is left unchanged in the last two cases.
        If oVisualInfoAllApps.DbVersion >= 709 Then
            If oVisualInfoAllApps.Sites.Count > 1 AndAlso ChkConsolidateSites.Checked Then
                Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITES").Hidden = False
                Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("btnDelete").Hidden = True
            Else
                Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITES").Hidden = True
                Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
                If USUARIO.ToUpper = "SYSADM" Then Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("btnDelete").Hidden = False
            End If
        Else
            Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITES").Hidden = True
            Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
            If USUARIO.ToUpper = "SYSADM" Then Me.DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("btnDelete").Hidden = False
        End If
    End Sub

    '####################################################################################
    Private Sub LOAD_COMBOS()
        Try
            Dim oStrSql As String
            ' Databases below version 709 read account periods directly; from 709 on periods carry
            ' a SITE_ID, so the query keeps only the periods of the one active site returned by
            ' TOP (1).
            If oVisualInfoAllApps.DbVersion < 709 Then
                oStrSql = <s><![CDATA[

SELECT ACCT_YEAR, ACCT_PERIOD, STATUS AS oSTATUS, BEGIN_DATE, END_DATE
FROM  ACCOUNT_PERIOD
ORDER BY ACCT_YEAR DESC, ACCT_PERIOD DESC

 ]]></s>.Value
            Else
                oStrSql = <s><![CDATA[

SELECT     ACCOUNT_PERIOD.ACCT_YEAR, ACCOUNT_PERIOD.ACCT_PERIOD, ACCOUNT_PERIOD.STATUS AS oSTATUS, ACCOUNT_PERIOD.BEGIN_DATE,
                      ACCOUNT_PERIOD.END_DATE
FROM         ACCOUNT_PERIOD INNER JOIN
                          (SELECT     TOP (1) ID AS SITE_ID, ENTITY_ID
                            FROM          SITE
                            WHERE      (STATUS = 'A')) AS Aux ON ACCOUNT_PERIOD.SITE_ID = Aux.SITE_ID
ORDER BY ACCOUNT_PERIOD.ACCT_YEAR DESC, ACCOUNT_PERIOD.ACCT_PERIOD DESC

 ]]></s>.Value
            End If


            Dim cmd = New SqlCommand

            cmd.CommandText = oStrSql
            ' Fills DsGP.ACCOUNT_PERIOD with the newest year and period first, following the ORDER
            ' BY.
            SqlScriptsExecutor.GenericTableFillerSql(Me.DsGP.ACCOUNT_PERIOD, cmd, CstringSysadm_GP, True)
            cmd = Nothing

            ' Only currencies flagged as tracking are offered; from 709 on they come from
            ' CURRENCY_ENTITY, and GROUP BY lists a currency once even when several entities track
            ' it.
            If oVisualInfoAllApps.DbVersion < 709 Then
                oStrSql = <s><![CDATA[

SELECT        ID
FROM            CURRENCY
WHERE        (TRACKING_CURRENCY = 'Y')
ORDER BY ID

 ]]></s>.Value
            Else
                oStrSql = <s><![CDATA[

SELECT     CURRENCY_ID AS ID
FROM         CURRENCY_ENTITY
WHERE     (TRACKING_CURRENCY = 'Y')
GROUP BY CURRENCY_ID
ORDER BY ID

 ]]></s>.Value
            End If

            Dim cmd1 = New SqlCommand
            cmd1.CommandText = oStrSql
            SqlScriptsExecutor.GenericTableFillerSql(Me.DsGP.CURRENCY, cmd1, CstringSysadm_GP, True)


            ' Cleared first so reloading a database does not add a second root node.
            TreeEntitySites.Nodes.Clear()
            ' From version 709 on the database is multi-site, so the site tree, site columns and
            ' consolidate option are offered. Otherwise they are all hidden and consolidation is
            ' forced off.
            If oVisualInfoAllApps.DbVersion >= 709 AndAlso oVisualInfoAllApps.Sites.Count > 0 Then
                oFinBoardHelper.RefreshEntitySiteTree()
                TreeEntitySites.Nodes.Add(oFinBoardHelper.EntitySiteRootNde)
                ' With a single site the root is checked outright, so the user need not pick it.
                If oVisualInfoAllApps.Sites.Count = 1 Then
                    TreeEntitySites.Nodes(0).CheckedState = CheckState.Checked
                End If
                Dim oFirstNde As Infragistics.Win.UltraWinTree.UltraTreeNode = TreeEntitySites.Nodes(0)
                ' Restores the saved selection: the quoted list is turned back into names ('A','B'
                ' gives A and B), and for each name the loop walks from the root through
                ' NextVisibleNode until none is left, checking every node whose text matches.
                For Each sItemToFind As String In My.Settings.LastSelectedSitesGP.Replace("'", "").Split(","c)
                    oFirstNde = TreeEntitySites.Nodes(0)
                    Do
                        If oFirstNde.Text = sItemToFind Then
                            oFirstNde.CheckedState = CheckState.Checked
                        End If
                        oFirstNde = oFirstNde.NextVisibleNode
                    Loop Until IsNothing(oFirstNde)
                Next
                ' Multi-site: the picker, both site columns and the consolidate option are shown;
                ' ConsolidateSites, called after this in Starting, then settles which site column
                ' stays visible.
                DropDownEntitiesSites.Visible = True : LblSites.Visible = True
                DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITES").Hidden = False
                DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
                ChkConsolidateSites.Visible = True

            Else
                DropDownEntitiesSites.Visible = False : LblSites.Visible = False
                DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITES").Hidden = True
                DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                ' The delete column is shown only to SYSADM, compared without regard to case.
                DGV_DW_GP_SUMMARY.DisplayLayout.Bands(0).Columns("btnDelete").Hidden = (USUARIO.ToUpper <> "SYSADM")
                ' Consolidation has no meaning without sites, so the option is hidden and forced
                ' off.
                Me.ChkConsolidateSites.Visible = False : ChkConsolidateSites.Checked = False


            End If

        Catch ex As Exception
            MsgBox("Error while gathering static data from Visual for GP module." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    '###########################################################################################################
    Private Sub CLEAR_ALL_DATA()
        Try
            Me.DsGP.GP_1.Clear()
            Me.DsGP.GP_2.Clear()
            Me.DsGP.TORSATRA_GROSS_PROFIT.Clear()
            UpdateGridRowCountLabelAction_GpDetails()

            UC_Pivot2.XamPivotGrid1.DataSource = Nothing

            ' Only this clear routine empties the currency combo, because it runs when the
            ' database changes and LOAD_COMBOS supplies the new currencies.
            CMBO_CUR.Items.Clear()

        Catch ex As Exception

        End Try
    End Sub
    '###########################################################################################################
    Private Sub CLEAR_ALL_EXCEPT_COMBOS()
        Try
            Me.DsGP.GP_1.Clear()
            Me.DsGP.GP_2.Clear()
            Me.DsGP.TORSATRA_GROSS_PROFIT.Clear()
            UpdateGridRowCountLabelAction_GpDetails()

            UC_Pivot2.XamPivotGrid1.DataSource = Nothing

        Catch ex As Exception
            ' Unlike CLEAR_ALL_DATA, which discards errors silently, this routine reports them.
            MsgBox("Error while clearing data" & vbNewLine & ex.Message)
        End Try
    End Sub
    '###########################################################################################################
    Private Sub CLEAR_WORKING_DATA()
        ' There is no error handler here, so an exception reaches the caller;
        ' OP_ACTION_ValueChanged catches it, but the combo handlers do not.
        Me.DsGP.GP_1.Clear()
        Me.DsGP.GP_2.Clear()
        Me.DsGP.TORSATRA_GROSS_PROFIT.Clear()
        UpdateGridRowCountLabelAction_GpDetails()

        ' Detaching the pivot's data source stops it from showing aggregates of the rows just
        ' removed.
        UC_Pivot2.XamPivotGrid1.DataSource = Nothing

    End Sub

    '###########################################################################################################
    Private Sub RECALCULATE_ALL_FIGURES()
        Try
            Me.DsGP.EnforceConstraints = False

            ' Checks run in order and stop at the first failure: a start period value, then a
            ' selected row for it (needed because END_DATE is read from that row below), then a
            ' currency.
            If IsNothing(Me.CMBO_START_DATE.Value) Then
                MsgBox("Please select Starting Period and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            ElseIf IsNothing(Me.CMBO_START_DATE.SelectedRow) Then
                MsgBox("Please confirm the desired Starting Period by clicking on the drop-down calendar and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            ElseIf IsNothing(Me.CMBO_CUR.Value) Then
                MsgBox("Please select a currency and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If


            ' Site selection and currency tracking are checked only on databases at version 709
            ' and above; no message is shown here when the tracking check fails.
            If oVisualInfoAllApps.DbVersion >= 709 Then
                If SelectedSitesStringForInClauseSql = "" Then
                    MsgBox("Please select at least 1 Site and try again.", MsgBoxStyle.Information, "TORSATRA365")
                    DropDownEntitiesSites.Focus()
                    Exit Sub
                End If

                If Not IsSelectedCurrencyTrackingForSelectedSites() Then
                    Exit Sub
                End If
            End If

            Dim oParamDataMiningGp As New GPCalculationsParameters
            With oParamDataMiningGp
                .Database = CStr(CMBO_DATABASES.Value)
                .ConnectionString = CstringSysadm_GP
                ' Mining covers only the start period, up to the END_DATE of that period's own
                ' row, while reporting extends to CMBO_END_DATE.
                .PeriodStart = CDate(CMBO_START_DATE.Value)
                .PeriodEndForDataMining = CDate(CMBO_START_DATE.SelectedRow.Cells("END_DATE").Value)   'This is for pulling data from host and for computing costs
                .PeriodEndForReporting = CDate(CMBO_END_DATE.Value)   'This is for pulling revenue from Host, deleting existing records in Dw from selected period had from and convert to selected currency, adding ship-to address, uploading to dw
                .ReportingCurrency = CStr(CMBO_CUR.Value)    'used as reporting currency
            End With
            'Check if there is already a previous period loaded.
            Dim iRecCount As Integer = GPDataInDWForSelectedPeriod(oParamDataMiningGp)
            ' Existing warehouse rows for the same period and sites must be removed before new
            ' ones are saved; the prompt defaults to No, and declining stops the run before
            ' anything is cleared.
            If iRecCount > 0 Then
                Dim iResp As Integer = MessageBox.Show("There is data for the selected period / sites in the data-warehouse." _
                                                        & vbNewLine & "It will need to be deleted before proceeding." _
                                                        & vbNewLine & "Would you like to proceed?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iResp = System.Windows.Forms.DialogResult.Yes Then
                    Dim iDeletedRecs As Integer = DeleteExistingGPRecordsFromDW(oParamDataMiningGp)
                    MsgBox("A Total of " & iDeletedRecs & " were deleted from the data warehouse.", MsgBoxStyle.Information, "TORSATRA365")

                Else
                    MsgBox("Cancelling process...", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If

            End If


            ' Local tables are emptied and AcceptChanges clears pending row states, so the worker
            ' starts from blank tables.
            Me.DsGP.GP_1.Clear()
            Me.DsGP.GP_2.Clear()
            Me.DsGP.SHIPMENT_DETAIL.Clear()
            Me.DsGP.TORSATRA_GROSS_PROFIT.Clear()
            Me.DsGP.AcceptChanges()
            UpdateGridRowCountLabelAction_GpDetails()

            ' Timing and the log message start here, before the worker runs.
            oSTART_PROCESS_TIME = Now
            oPROCESS_TIME = oSTART_PROCESS_TIME
            oLOGGING_MSG = "Started pulling cost data from db: " & oSTART_PROCESS_TIME

            ' Painting of the three result grids is suspended while the worker fills their tables;
            ' Worker_RunWorkerCompleted calls EndUpdate on each before checking for an error, so
            ' the pairing holds even when the run fails.
            DGV_GROSS_PROFIT_DETAILS.BeginUpdate()
            DGV_GP1.BeginUpdate()
            DGV_GP2.BeginUpdate()

            ' RunWorkerAsync returns at once. m_Progress is created before ShowDialog starts
            ' pumping messages, so ProgressChanged and RunWorkerCompleted, which run on the UI
            ' thread, always find it set; the modal dialog blocks the form until
            ' RunWorkerCompleted closes it.
            Worker.RunWorkerAsync(oParamDataMiningGp)
            m_Progress = New FProgress
            m_Progress.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while pulling costs and revenue from Visual..." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    '----------------Calculate in Background-------------------------------------------------

    Private Sub Worker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Worker.DoWork
        Try

            ' Steps run on the background thread in this fixed order, each receiving the same
            ' parameter object; 3b runs only when the app setting includes pack-list service
            ' charges, and 6 is skipped when the user chose to skip ship-to addresses.
            Dim args = DirectCast(e.Argument, GPCalculationsParameters)

            Step_01_GetCostData(args)

            Step_02_ComputeNetDistributionCost(args)

            Step_03_GetRevenueData(args)

            If AppSettings.MainAppSettings.IncludeServiceChargesAddedInPackListsToGrossProfit Then
                Step_03b_GetServiceChargesAddedInPacklist(args)
            End If

            Step_03c_AdjustmentForVoidedInvoices(args)

            Step_04_CalculateRevenueForSelectedCurrency(args) 'calculates the net sales for the selected currency

            Step_05_BuildGrossProfit(args)

            If Me.ChkSkipShipToAddressDuringDataMining.Checked = False Then
                Step_06_AddShipToAddressInfo()
            End If

            ' Resets the progress display to 0 percent with a wait message before post-processing.
            Worker.ReportProgress(0, "Please wait...")

            Step_07_RunPostProcessingScrips2017()


        Catch ex As Exception
            MsgBox("Error while calculating GP " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' Rethrowing makes the BackgroundWorker set e.Error, so Worker_RunWorkerCompleted
            ' skips the grid reset, save prompt and refreshes.
            Throw
        End Try
    End Sub

    Private Sub Worker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles Worker.ProgressChanged
        ' Runs on the UI thread and forwards the step message and percentage to the progress
        ' dialog.
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub


    Private Sub Worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        ' Closing the dialog ends the modal wait that began in RECALCULATE_ALL_FIGURES.
        m_Progress.Opacity = 0
        m_Progress.Close() : m_Progress = Nothing

        Thread.Sleep(1000)

        If e.Cancelled Then MsgBox("Process cancelled by user", MsgBoxStyle.Information, "TORSATRA365")

        DGV_GROSS_PROFIT_DETAILS.EndUpdate()
        DGV_GP1.EndUpdate()
        DGV_GP2.EndUpdate()

        ' On error the grids are released but nothing else runs, so no save is offered for partial
        ' results.
        If e.Error IsNot Nothing Then Exit Sub

        ' Grouping and filters from earlier runs are cleared so every new row is visible, then
        ' rows are ordered by customer order and line.
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.ClearGroupByColumns()
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        DW_GROSS_PROFITBindingSource.Sort = "CUST_ORDER_ID,CUST_ORDER_LINE_NO"

        UpdateGridRowCountLabelAction_GpDetails()

        'Check if there are voided invoices in selected period
        If AuxDtVoidedInvoices.Rows.Count > 0 Then
            ' The count and the summed [Inv Ln Amount] of the voided rows are shown, e.g. two rows
            ' of 100 and 50 give a total of 150 formatted as currency, with an optional detail
            ' dialog.
            Dim oAmount As Decimal = CDec(AuxDtVoidedInvoices.Compute("SUM([Inv Ln Amount])", ""))

            Dim oResp = MessageBox.Show("There were voided invoices in the period just processed." _
            & vbNewLine & "Total Invoices: " & AuxDtVoidedInvoices.Rows.Count _
            & vbNewLine & "Total Amount: " & oAmount.ToString("C2") _
            & vbNewLine & "Would you like to see the details?",
            "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If oResp = System.Windows.Forms.DialogResult.Yes Then
                Dim oVoidedInvoices As New FVoidedInvoices
                oVoidedInvoices.ShowDetails(AuxDtVoidedInvoices)
                oVoidedInvoices.ShowDialog()
            End If
        End If


        Dim iResp = MessageBox.Show("Calculations completed." & vbNewLine & "Would you like to save to data-warehouse?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If iResp = System.Windows.Forms.DialogResult.Yes Then

            ' Before saving, missing fields are added to both the SQL warehouse table and the
            ' local table, so their columns match when BGW_SAVE runs.
            CheckAndAddMissingFieldsInSqlDatawarehouseTable()
            CheckAndAddMissingFieldsInLocalDatatable()

            BGW_SAVE.RunWorkerAsync()

            m_Progress = New FProgress
            m_Progress.UltraProgressBar1.Visible = False
            m_Progress.ShowDialog()
        End If

        TorroRo.LogicExtender.LogicExtenderHelper.Format_DGV_AfterLogicExtender(DGV_GROSS_PROFIT_DETAILS) 'UNA VEZ CALCULADO TODOS LOS DATOS EN EL GRID, VUELVO A APLICAR LOS BACKGROUND DEFINIDOS EN EL LEX. SOLO SI HAY HABILITADOS COLUMNAS CALCULADAS
        ' The summary and pivot are refreshed whether or not the user chose to save.
        RefreshGpSummary(CStr(CMBO_DATABASES.Value))

        RefreshPivotGrid()


    End Sub

End Class
