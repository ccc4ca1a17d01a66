' Drives the labor analysis form's filters and data loading. STARTING runs first: it builds the
' SYSADM connection string for the selected database, fills the employee filter list, and stores
' the database version in oDB_VERSION. REFRESH_DATA reads that version to pick one of two
' labor-ticket queries, runs it with the work order, date and site filters, and fills
' DsLaborTickets.LABOR_ANALYSIS. It then recalculates whichever analysis tab is active. Any change
' to a filter input calls CLEAR_DATA. Switching tabs changes which filter controls are visible and
' recalculates the tab's view from the data already loaded.
Imports System.ComponentModel
Imports Infragistics.Excel
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabControl.UltraTabControl

Partial Public Class FLaborTickets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the row count label whenever a column filter changes which grid rows are visible.
    ''' </summary>
    Private Sub DGV_LABOR_ANALYSIS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_LABOR_ANALYSIS.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
    End Sub

    ''' <summary>
    ''' The start date is a query input, so changing it calls CLEAR_DATA before the next
    ''' REFRESH_DATA.
    ''' </summary>
    Private Sub DT_START_ValueChanged(sender As Object, e As System.EventArgs) Handles DT_START.ValueChanged
        CLEAR_DATA()
    End Sub

    ''' <summary>
    ''' Same as the start date: a new end date changes the query range, so CLEAR_DATA runs.
    ''' </summary>
    Private Sub DT_END_ValueChanged(sender As Object, e As System.EventArgs) Handles DT_END.ValueChanged
        CLEAR_DATA()
    End Sub

    ''' <summary>
    ''' Disables both date pickers while the box is checked. REFRESH_DATA ignores them in that state
    ''' and uses a fixed wide range instead. CLEAR_DATA runs because the effective range has
    ''' changed.
    ''' </summary>
    Private Sub CHK_IGNORE_DATES_CheckedChanged(sender As Object, e As System.EventArgs) Handles CHK_IGNORE_DATES.CheckedChanged
        DT_START.Enabled = Not CHK_IGNORE_DATES.Checked
        DT_END.Enabled = Not CHK_IGNORE_DATES.Checked
        CLEAR_DATA()
    End Sub

    ''' <summary>
    ''' The work order text is matched with LIKE in REFRESH_DATA, so editing it calls CLEAR_DATA
    ''' like the other filters do.
    ''' </summary>
    Private Sub TB_WO_ValueChanged(sender As Object, e As System.EventArgs) Handles TB_WO.ValueChanged
        CLEAR_DATA()
    End Sub

    ''' <summary>
    ''' Fires for each grid summary, for example a column total, as it is recalculated. The row
    ''' count label is refreshed here too, so it tracks summary updates.
    ''' </summary>
    Private Sub DGV_LABOR_ANALYSIS_SummaryValueChanged(sender As Object, e As SummaryValueChangedEventArgs) Handles DGV_LABOR_ANALYSIS.SummaryValueChanged
        Try
            UpdateGridRowCountLabelAction()
            ' Turns off the placeholder text the grid shows while a summary is still being
            ' computed.
            e.SummaryValue.SummarySettings.ShowCalculatingText = DefaultableBoolean.False
            ' Formats the summary the same way as its source column. A column Format of "n2" gives
            ' the display format "{0:n2}".
            e.SummaryValue.SummarySettings.DisplayFormat = "{0:" + e.SummaryValue.SummarySettings.SourceColumn.Format + "}"
        Catch ex As Exception
            ' Any failure here, such as a summary without a source column, is reported in a
            ' message box instead of being thrown.
            MsgBox("Error while calculating totals..." & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Tab keys are matched as exact strings, so renaming a tab key in the designer silently drops
    ''' it out of this Select. Only the Employee Summary tab shows the employee picker, and it hides
    ''' the work order box. Every other listed tab does the reverse.
    ''' </summary>
    Private Sub TAB_CONTROL_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles TAB_CONTROL.ActiveTabChanged
        Select Case e.Tab.Key
            ' These two tabs only adjust filter visibility and trigger no recalculation.
            Case "Labor Analysis", "Dashboard"
                lblEmployee.Visible = False
                comboEmployee.Visible = False
                lblWorkOrder.Visible = True
                TB_WO.Visible = True

            Case "Efficiency Analysis"
                lblEmployee.Visible = False
                comboEmployee.Visible = False
                lblWorkOrder.Visible = True
                TB_WO.Visible = True
                ' Recomputes the efficiency view from the data already loaded whenever this tab
                ' becomes active.
                RECALC_EFFICIENCY_BY_DEPARTMENT()

            Case "Indirect Labor by Category"
                lblEmployee.Visible = False
                comboEmployee.Visible = False
                lblWorkOrder.Visible = True
                TB_WO.Visible = True
                ' Rebuilds the indirect labor breakdown on activation, using whatever REFRESH_DATA
                ' last loaded.
                REFRESH_INDIRECT_LABOR_BY_CATEGORY()

            Case "Utilization by Department"
                lblEmployee.Visible = False
                comboEmployee.Visible = False
                lblWorkOrder.Visible = True
                TB_WO.Visible = True
                ' Recomputes utilization per department when the tab is opened.
                RECALC_UTILIZATION_BY_DPT()

            Case "Employee Summary"
                lblEmployee.Visible = True
                comboEmployee.Visible = True
                lblWorkOrder.Visible = False
                TB_WO.Visible = False
                ' Rebuilds the employee summary for the employee currently selected in
                ' comboEmployee.
                REFRESH_EMPLOYEE_SUMMARY()

        End Select
    End Sub

    ''' <summary>
    ''' Switching the efficiency view between per-employee and per-department grouping recalculates
    ''' it right away.
    ''' </summary>
    Private Sub CHK_BY_EMPL_CheckedChanged(sender As Object, e As System.EventArgs) Handles CHK_BY_EMPL.CheckedChanged
        RECALC_EFFICIENCY_BY_DEPARTMENT()
    End Sub

    ''' <summary>
    ''' The per-employee option on the indirect labor tab rebuilds that tab immediately.
    ''' </summary>
    Private Sub CHK_BY_EMPL_IND_ANAL_CheckedChanged(sender As Object, e As System.EventArgs) Handles CHK_BY_EMPL_IND_ANAL.CheckedChanged
        REFRESH_INDIRECT_LABOR_BY_CATEGORY()
    End Sub

    ''' <summary>
    ''' Choosing another employee, including the All entry, rebuilds the employee summary.
    ''' </summary>
    Private Sub comboEmployee_ValueChanged(sender As Object, e As System.EventArgs) Handles comboEmployee.ValueChanged
        REFRESH_EMPLOYEE_SUMMARY()
    End Sub

    ''' <summary>
    ''' Must run before REFRESH_DATA. It sets oCSTRING_SYSADM_LT and oDB_VERSION, which REFRESH_DATA
    ''' reads to connect and to choose its query. Any exception raised along the way is shown in a
    ''' message box, and the remaining steps are skipped.
    ''' </summary>
    Private Sub STARTING()
        Try
            ' The title bar shows the chosen database and the current user, so it is clear which
            ' database the analysis reads.
            Me.Text = "Labor Analysis" & "  -  " & "Database: " & CMBO_DATABASES.Text & "  User: " & USUARIO
            ' Builds the connection from the server name and the database picked in
            ' CMBO_DATABASES. It logs in as SYSADM with a 20 second connect timeout. Every later
            ' query in this form uses this string.
            oCSTRING_SYSADM_LT = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW + ";Connect Timeout=20"
            ' A new VisualInfoAllApps is created on each start, so it follows the current
            ' database's connection string.
            oBDI_VisualInfoAllApps = New BMScommon.VisualInfoAllApps
            oBDI_VisualInfoAllApps.ConnectionStringSysadmSql = oCSTRING_SYSADM_LT
            oBDI_VisualInfoAllApps.RefreshVisualInfo()
            CLEAR_DATA()

            ' FILL EMPLOYEE LIST ON FILTER TAB
            EMPLOYEETableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_LT
            ' Loads the employee table through the same connection string before the picker is
            ' rebuilt.
            EMPLOYEETableAdapter.Fill(Me.DsLaborTickets.EMPLOYEE)
            ' Clears the picker first, so restarting against another database doesn't leave the
            ' old employees in the list.
            comboEmployee.Items.Clear()
            Dim mItemsEmpl As New ValueListItem
            ' The All entry carries "%", the same value REFRESH_DATA uses for an empty work order
            ' filter.
            mItemsEmpl.DataValue = "%"
            mItemsEmpl.DisplayText = "All"
            comboEmployee.Items.Add(mItemsEmpl)
            If Me.DsLaborTickets.EMPLOYEE.Count > 0 Then
                ' Adds one entry per employee row: the stored value is the employee ID and the
                ' shown text is the employee name.
                For i = 0 To Me.DsLaborTickets.EMPLOYEE.Count - 1
                    Dim mEmpl As New ValueListItem
                    mEmpl.DataValue = Me.DsLaborTickets.EMPLOYEE.Item(i).ID
                    mEmpl.DisplayText = Me.DsLaborTickets.EMPLOYEE.Item(i).EMPL_NAME
                    comboEmployee.Items.Add(mEmpl)
                Next
            End If

            'NEW ----- GET VISUAL VERSION BEING USED, THEN POPULATE SITE LIST IF VERSION > 7.0.9 ---------------------------
            oDB_VERSION = GetVisualVersion(oCSTRING_SYSADM_LT)
            ' The version read on the line above decides whether the site label, site combo and
            ' site grid column are set up. REFRESH_DATA later checks CMBO_SITE.Visible to decide
            ' what site value to send.
            PopulateSiteList(oDB_VERSION, LblSite, CMBO_SITE, DGV_LABOR_ANALYSIS, oCSTRING_SYSADM_LT)
            '-------------------------------------------------------------------------------------------------------------

        Catch ex As Exception
            MsgBox("Error while starting Labor Analysis module." & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Loads labor tickets for the current filters into LABOR_ANALYSIS, then recalculates the
    ''' active tab. Missing dates stop it with a message before any data is cleared. Both queries
    ''' start from LABOR_TICKET through right outer joins, so tickets with no resource, accounts or
    ''' work order are still returned, and their missing fields become '' or '-' through ISNULL. The
    ''' WHERE clause lets WORK_ORDER.TYPE and SUB_ID be NULL so indirect tickets stay in. The newer
    ''' query adds SiteId, the clock columns and a site LIKE filter, and orders by site and then
    ''' transaction.
    ''' </summary>
    Private Sub REFRESH_DATA()

        ' LT_IN_PROCESS is 'Yes' only when HOURS_WORKED is null and CLOCK_IN equals CLOCK_OUT.
        ' YearMonth pads the month to two digits, so month 3 gives a value ending in '-03', and
        ' the text sorts in calendar order. MonthYear gives a short month name followed by the
        ' year.
        Try
            '11/12/2020 OLD QUERY ------------------------------------------------------------------------------------------------------
            Dim oSQLtextNEW As String = "
               SELECT        LABOR_TICKET.TRANSACTION_ID AS LT_TRX, ISNULL(WORK_ORDER.BASE_ID, '') AS WO_BASE_ID, ISNULL(WORK_ORDER.LOT_ID, '') AS WO_LOT_ID,
                         ISNULL(WORK_ORDER.SPLIT_ID, '') AS WO_SPLIT_ID, ISNULL(WORK_ORDER.PART_ID + ' - ' + PART.DESCRIPTION, '-') AS WO_PART_ID,
                         ISNULL(WORK_ORDER.DESIRED_QTY, 0) AS WO_DESIRED_QTY, ISNULL(WORK_ORDER.RECEIVED_QTY, 0) AS WO_RECEIVED_QTY,
                         ISNULL(WORK_ORDER.STATUS, '') AS WO_STATUS, ISNULL(WORK_ORDER.PRODUCT_CODE, '-') AS WO_PRODUCT_CODE,
                         ISNULL(WORK_ORDER.WAREHOUSE_ID, '-') AS WO_WAREHOUSE_ID, ISNULL(OPERATION.WORKORDER_SUB_ID, '') AS OP_SUB_ID,
                         ISNULL(OPERATION.SEQUENCE_NO, 0) AS OP_SEQ, ISNULL(LABOR_TICKET.RESOURCE_ID, '-') AS LT_RESOURCE, ISNULL(OPERATION.SETUP_HRS, 0)
                         AS OP_SETUP_HRS, ISNULL(OPERATION.RUN_HRS, 0) AS OP_RUN_HRS, ISNULL(OPERATION.CALC_END_QTY, 0) AS OP_CALC_QTY,
                         ISNULL(OPERATION.COMPLETED_QTY, 0) AS OP_COMPLETED_QTY, ISNULL(OPERATION.DEVIATED_QTY, 0) AS OP_DEVIATED_QTY,
                         ISNULL(OPERATION.ACT_SETUP_HRS, 0) AS OP_ACT_SETUP_HRS, ISNULL(OPERATION.ACT_RUN_HRS, 0) AS OP_ACT_RUN_HRS, ISNULL(OPERATION.STATUS, '')
                         AS OP_STATUS, ISNULL(CASE LABOR_TICKET.TYPE WHEN 'R' THEN 'Run' WHEN 'S' THEN 'Setup' ELSE 'Indirect' END, '') AS LT_TYPE,
                         ISNULL(LABOR_TICKET.EMPLOYEE_ID + ' - ' + EMPLOYEE.FIRST_NAME + ' - ' + EMPLOYEE.LAST_NAME, '') AS LT_EMPLOYEE_INFO,
                         ISNULL(LABOR_TICKET.DEPARTMENT_ID + ISNULL(' - ' + DEPARTMENT.DESCRIPTION, ''), '') AS LT_DPT, ISNULL(LABOR_TICKET.HOURS_WORKED, 0)
                         AS LT_TOT_HOURS_WORKED, CASE WHEN LABOR_TICKET.TYPE = 'S' THEN LABOR_TICKET.HOURS_WORKED ELSE 0 END AS LT_SETUP_HOURS_WORKED,
                         CASE WHEN LABOR_TICKET.TYPE = 'R' THEN LABOR_TICKET.HOURS_WORKED ELSE 0 END AS LT_RUN_HOURS_WORKED,
                         ISNULL(LABOR_TICKET.HOURS_BREAK, 0) AS LT_HOURS_BREAK, ISNULL(LABOR_TICKET.GOOD_QTY, 0) AS LT_GOOD_QTY, ISNULL(LABOR_TICKET.BAD_QTY, 0)
                         AS LT_BAD_QTY, LABOR_TICKET.TRANSACTION_DATE AS LT_TRX_DATE, ISNULL(LABOR_TICKET.INDIRECT_ID, '-') AS LT_INDIRECT_ID,
                         CASE LABOR_TICKET.TYPE WHEN 'I' THEN 'Indirect' ELSE 'Direct' END AS LT_DirectVsIndirect, ISNULL(INDIRECT.DESCRIPTION, '') AS LT_IndirectDesc,
                         CASE WHEN HOURS_WORKED IS NULL THEN (CASE WHEN CLOCK_IN = CLOCK_OUT THEN 'Yes' ELSE 'No' END) ELSE 'No' END AS LT_IN_PROCESS,
                         LABOR_TICKET.DESCRIPTION AS LT_DESCRIPTION, ISNULL(INDIRECT.GL_ACCOUNT_ID, '') AS IndirectGL, ISNULL(LABOR_TICKET.ACT_LABOR_COST, 0)
                         AS ACT_LABOR_COST, ISNULL(LABOR_TICKET.ACT_BURDEN_COST, 0) AS ACT_BURDEN_COST, LEFT(DATENAME(month, LABOR_TICKET.TRANSACTION_DATE), 3)
                         + ' ' + CONVERT(varchar, YEAR(LABOR_TICKET.TRANSACTION_DATE)) AS MonthYear, CONVERT(varchar, YEAR(LABOR_TICKET.TRANSACTION_DATE))
                         + '-' + RIGHT(REPLICATE('0', 2) + CONVERT(varchar, MONTH(LABOR_TICKET.TRANSACTION_DATE)), 2) AS YearMonth, ISNULL(LABOR_TICKET.ACT_LABOR_COST, 0)
                         + ISNULL(LABOR_TICKET.ACT_BURDEN_COST, 0) AS TOT_ACT_COST, ISNULL(LABOR_TICKET.EARNING_CODE_ID, '')
                         + ' - ' + ISNULL(EARNING_CODE.DESCRIPTION, '') AS EARNING_CODE, LABOR_TICKET.HOURLY_COST, SHOP_RESOURCE.AFC_GL_ACCT_ID AS Labor_GL_Acc,
                         SHOP_RESOURCE.AFB_GL_ACCT_ID AS Burden_GL_Acc, ACCOUNT_1.DESCRIPTION AS Labor_GL_Acc_Desc,
                         ACCOUNT.DESCRIPTION AS Burden_GL_Acc_Desc
