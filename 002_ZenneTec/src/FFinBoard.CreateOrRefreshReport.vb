' Builds a financial report tree and fills it with monthly account figures, optional prior-year
' figures, budgets and variances. Step_01 checks the site selection, starts the background Worker
' with the tree and then blocks on a modal progress dialog. Step_02 creates the tree rows from the
' report id, and Step_03 fills the cells; both report progress through Worker. Step_03 fills
' account rows from DsAccountBalances in a top-down walk, totals group rows in a bottom-up walk,
' and then calls LOAD_ACCOUNT_BUDGETS to add budget columns in the same two-pass way. The form
' combos for entity, year, currency, budget and divisor, plus the shared dataset, supply every
' input, so they must not change while a refresh runs. ShowReportsList opens the report picker
' dialog.
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.SqlClient
Imports Infragistics.Documents.Excel
Imports TorroRo

Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form

#Region "member Variables"

#End Region


#Region "Load Account Budget"
    ''' <summary>
    ''' Fills DsAccountBalances.ACCOUNT_BUDGET for the selected budget, year and currency, signing
    ''' each amount by account type. Types 'A' and 'E' use debit minus credit, and every other type
    ''' uses credit minus debit. For example, debit 500 and credit 200 give 300 on an 'A' account
    ''' but -300 on any other type.
    ''' </summary>
    Private Sub LOAD_ACCOUNT_BUDGETS()

        Try

            ' The table is cleared before the selection check, so an early return leaves it empty,
            ' and Step_03's Count > 0 test then skips the whole budget section.
            DsAccountBalances.ACCOUNT_BUDGET.Clear()

            Dim oType As String

            Dim oCode As String

            ' With no selected row, or a null budget_type, nothing is queried and the budget table
            ' stays empty.
            If IsNothing(CMBO_BUDGET.SelectedRow) = False AndAlso IsDBNull(CMBO_BUDGET.SelectedRow.Cells("budget_type").Value) = False Then
                oType = CMBO_BUDGET.SelectedRow.Cells("budget_type").Value
                oCode = CMBO_BUDGET.SelectedRow.Cells("budget_code").Value
            Else
                Return
            End If

            Dim oSQLstring As String

            ' Below database version 709 the query filters on entity and returns budget rows as
            ' stored. From 709 on it filters on the selected sites instead and sums across them,
            ' giving one row per account, year, period and currency.
            If oVisualInfoAllApps.DbVersion < 709 Then

                oSQLstring = <s><![CDATA[

SELECT        ACCOUNT_BUDGET.account_id, ACCOUNT_BUDGET.acct_year, ACCOUNT_BUDGET.acct_period, ACCOUNT_BUDGET.currency_id,
                         CASE WHEN account.type = 'A' THEN (ACCOUNT_BUDGET.budget_dr_amount - ACCOUNT_BUDGET.budget_cr_amount)
                         WHEN account.type = 'E' THEN (ACCOUNT_BUDGET.budget_dr_amount - ACCOUNT_BUDGET.budget_cr_amount) ELSE (ACCOUNT_BUDGET.budget_cr_amount - ACCOUNT_BUDGET.budget_dr_amount)
                         END AS ACC_BUDGET
FROM            ACCOUNT_BUDGET INNER JOIN
                         ACCOUNT ON ACCOUNT_BUDGET.account_id = ACCOUNT.ID
WHERE        (ACCOUNT_BUDGET.entity_id = @entity_id) AND (ACCOUNT_BUDGET.acct_year = @acct_year) AND (ACCOUNT_BUDGET.budget_type = @budget_type) AND (ACCOUNT_BUDGET.budget_code = @budget_code)
                         AND (ACCOUNT_BUDGET.currency_id = @currency_id)

 ]]></s>.Value

            Else

                oSQLstring = <s><![CDATA[

SELECT        ACCOUNT_BUDGET.account_id, ACCOUNT_BUDGET.acct_year, ACCOUNT_BUDGET.acct_period, ACCOUNT_BUDGET.currency_id,
                         SUM(CASE WHEN account.type = 'A' THEN (ACCOUNT_BUDGET.budget_dr_amount - ACCOUNT_BUDGET.budget_cr_amount)
                         WHEN account.type = 'E' THEN (ACCOUNT_BUDGET.budget_dr_amount - ACCOUNT_BUDGET.budget_cr_amount) ELSE (ACCOUNT_BUDGET.budget_cr_amount - ACCOUNT_BUDGET.budget_dr_amount) END)
                         AS ACC_BUDGET
FROM            ACCOUNT_BUDGET INNER JOIN
                         ACCOUNT ON ACCOUNT_BUDGET.account_id = ACCOUNT.ID
WHERE        (ACCOUNT_BUDGET.budget_type = @budget_type) AND (ACCOUNT_BUDGET.budget_code = @budget_code) AND (ACCOUNT_BUDGET.SITE_ID IN (@oSITES))
GROUP BY ACCOUNT_BUDGET.account_id, ACCOUNT_BUDGET.acct_year, ACCOUNT_BUDGET.acct_period, ACCOUNT_BUDGET.currency_id
HAVING        (ACCOUNT_BUDGET.acct_year = @acct_year) AND (ACCOUNT_BUDGET.currency_id = @currency_id)

 ]]></s>.Value

            End If


            Dim oCMD1 As New SqlClient.SqlCommand()

            ' The site list is pasted into the text in place of @oSITES because an IN list cannot
            ' be bound as one parameter. The pre-709 text has no such token, so Replace leaves it
            ' unchanged.
            oCMD1.CommandText = oSQLstring.Replace("@oSITES", SelectedSitesStringForInClauseSqlFinBoard)

            ' The same five parameters are declared for both query texts. The 709 text never
            ' references @entity_id, and SQL Server accepts a declared parameter that goes unused.
            oCMD1.Parameters.Add("@entity_id", SqlDbType.VarChar)
            oCMD1.Parameters.Add("@acct_year", SqlDbType.Int)
            oCMD1.Parameters.Add("@budget_type", SqlDbType.VarChar)
            oCMD1.Parameters.Add("@budget_code", SqlDbType.VarChar)
            oCMD1.Parameters.Add("@currency_id", SqlDbType.VarChar)

            oCMD1.Parameters("@entity_id").Value = CMBO_ENTITY.Text
            ' CInt throws when the year combo text is not numeric. The Catch below reports this,
            ' and the budget table stays empty.
            oCMD1.Parameters("@acct_year").Value = CInt(CMBO_YEAR.Text)
            oCMD1.Parameters("@budget_type").Value = oType
            oCMD1.Parameters("@budget_code").Value = oCode
            oCMD1.Parameters("@currency_id").Value = CMBO_CURRENCY.Text

            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsAccountBalances.ACCOUNT_BUDGET, oCMD1, oCONEXSTRING_SYSADM_FB, True)

            oCMD1 = Nothing
        Catch ex As Exception
            ' Failures are only shown to the user, so the caller carries on and finds no budget
            ' rows.
            MsgBox("Error while loading Account budgets " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

#End Region

#Region "Show Reports List Form"
    ''' <summary>
    ''' Opens the reports list as a modal dialog after making sure the shared account-group table is
    ''' loaded.
    ''' </summary>
    Private Sub ShowReportsList(ByVal oDB As String)

        Try


            ' When reports and account groups are not shared across databases, the argument is
            ' replaced by the database picked in CMBO_DATABASES.
            If AppSettings.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb = False Then

                oDB = CMBO_DATABASES.Value

            End If

            If (USUARIO.ToUpper = "SYSADM" Or HAS_PERMISSION_TO_ACCESS_MODULE("Report Builder", USUARIO) = True) Then
            Else
                Dim oUser As String = USUARIO
            End If

            ' The XML file is read only while the in-memory table is still empty, so later calls
            ' do not load the same groups again. A missing file simply leaves the table empty.
            If oPUBLIC_TABLE_ACC_GROUP.Rows.Count = 0 AndAlso My.Computer.FileSystem.FileExists(oACCOUNT_GROUPS_FILE_WITH_PATH) Then
                oPUBLIC_TABLE_ACC_GROUP.ReadXml(oACCOUNT_GROUPS_FILE_WITH_PATH)
            End If

            ' The dialog is given this form and told it was opened from FinBoard. ShowDialog
            ' blocks until the user closes it.
            Dim oFReportsList As New FReportsList
            oFReportsList.AuxFFinBoard = Me
            oFReportsList.oFReportsListCalledFrom = FReportsListCalledFrom.FinBoard
            oFReportsList.ShowDialog()

        Catch ex As Exception

            MsgBox("Error while loading reports list." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try
    End Sub
#End Region

#Region "Create New or Refresh Report"



    ''' <summary>
    ''' Entry point for building or refreshing a report: after validation it hands the tree to the
    ''' background worker, and the progress dialog keeps the UI modal meanwhile.
    ''' </summary>
    Public Sub Step_01_CreateNewOrRefreshExistingReport(ByVal oTree As MyTree)

        Try

            ' The site check applies only from version 709, the same gate at which the budget
            ' query splices the site list into an IN clause. An empty list would leave that clause
            ' with nothing inside it.
            If oVisualInfoAllApps.DbVersion >= 709 Then
                If SelectedSitesStringForInClauseSqlFinBoard = "" Then
                    MsgBox("Please select at least 1 Site and try again.", MsgBoxStyle.Information, "TORSATRA365")
                    DropDownEntitiesSites.Focus()
                    Return
                End If
            End If

            ' The worker is started before the progress dialog exists. RunWorkerAsync throws
            ' InvalidOperationException if the worker is still busy, and the Catch below reports
            ' it.
            Worker.RunWorkerAsync(oTree)

            ' The dialog is kept in a field rather than a local, so code outside this method can
            ' reach the instance shown here.
            m_Progress = New FProgress

            m_Progress.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while creating or refreshing report" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the tree builder from the report id: "IS", "BS" and "TB" have dedicated builders,
    ''' and any other id goes through the custom-report builder. Worker is passed along to each
    ''' builder.
    ''' </summary>
    Private Sub Step_02_BuildTreeCalledByBGW(ByRef oTree As MyTree)

        Try

            Select Case oTree.oTorsatraFinancialReport.ReportId

                Case "IS"
                    oFinBoardHelper.ADD_PARENTS_TO_TREE_INCOME_STMT(oTree, Worker)
                Case "BS"
                    oFinBoardHelper.ADD_PARENTS_TO_TREE_BAL_SHEET(oTree, Worker)
                Case "TB"
                    oFinBoardHelper.BUILD_TREE_TRIAL_BALANCE(oTree, Worker)
                Case Else
                    oFinBoardHelper.BuildCustomTreeFromCustomObject2018(oTree, Worker)
            End Select

        Catch ex As Exception
            ' Errors are reported here and not rethrown, so the caller continues with whatever
            ' rows were built.
            MsgBox("Error while building/refreshing reports " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Fills every account row with twelve period values (plus YTD and prior year where enabled),
    ''' then recomputes group rows, then optionally adds budgets and variances. It finishes with the
    ''' trial-balance control row, consolidations and vertical analysis. Each later stage reads
    ''' cells written by an earlier one, so the stages must keep this order.
    ''' </summary>
    Private Sub Step_03_RefreshTreeValuesCalledByBGW(ByRef oTree As MyTree)
        Try

            Dim oAccountId As String, oAcctPeriod, oAcctPeriodPrevious As String, oBalance As Decimal, oCounter As Integer = 1

            ' Balances are loaded once into DsAccountBalances.ACCOUNT_BALANCE_MASTER_DB, and every
            ' account and period below is then served by refiltering one DataView.
            Worker.ReportProgress(0, "Loading Account Balances")

            LOAD_ACCOUNT_BALANCES_MASTER_DB()

            Worker.ReportProgress(0, "Balances loaded...")

            Dim oBalanceYtd As Decimal
            Dim oBalanceYtdPrevYear As Decimal

            Dim oDvBalances As New DataView(DsAccountBalances.ACCOUNT_BALANCE_MASTER_DB)

            'Get a value from the control to find the node count
            oTOT_NODES_COUNT = oTree.GetNodeCount(True)


            ' With at most one node nothing can sit below the first node, so no cells are touched.
            If oTOT_NODES_COUNT <= 1 Then
                'no matches for filter criteria

                Exit Sub

            End If

            Dim oFirstRow As MyTreeNode = Nothing

            ' The walks below move with NextVisibleNode and PrevVisibleNode, which skip children
            ' of collapsed nodes. Expanding everything first makes both walks reach every row.
            oTree.ExpandAll()

            ' The walk begins after Nodes(0), so that first node is never filled here.
            Dim oRow As MyTreeNode = oTree.Nodes(0).NextVisibleNode

            While IsNothing(oRow) = False

                ' Every row, group rows included, has its CHART flag cleared before the skip test.
                oRow.Cells("CHART").Value = False

                ' Root, group and blank rows get no account figures in this pass. If one of them
                ' is the last visible row, it is still recorded in oFirstRow.
                If oRow.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.Blank Or
                                    oRow.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then
                    ' oFirstRow ends up holding the last visible node, which is where the upward
                    ' totalling pass starts.
                    If IsNothing(oRow.NextVisibleNode) = True Then
                        oFirstRow = oRow
                    End If
                    oRow = oRow.NextVisibleNode

                    Continue While
                End If

                oBalanceYtd = 0
                oBalanceYtdPrevYear = 0

                oAccountId = oRow.Key

                oCounter = oCounter + 1

                Worker.ReportProgress(CType((oCounter / oTOT_NODES_COUNT) * 100, Int32), "Refreshing values" & vbNewLine & "Account  " & oAccountId & vbNewLine & "Line: " & oCounter & " of " & oTOT_NODES_COUNT)

                For oPeriod As Integer = 1 To 12

                    oAcctPeriod = oPeriod.ToString
                    oBalance = 0

                    ' Selects the balance row for this account and period; the account id is
                    ' compared as quoted text and the period as a number.
                    oDvBalances.RowFilter = "ACCOUNT_ID ='" & oAccountId & "' and ACCT_PERIOD =" & oPeriod

                    Select Case oTree.TreeType

                        Case MyTree.TreeTypeEnum.IncomeStatementTree, MyTree.TreeTypeEnum.BalanceSheetTree

                            If oDvBalances.Count > 0 Then

                                ' Income-statement and balance-sheet cells hold CALC_BAL times
                                ' CALC_BAL_SIGN, for example 1200 * -1 = -1200. A period with no
                                ' balance row shows 0.
                                oRow.Cells(oAcctPeriod).Value = oDvBalances(0).Item("CALC_BAL") * oDvBalances(0).Item("CALC_BAL_SIGN")
                            Else
                                oRow.Cells(oAcctPeriod).Value = 0
                            End If

                        Case MyTree.TreeTypeEnum.TrialBalanceTree

                            If oDvBalances.Count > 0 Then

                                oBalance = oDvBalances(0)("CALC_BAL")
                            Else
                                oBalance = 0
                            End If

                            ' For nodes of type R or E each period adds its balance to the
                            ' previous period's cell. Balances 100, 50 and 0 therefore show as
                            ' 100, 150 and 150. All other trial-balance rows show each period's
                            ' balance on its own.
                            If oRow.NodeType = MyTreeNode.NodeTypeEnum.R Or oRow.NodeType = MyTreeNode.NodeTypeEnum.E Then

                                If oPeriod = 1 Then
                                    oRow.Cells(oAcctPeriod).Value = oBalance
                                Else
                                    oAcctPeriodPrevious = (oPeriod - 1).ToString

                                    oRow.Cells(oAcctPeriod).Value = oRow.Cells(oAcctPeriodPrevious).Value + oBalance

                                End If

                            Else
                                oRow.Cells(oAcctPeriod).Value = oBalance

                            End If

                    End Select

                    If oTree.ShowPriorYearBalances Then
                        ' The prior-year value is fetched separately for each account and period,
                        ' using the year combo's value minus one.
                        oRow.Cells("PrevYear_" & oPeriod.ToString).Value = PREV_YEAR_ACCT_BAL_FOR_IS_OR_BS(CInt(CMBO_YEAR.Value) - 1, oPeriod, oRow.Key,
                                                                  CMBO_ENTITY.Value, CMBO_CURRENCY.Value, SelectedSitesStringForInClauseSqlFinBoard, oTree.TreeType, oCONEXSTRING_SYSADM_FB)
                    End If

                    ' YTD covers periods 1 through CutOffMonth only. With CutOffMonth 3 and values
                    ' 10, 20, 30, 40 the YTD is 60.
                    If oTree.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree Then

                        If oPeriod <= oTree.CutOffMonth Then
                            oBalanceYtd = oBalanceYtd + oRow.Cells(oAcctPeriod).Value
                        End If

                        If oPeriod <= oTree.CutOffMonth Then
                            ' This prior-year sum reads the PrevYear_ cells even when prior-year
                            ' balances are not enabled.
                            oBalanceYtdPrevYear = oBalanceYtdPrevYear + oRow.Cells("PrevYear_" & oPeriod.ToString).Value
                        End If

                    End If


                    'CHART CHECKBOX CHECKING
                    If oRow.Cells(oAcctPeriod).Value <> 0 Then
                        ' HasActivity is only ever set to True here, never cleared, so one
                        ' non-zero period or prior-year value marks the row.
                        oRow.HasActivity = True

                    End If

                    If oTree.ShowPriorYearBalances AndAlso oRow.Cells("PrevYear_" & oPeriod.ToString).Value <> 0 Then
                        oRow.HasActivity = True
                    End If

                Next


                ' Only income-statement trees get YTD cells written here, but the totalling pass
                ' below reads YTD on every tree type.
                If oTree.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree Then
                    oRow.Cells("YTD").Value = oBalanceYtd
                    oRow.Cells("PrevYear_YTD").Value = oBalanceYtdPrevYear

                End If

                If IsNothing(oRow.NextVisibleNode) = True Then
                    oFirstRow = oRow
                End If

                oRow = oRow.NextVisibleNode

            End While

            'NOW CALCULATE THE TOTALS OF GROUPS FOR EACH PERIOD
            oRow = oFirstRow.PrevVisibleNode

            ' Walks upward from the row above the last visible node. The loop test runs after each
            ' move, so it stops once it reaches the top node without processing it. Blank rows are
            ' not in the group list, so they are never totalled. Walking upward means each group
            ' is recomputed after every row displayed below it.
            Do
                oBalanceYtd = 0
                oBalanceYtdPrevYear = 0

                If oRow.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or
                                        oRow.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then

                    For oPeriod As Integer = 1 To 12

                        oAcctPeriod = oPeriod.ToString

                        oRow.Cells(oAcctPeriod).Value = CALCULATED_TOTAL_FOR_NODE(oRow, oAcctPeriod)
                    Next

                    oRow.Cells("YTD").Value = CALCULATED_TOTAL_FOR_NODE(oRow, "YTD")

                    If oTree.ShowPriorYearBalances Then
                        For oPeriod As Integer = 1 To 12
                            oRow.Cells("PrevYear_" & oPeriod.ToString).Value = CALCULATED_TOTAL_FOR_NODE(oRow, "PrevYear_" & oPeriod.ToString)
                        Next
                        oRow.Cells("PrevYear_YTD").Value = CALCULATED_TOTAL_FOR_NODE(oRow, "PrevYear_YTD")
                    End If

                End If


                oRow = oRow.PrevVisibleNode
            Loop Until oRow.PrevVisibleNode Is Nothing


            ' Rows without activity are removed only after the totals are computed, so the group
            ' totals still include the accounts removed here. TryCast yields Nothing if the tree's
            ' parent is not a UC_CustomTree.
            If CHK_ACC_WITH_ACTIVITY_ONLY.Checked Then

                REMOVE_NODES_WITHOUT_ACTIVITY(oTree.Nodes(0))

                TryCast(oTree.Parent, UC_CustomTree).REFRESH_REPORT_INFO()
            End If

            ' Budgets are applied after the removal step, so removed accounts never get budget
            ' cells.
            If CHK_SHOW_BUDGET.Checked Then

                LOAD_ACCOUNT_BUDGETS()

                If DsAccountBalances.ACCOUNT_BUDGET.Count > 0 Then


                    Dim oDvBudget As New DataView(DsAccountBalances.ACCOUNT_BUDGET)

                    ' This walk repeats the skip rules of the balance pass, including recording
                    ' the last visible row in oFirstRow.
                    oRow = oTree.Nodes(0).NextVisibleNode


                    Dim oBudgetCol As String, oVarCol As String

                    Dim oBudgetYTD As Decimal

                    While IsNothing(oRow) = False

                        If oRow.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.Blank Or
                             oRow.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then
                            If IsNothing(oRow.NextVisibleNode) = True Then
                                oFirstRow = oRow
                            End If
                            oRow = oRow.NextVisibleNode

                            Continue While
                        End If

                        oBudgetYTD = 0

                        oAccountId = oRow.Key

                        For oPeriod As Integer = 1 To 12

                            oBudgetCol = "Budget " & oPeriod.ToString
                            oVarCol = "Var " & oPeriod.ToString

                            'READING ACCOUNT_BUDGET TABLE
                            oDvBudget.RowFilter = "ACCOUNT_ID ='" & oAccountId & "' and ACCT_PERIOD = " & oPeriod

                            If oDvBudget.Count > 0 Then

                                ' The budget is scaled by the divisor combo to match the displayed
                                ' figures, for example 250000 / 1000 = 250.
                                oRow.Cells(oBudgetCol).Value = oDvBudget(0).Item("ACC_BUDGET") / CMBO_DIVISOR.Value


                            Else
                                oRow.Cells(oBudgetCol).Value = 0
                            End If

                            'NOW DO THE CALCULATION FOR EACH PERIOD VARIANCE
                            '-------------------------------------------
                            oRow.Cells(oVarCol).Value = oRow.Cells(oBudgetCol).Value - oRow.Cells(oPeriod.ToString).Value

                            ' The variance is budget minus actual, and its sign is flipped for
                            ' nodes of type R, Q or L. Budget 100 and actual 80 give 20, or -20
                            ' for those types. Any negative result is painted red on yellow.
                            If oRow.NodeType = MyTreeNode.NodeTypeEnum.R Or oRow.NodeType = MyTreeNode.NodeTypeEnum.Q Or oRow.NodeType = MyTreeNode.NodeTypeEnum.L Then
                                oRow.Cells(oVarCol).Value = -oRow.Cells(oVarCol).Value
                            End If

                            If oRow.Cells(oVarCol).Value < 0 Then
                                oRow.Cells(oVarCol).Appearance.BackColor = Color.Red
                                oRow.Cells(oVarCol).Appearance.ForeColor = Color.Yellow
                            End If


                            ' Budget YTD uses the same CutOffMonth window as the actual YTD,
                            ' whatever the tree type.
                            If oPeriod <= oTree.CutOffMonth Then
                                oBudgetYTD = oBudgetYTD + oRow.Cells(oBudgetCol).Value
                            End If


                        Next

                        oRow.Cells("Budget YTD").Value = oBudgetYTD

                        'NOW DO THE CALCULATION FOR YTD VARIANCE
                        '------------------------------------------------------
                        oRow.Cells("Var YTD").Value = oRow.Cells("Budget YTD").Value - oRow.Cells("YTD").Value

                        If oRow.NodeType = MyTreeNode.NodeTypeEnum.R Or oRow.NodeType = MyTreeNode.NodeTypeEnum.Q Or oRow.NodeType = MyTreeNode.NodeTypeEnum.L Then
                            oRow.Cells("Var YTD").Value = -oRow.Cells("Var YTD").Value
                        End If

                        If oRow.Cells("Var YTD").Value < 0 Then
                            oRow.Cells("Var YTD").Appearance.BackColor = Color.Red
                            oRow.Cells("Var YTD").Appearance.ForeColor = Color.Yellow
                        End If

                        If IsNothing(oRow.NextVisibleNode) = True Then
                            oFirstRow = oRow
                        End If

                        oRow = oRow.NextVisibleNode

                    End While

                    'NOW CALCULATE THE TOTALS OF GROUPS FOR EACH PERIOD
                    oRow = oFirstRow.PrevVisibleNode

                    ' Group budget and variance cells are built from their rows' figures rather
                    ' than as group budget minus group actual, so each account's sign flip carries
                    ' into the group total.
                    Do

                        oBudgetYTD = 0

                        If oRow.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or
                                                       oRow.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then
                            For oPeriod As Integer = 1 To 12

                                oBudgetCol = "Budget " & oPeriod.ToString
                                oVarCol = "Var " & oPeriod.ToString

                                oRow.Cells(oBudgetCol).Value = CALCULATED_TOTAL_FOR_NODE(oRow, oBudgetCol)

                                oRow.Cells(oVarCol).Value = CALCULATED_TOTAL_FOR_NODE(oRow, oVarCol)

                                If oRow.Cells(oVarCol).Value < 0 Then
                                    oRow.Cells(oVarCol).Appearance.BackColor = Color.Red
                                    oRow.Cells(oVarCol).Appearance.ForeColor = Color.Yellow
                                End If

                            Next

                            oRow.Cells("Budget YTD").Value = CALCULATED_TOTAL_FOR_NODE(oRow, "Budget YTD")

                            oRow.Cells("Var YTD").Value = CALCULATED_TOTAL_FOR_NODE(oRow, "Var YTD")

                            If oRow.Cells("Var YTD").Value < 0 Then
                                oRow.Cells("Var YTD").Appearance.BackColor = Color.Red
                                oRow.Cells("Var YTD").Appearance.ForeColor = Color.Yellow
                            End If

                        End If

                        oRow = oRow.PrevVisibleNode
                    Loop Until oRow.PrevVisibleNode Is Nothing

                End If

            End If


            ' For each period the Control row gets the sum of the five trial-balance group rows.
            ' For example, 500, -300, -100, -400 and 300 give 0. If any key is missing,
            ' GetNodeByKey fails and the Catch reports the error.
            If oTree.TreeType = MyTree.TreeTypeEnum.TrialBalanceTree Then
                Dim oTbGroupKeys As String() = New String() {"Assets", "Liability", "Equity", "Revenue", "Expense"}
                Dim oSingleColumn As Decimal, oColumnNumber As String

                For oCounter1 As Integer = 1 To 12

                    oSingleColumn = 0
                    oColumnNumber = oCounter1.ToString
                    For Each i1 As String In oTbGroupKeys

                        oSingleColumn = oSingleColumn + oTree.GetNodeByKey(i1).Cells(oColumnNumber).Value

                    Next

                    oTree.GetNodeByKey("Control").Cells(oColumnNumber).Value = oSingleColumn

                Next

            End If


            ' Consolidation and vertical analysis run last, so they see the final account values,
            ' group totals and budgets.
            If oTree.EnableVisualConsolidation Then
                REFRESH_MAPPED_VISUAL_FIGURES(oTree)
            End If

            If oTree.EnableExcelConsolidation Then
                SUMMARIZE_MAPPED_EXCEL_FIGURES(oTree)
            End If

            If oTree.EnableVerticalAnalysis Then
                RUN_VERTICAL_ANALYSIS(oTree)
                ' The prior-year vertical analysis runs only when prior-year columns are shown.
                If oTree.ShowPriorYearBalances Then
                    RUN_VERTICAL_ANALYSIS_PREV_YEAR(oTree)
                End If

            End If

        Catch ex As Exception

            ' A null reference, such as a missing row directly under the title leaving oFirstRow
            ' as Nothing, is reported as a report-definition problem. The match is made on the
            ' exception message text.
            If ex.Message.Contains("Object reference not set to an instance of an object") Then
                MsgBox("The report you are refreshing is missing a label or group right under the report title. Please adjust the report definition and try again." _
                       & vbNewLine & "Report: " & oTree.oTorsatraFinancialReport.Title, MsgBoxStyle.Critical, "TORSATRA365")

            Else
                MsgBox("Error while refreshing figures in report " & oTree.oTorsatraFinancialReport.Title & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

            End If

        End Try

    End Sub
#End Region


End Class