FROM            SHOP_RESOURCE INNER JOIN
                         ACCOUNT ON SHOP_RESOURCE.AFB_GL_ACCT_ID = ACCOUNT.ID INNER JOIN
                         ACCOUNT AS ACCOUNT_1 ON SHOP_RESOURCE.AFC_GL_ACCT_ID = ACCOUNT_1.ID RIGHT OUTER JOIN
                         LABOR_TICKET ON SHOP_RESOURCE.ID = LABOR_TICKET.RESOURCE_ID LEFT OUTER JOIN
                         INDIRECT ON LABOR_TICKET.INDIRECT_ID = INDIRECT.ID LEFT OUTER JOIN
                         EARNING_CODE ON LABOR_TICKET.EARNING_CODE_ID = EARNING_CODE.ID LEFT OUTER JOIN
                         EMPLOYEE ON LABOR_TICKET.EMPLOYEE_ID = EMPLOYEE.ID LEFT OUTER JOIN
                         DEPARTMENT ON LABOR_TICKET.DEPARTMENT_ID = DEPARTMENT.ID FULL OUTER JOIN
                         PART RIGHT OUTER JOIN
                         OPERATION INNER JOIN
                         WORK_ORDER ON OPERATION.WORKORDER_TYPE = WORK_ORDER.TYPE AND OPERATION.WORKORDER_BASE_ID = WORK_ORDER.BASE_ID AND
                         OPERATION.WORKORDER_LOT_ID = WORK_ORDER.LOT_ID AND OPERATION.WORKORDER_SPLIT_ID = WORK_ORDER.SPLIT_ID ON
                         PART.ID = WORK_ORDER.PART_ID ON LABOR_TICKET.WORKORDER_TYPE = OPERATION.WORKORDER_TYPE AND
                         LABOR_TICKET.WORKORDER_BASE_ID = OPERATION.WORKORDER_BASE_ID AND
                         LABOR_TICKET.WORKORDER_LOT_ID = OPERATION.WORKORDER_LOT_ID AND
                         LABOR_TICKET.WORKORDER_SPLIT_ID = OPERATION.WORKORDER_SPLIT_ID AND
                         LABOR_TICKET.WORKORDER_SUB_ID = OPERATION.WORKORDER_SUB_ID AND
                         LABOR_TICKET.OPERATION_SEQ_NO = OPERATION.SEQUENCE_NO FULL OUTER JOIN
                         SHOP_GROUP ON OPERATION.RESOURCE_ID = SHOP_GROUP.SUB_RESOURCE_ID
WHERE        (WORK_ORDER.TYPE = 'W' OR
                         WORK_ORDER.TYPE IS NULL) AND (WORK_ORDER.SUB_ID = '0' OR
                         WORK_ORDER.SUB_ID IS NULL) AND (ISNULL(WORK_ORDER.BASE_ID, '') LIKE @oBASE_ID) AND (LABOR_TICKET.TRANSACTION_DATE BETWEEN
                         @oDATE_START AND @oDATE_END)
ORDER BY LT_TRX
 "

            '1/23/2023 Changed to include new Sites feature!
            Dim oSQLtextV23 As String = "

SELECT        LABOR_TICKET.SITE_ID AS SiteId, LABOR_TICKET.TRANSACTION_ID AS LT_TRX, ISNULL(WORK_ORDER.BASE_ID, N'') AS WO_BASE_ID, ISNULL(WORK_ORDER.LOT_ID, N'') AS WO_LOT_ID, ISNULL(WORK_ORDER.SPLIT_ID, 
                         N'') AS WO_SPLIT_ID, ISNULL(WORK_ORDER.PART_ID + ' - ' + PART.DESCRIPTION, N'-') AS WO_PART_ID, ISNULL(WORK_ORDER.DESIRED_QTY, 0) AS WO_DESIRED_QTY, ISNULL(WORK_ORDER.RECEIVED_QTY, 0) 
                         AS WO_RECEIVED_QTY, ISNULL(WORK_ORDER.STATUS, N'') AS WO_STATUS, ISNULL(WORK_ORDER.PRODUCT_CODE, N'-') AS WO_PRODUCT_CODE, ISNULL(WORK_ORDER.WAREHOUSE_ID, N'-') 
                         AS WO_WAREHOUSE_ID, ISNULL(OPERATION.WORKORDER_SUB_ID, N'') AS OP_SUB_ID, ISNULL(OPERATION.SEQUENCE_NO, 0) AS OP_SEQ, ISNULL(LABOR_TICKET.RESOURCE_ID, N'-') AS LT_RESOURCE, 
                         ISNULL(OPERATION.SETUP_HRS, 0) AS OP_SETUP_HRS, ISNULL(OPERATION.RUN_HRS, 0) AS OP_RUN_HRS, ISNULL(OPERATION.CALC_END_QTY, 0) AS OP_CALC_QTY, ISNULL(OPERATION.COMPLETED_QTY, 0) 
                         AS OP_COMPLETED_QTY, ISNULL(OPERATION.DEVIATED_QTY, 0) AS OP_DEVIATED_QTY, ISNULL(OPERATION.ACT_SETUP_HRS, 0) AS OP_ACT_SETUP_HRS, ISNULL(OPERATION.ACT_RUN_HRS, 0) AS OP_ACT_RUN_HRS, 
                         ISNULL(OPERATION.STATUS, N'') AS OP_STATUS, ISNULL(CASE LABOR_TICKET.TYPE WHEN 'R' THEN 'Run' WHEN 'S' THEN 'Setup' ELSE 'Indirect' END, N'') AS LT_TYPE, 
                         ISNULL(LABOR_TICKET.EMPLOYEE_ID + ' - ' + EMPLOYEE.FIRST_NAME + ' - ' + EMPLOYEE.LAST_NAME, N'') AS LT_EMPLOYEE_INFO, ISNULL(LABOR_TICKET.DEPARTMENT_ID + ISNULL(' - ' + DEPARTMENT.DESCRIPTION, 
                         N''), N'') AS LT_DPT, ISNULL(LABOR_TICKET.HOURS_WORKED, 0) AS LT_TOT_HOURS_WORKED, CASE WHEN LABOR_TICKET.TYPE = 'S' THEN LABOR_TICKET.HOURS_WORKED ELSE 0 END AS LT_SETUP_HOURS_WORKED,
                          CASE WHEN LABOR_TICKET.TYPE = 'R' THEN LABOR_TICKET.HOURS_WORKED ELSE 0 END AS LT_RUN_HOURS_WORKED, ISNULL(LABOR_TICKET.HOURS_BREAK, 0) AS LT_HOURS_BREAK, 
                         ISNULL(LABOR_TICKET.GOOD_QTY, 0) AS LT_GOOD_QTY, ISNULL(LABOR_TICKET.BAD_QTY, 0) AS LT_BAD_QTY, LABOR_TICKET.TRANSACTION_DATE AS LT_TRX_DATE, ISNULL(LABOR_TICKET.INDIRECT_ID, N'-') 
                         AS LT_INDIRECT_ID, CASE LABOR_TICKET.TYPE WHEN 'I' THEN 'Indirect' ELSE 'Direct' END AS LT_DirectVsIndirect, ISNULL(INDIRECT.DESCRIPTION, N'') AS LT_IndirectDesc, CASE WHEN HOURS_WORKED IS NULL 
                         THEN (CASE WHEN CLOCK_IN = CLOCK_OUT THEN 'Yes' ELSE 'No' END) ELSE 'No' END AS LT_IN_PROCESS, LABOR_TICKET.DESCRIPTION AS LT_DESCRIPTION, ISNULL(INDIRECT.GL_ACCOUNT_ID, N'') AS IndirectGL, 
                         ISNULL(LABOR_TICKET.ACT_LABOR_COST, 0) AS ACT_LABOR_COST, ISNULL(LABOR_TICKET.ACT_BURDEN_COST, 0) AS ACT_BURDEN_COST, LEFT(DATENAME(month, LABOR_TICKET.TRANSACTION_DATE), 3) 
                         + ' ' + CONVERT(varchar, YEAR(LABOR_TICKET.TRANSACTION_DATE)) AS MonthYear, CONVERT(varchar, YEAR(LABOR_TICKET.TRANSACTION_DATE)) + '-' + RIGHT(REPLICATE('0', 2) + CONVERT(varchar, 
                         MONTH(LABOR_TICKET.TRANSACTION_DATE)), 2) AS YearMonth, ISNULL(LABOR_TICKET.ACT_LABOR_COST, 0) + ISNULL(LABOR_TICKET.ACT_BURDEN_COST, 0) AS TOT_ACT_COST, 
                         ISNULL(LABOR_TICKET.EARNING_CODE_ID, N'') + ' - ' + ISNULL(EARNING_CODE.DESCRIPTION, N'') AS EARNING_CODE, LABOR_TICKET.HOURLY_COST, SHOP_RESOURCE.AFC_GL_ACCT_ID AS Labor_GL_Acc, 
                         SHOP_RESOURCE.AFB_GL_ACCT_ID AS Burden_GL_Acc, ACCOUNT_1.DESCRIPTION AS Labor_GL_Acc_Desc, ACCOUNT.DESCRIPTION AS Burden_GL_Acc_Desc, LABOR_TICKET.CLOCK_IN, LABOR_TICKET.CLOCK_OUT, 
                         LABOR_TICKET.ACT_CLOCK_IN, LABOR_TICKET.ACT_CLOCK_OUT, LABOR_TICKET.UNADJ_CLOCK_IN, LABOR_TICKET.UNADJ_CLOCK_OUT
FROM            SHOP_RESOURCE INNER JOIN
                         ACCOUNT ON SHOP_RESOURCE.AFB_GL_ACCT_ID = ACCOUNT.ID INNER JOIN
                         ACCOUNT AS ACCOUNT_1 ON SHOP_RESOURCE.AFC_GL_ACCT_ID = ACCOUNT_1.ID RIGHT OUTER JOIN
                         LABOR_TICKET ON SHOP_RESOURCE.ID = LABOR_TICKET.RESOURCE_ID LEFT OUTER JOIN
                         INDIRECT ON LABOR_TICKET.INDIRECT_ID = INDIRECT.ID LEFT OUTER JOIN
                         EARNING_CODE ON LABOR_TICKET.EARNING_CODE_ID = EARNING_CODE.ID LEFT OUTER JOIN
                         EMPLOYEE ON LABOR_TICKET.EMPLOYEE_ID = EMPLOYEE.ID LEFT OUTER JOIN
                         DEPARTMENT ON LABOR_TICKET.DEPARTMENT_ID = DEPARTMENT.ID FULL OUTER JOIN
                         PART RIGHT OUTER JOIN
                         OPERATION INNER JOIN
                         WORK_ORDER ON OPERATION.WORKORDER_TYPE = WORK_ORDER.TYPE AND OPERATION.WORKORDER_BASE_ID = WORK_ORDER.BASE_ID AND OPERATION.WORKORDER_LOT_ID = WORK_ORDER.LOT_ID AND 
                         OPERATION.WORKORDER_SPLIT_ID = WORK_ORDER.SPLIT_ID ON PART.ID = WORK_ORDER.PART_ID ON LABOR_TICKET.WORKORDER_TYPE = OPERATION.WORKORDER_TYPE AND 
                         LABOR_TICKET.WORKORDER_BASE_ID = OPERATION.WORKORDER_BASE_ID AND LABOR_TICKET.WORKORDER_LOT_ID = OPERATION.WORKORDER_LOT_ID AND 
                         LABOR_TICKET.WORKORDER_SPLIT_ID = OPERATION.WORKORDER_SPLIT_ID AND LABOR_TICKET.WORKORDER_SUB_ID = OPERATION.WORKORDER_SUB_ID AND 
                         LABOR_TICKET.OPERATION_SEQ_NO = OPERATION.SEQUENCE_NO FULL OUTER JOIN
                         SHOP_GROUP ON OPERATION.RESOURCE_ID = SHOP_GROUP.SUB_RESOURCE_ID
WHERE        (WORK_ORDER.TYPE = 'W' OR
                         WORK_ORDER.TYPE IS NULL) AND (WORK_ORDER.SUB_ID = '0' OR
                         WORK_ORDER.SUB_ID IS NULL) AND (ISNULL(WORK_ORDER.BASE_ID, N'') LIKE @oBASE_ID) AND (LABOR_TICKET.TRANSACTION_DATE BETWEEN @oDATE_START AND @oDATE_END) AND 
                         (LABOR_TICKET.SITE_ID LIKE @oSITE_ID)
ORDER BY SiteId, LT_TRX

 "

            Dim oWO_TEXT As String = ""
            Dim oDATE_START As Date
            Dim oDATE_END As Date

            ' An empty work order box becomes "%", which matches every base ID. Null base IDs are
            ' turned into '' by ISNULL and still match. Text typed without wildcards only matches
            ' that exact base ID.
            If TB_WO.TextLength < 1 Then
                oWO_TEXT = "%"
            Else
                oWO_TEXT = TB_WO.Text
            End If

            ' When dates are ignored, a fixed wide range replaces the pickers, so the BETWEEN test
            ' stays in the query and no tickets are filtered out by date.
            If CHK_IGNORE_DATES.Checked Then
                oDATE_START = CDate("1/1/1950")
                oDATE_END = CDate("1/1/2050")
            Else
                ' Each missing date ends the refresh with a prompt, leaving the grid's current
                ' contents in place.
                If IsNothing(DT_START.Value) Then
                    MsgBox("Please enter a start date.", vbInformation + vbOKOnly, "TORSATRA365")
                    Exit Sub
                End If
                If IsNothing(DT_END.Value) Then
                    MsgBox("Please enter an End date.", vbInformation + vbOKOnly, "TORSATRA365")
                    Exit Sub
                End If

                oDATE_START = CDate(DT_START.Value)
                ' Moves the end to the last second of the chosen day. An end day at 00:00:00 plus
                ' one day minus one second becomes 23:59:59 of that same day, so BETWEEN includes
                ' tickets from the whole final day.
                oDATE_END = CDate(DT_END.Value.AddDays(1).AddSeconds(-1))
            End If


            ' Old rows are removed before the fill, so the table holds only this query's results.
            DsLaborTickets.LABOR_ANALYSIS.Clear()
            ' Turns off the typed dataset's constraint checks for the fill. The outer joins can
            ' return rows that don't meet the table's declared keys or null rules, and with checks
            ' on those rows would raise during loading.
            DsLaborTickets.EnforceConstraints = False

            Dim oSQLcurrentVisual As String
            ' Versions below 709 get the query without SITE_ID. All other versions get the
            ' site-aware query, which also matches the site list set up in STARTING.
            If oDB_VERSION < 709 Then 'USE OLD QUERY
                oSQLcurrentVisual = oSQLtextNEW
            Else
                oSQLcurrentVisual = oSQLtextV23 'USE NEW QUERY
            End If


            'CREATE SQL COMMAND
            Dim command As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand()
            command.CommandText = oSQLcurrentVisual
            ' All four parameters are always declared. The older query simply doesn't reference
            ' @oSITE_ID.
            command.Parameters.Add("@oBASE_ID", SqlDbType.VarChar)
            command.Parameters.Add("@oDATE_START", SqlDbType.DateTime)
            command.Parameters.Add("@oDATE_END", SqlDbType.DateTime)
            command.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
            command.Parameters("@oBASE_ID").Value = oWO_TEXT
            command.Parameters("@oDATE_START").Value = oDATE_START
            command.Parameters("@oDATE_END").Value = oDATE_END
            ' The combo's value is used only when the site combo is shown. Otherwise an empty
            ' string is sent, which the newer query compares with LIKE against
            ' LABOR_TICKET.SITE_ID.
            If CMBO_SITE.Visible Then
                command.Parameters("@oSITE_ID").Value = CMBO_SITE.Value  '@oSITE_ID
            Else
                command.Parameters("@oSITE_ID").Value = ""  '@oSITE_ID
            End If

            ' FILL TABLE
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsLaborTickets.LABOR_ANALYSIS, command, oCSTRING_SYSADM_LT, True)
            ' Drops the command reference once the shared filler has finished with it.
            command = Nothing
            'END QUERY SECTION

            UpdateGridRowCountLabelAction()

            ' Recalculates the same tabs the tab-change handler does, so the open view matches the
            ' fresh data. Labor Analysis and Dashboard need no step here.
            Select Case TAB_CONTROL.ActiveTab.Key
                Case "Efficiency Analysis"
                    RECALC_EFFICIENCY_BY_DEPARTMENT()
                Case "Indirect Labor by Category"
                    REFRESH_INDIRECT_LABOR_BY_CATEGORY()
                Case "Utilization by Department"
                    RECALC_UTILIZATION_BY_DPT()
                Case "Employee Summary"
                    REFRESH_EMPLOYEE_SUMMARY()
            End Select

            oChiv.TE("Refreshed Labor Tickets")

        Catch ex As Exception
            ' Any failure in building the command, the fill or the tab recalculation ends up here
            ' as a message box. In that case the table may already have been cleared.
            MsgBox("Error while refreshing labor data." & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

End Class
