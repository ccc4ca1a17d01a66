' Part of a Windows form that builds a financial report tree on a BackgroundWorker and then shows
' it in its own tab. It also fills the mapped "Visual" and Excel columns, rolls up group totals,
' labels the month columns from the accounting periods, exports the active tree and prunes or
' clears nodes. Worker_DoWork builds and values a UC_CustomTree off the UI thread and returns it
' in e.Result. Worker_RunWorkerCompleted then passes it to Step_04_FinishingFewDetailsInUIThread.
' That method reads form state (the oReadyFor… flags, mapping definitions and friendly names) that
' must already be set. The control name "oUC_Tree1" and the tab Tag "CUSTOM_TREE" set during this
' flow are what ExportTreeToExcelMainRoutine later looks for.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinChart
Imports TorroRo.Utils
Imports Infragistics.Win.UltraWinTree
Imports System.ComponentModel
Imports TorroRo
Imports BMScommon
Imports TorsatraFinUtils
Imports System.Threading
Imports TORSATRAFinCommon
Imports TorsatraCommonVb.FormatNumberService

Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form


#Region "Variables and Properties"

#End Region
#Region "Commands"

    ''' <summary>
    ''' Runs on the UI thread after the worker finishes; it docks the finished tree in a tab,
    ''' applies the pending mappings, then runs the display steps in a fixed order so column
    ''' headers, sizes and visibility reflect the mapped data.
    ''' </summary>
    Private Sub Step_04_FinishingFewDetailsInUIThread(ByRef oUC_Tree As UC_CustomTree)
        Try
            ' Tabs are keyed by ReportId, so an earlier tab for the same report is removed first;
            ' refreshing a report replaces its tab instead of adding a second one with a duplicate
            ' key.
            If TAB_CONTROL.Tabs.Exists(oUC_Tree.CUSTOM_TREE.oTorsatraFinancialReport.ReportId) Then
                TAB_CONTROL.Tabs.Remove(TAB_CONTROL.Tabs(oUC_Tree.CUSTOM_TREE.oTorsatraFinancialReport.ReportId))
            End If
            ' Create the tab item and chack if it exists 
            ' The reason to be is that we name the tabs the same as the name of the tree. which is .
            ' businessunit_function. so each tree has unique repord id.
            Dim TabName As Infragistics.Win.UltraWinTabControl.UltraTab = TAB_CONTROL.Tabs.Add()
            TabName.Key = oUC_Tree.CUSTOM_TREE.oTorsatraFinancialReport.ReportId
            TabName.Text = oUC_Tree.CUSTOM_TREE.oTorsatraFinancialReport.Title
            ' ExportTreeToExcelMainRoutine only exports tabs carrying this exact Tag.
            TabName.Tag = "CUSTOM_TREE"
            TabName.TabPage.Controls.Add(oUC_Tree)
            oUC_Tree.Dock = DockStyle.Fill
            TAB_CONTROL.SelectedTab = TabName
            TAB_CONTROL.ActiveTab = TabName
            TAB_CONTROL.Focus()

            ' Visual mapping is applied before Excel mapping so the friendly name checked in the
            ' Excel branch below may already include the Visual one.
            If oReadyForVisualConsolidation Then
                oFinBoardHelper.MapVisualAccounts(oUC_Tree.CUSTOM_TREE, oCurrentVisualMappingDefinition.AccountMappings)
                oUC_Tree.CUSTOM_TREE.MappedDatabaseFriendlyName = oMappedVisualFriendlyName
            End If

            If oReadyForExcelConsolidation Then
                oFinBoardHelper.MapExcelFile(oUC_Tree.CUSTOM_TREE, oCurrentExcelMappingDefinition)
                ' The combined label is used only when a Visual name exists and Visual
                ' consolidation is enabled on the tree; for example, names "X" and "Y" give "X and
                ' Y", otherwise just "Y". Both sides of Or are evaluated.
                If oMappedVisualFriendlyName = "" Or oUC_Tree.CUSTOM_TREE.EnableVisualConsolidation = False Then
                    oUC_Tree.CUSTOM_TREE.MappedDatabaseFriendlyName = oMappedExcelFriendlyName
                Else
                    oUC_Tree.CUSTOM_TREE.MappedDatabaseFriendlyName = oMappedVisualFriendlyName + " and " + oMappedExcelFriendlyName
                End If
            End If

            ' Defaults are applied before resizing and header renaming, so the later steps work on
            ' the final column set.
            oUC_Tree.CUSTOM_TREE.ApplyDefaultPropertiesAndBehaviour(False)
            oUC_Tree.CUSTOM_TREE.ResizeAllTreeColumns()
            UPDATE_CUSTOM_TREE_COLUMNS_HEADER(oUC_Tree.CUSTOM_TREE)
            oUC_Tree.REFRESH_REPORT_INFO()

            ' The chart panel follows the form-level checkbox each time a report is shown.
            oUC_Tree.PanelChart.Visible = CHK_SHOW_CHARTS.Checked

            If AppSettings.FinBoardSettings.DoNotHighlightInactiveAccounts Then
                oFinBoardHelper.UnHightLightInactiveAccountsInReportViewer(oUC_Tree.CUSTOM_TREE)
            End If

            ' Lower-level hiding and column visibility come last so they act on the fully
            ' configured tree.
            oFinBoardHelper.HIDE_LOWER_LEVEL_DETAILS(oUC_Tree.CUSTOM_TREE, oUC_Tree.CHC_HIDE_LOWER_LEVEL_DETAILS.Checked)
            oUC_Tree.CUSTOM_TREE.ShowHideColumnns()
        Catch ex As Exception
            MsgBox("Error while finishing refreshing report " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

#End Region

#Region "BGW Threads"

#Region "DoWork and DoWorkComplete"
    ''' <summary>
    ''' Runs on the worker thread. e.Argument must be a MyTree, because its oTorsatraFinancialReport
    ''' is read straight through TryCast. The new control is named "oUC_Tree1" because the export
    ''' routine finds it by that name.
    ''' </summary>
    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        Dim oUC_TREE As New UC_CustomTree
        oUC_TREE.Name = "oUC_Tree1"
        oUC_TREE.CUSTOM_TREE.oTorsatraFinancialReport = TryCast(e.Argument, MyTree).oTorsatraFinancialReport
        oUC_TREE.CUSTOM_TREE.SelectedSitesStringForInClauseSql = SelectedSitesStringForInClauseSqlFinBoard
        ' The user's selections are copied onto the tree before Step_02 builds it, and building
        ' must come before Step_03 fills in the values.
        UpdatePropertiesWithUserSelectionOnSpecificTree(oUC_TREE.CUSTOM_TREE)
        Step_02_BuildTreeCalledByBGW(oUC_TREE.CUSTOM_TREE)
        Step_03_RefreshTreeValuesCalledByBGW(oUC_TREE.CUSTOM_TREE)
        ' The filled control goes back through e.Result; RunWorkerCompleted reads it there on the
        ' UI thread.
        e.Result = oUC_TREE
    End Sub

    ''' <summary>
    ''' Expects ReportProgress to be called with a non-null UserState, since ToString is called on
    ''' it for the progress text.
    ''' </summary>
    Private Sub Worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Worker.ProgressChanged
        m_Progress.SHOW_PROGRESS(e.UserState.ToString(), e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' The progress window is closed first so it never stays open after a cancel or an error.
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        m_Progress.Close()
        ' Cancellation and error are checked before e.Result is read, because reading Result on a
        ' RunWorkerCompletedEventArgs that carries an error throws.
        If e.Cancelled = True Then
            MsgBox("Process cancelled by user", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        If Not IsNothing(e.Error) Then
            MsgBox("Error while refreshing report " & vbNewLine & e.Error.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End If
        ' Implicit conversion from Object; e.Result is the UC_CustomTree set at the end of
        ' Worker_DoWork.
        Dim oUC_Tree As UC_CustomTree = e.Result
        Step_04_FinishingFewDetailsInUIThread(oUC_Tree)
    End Sub
#End Region

#Region "Custom Tree Functions"
    ''' <summary>
    ''' Fills the VM_MAP_ACC_A_n and TotCons_n columns from the mapped balance table in two passes.
    ''' The forward pass sets values on account nodes only, and the backward pass recomputes every
    ''' group and root node with CALCULATED_TOTAL_FOR_NODE.
    ''' </summary>
    Private Sub REFRESH_MAPPED_VISUAL_FIGURES(ByVal oTREE As MyTree)
        Try
            UltraProgressBar1.Visible = True
            UltraProgressBar1.Refresh()

            LBL_NOW_DOING.Text = "Calculating Visual Mapped values        "
            LBL_NOW_DOING.Refresh()

            Dim oCurColName As String
            Dim oPrevColName As String
            Dim mPrevColName As String
            Dim oPostValue As Decimal

            Dim oMappedAccId As String
            Dim oCurNode As MyTreeNode
            Dim mUpdatedNodesCount As Integer = 1
            Dim oLastNode As MyTreeNode = Nothing

            Dim oAllChilderen3MLTotal As Decimal
            Dim oAllChilderen3MLTotal_PrevYear As Decimal
            Dim oTotForYear As Decimal

            ' Balances are loaded only when the table is empty, so rows already loaded are reused
            ' across refreshes.
            If DsAccountBalances.ACCOUNT_BALANCE_MAPPED_DB.Count = 0 Then
                LOAD_ACCOUNT_BALANCES_MAPPED_DB()
            End If

            'LOAD ACTUAL VALUES
            Dim oDv As New DataView(DsAccountBalances.ACCOUNT_BALANCE_MAPPED_DB)

            'retrieve actual balances
            oCurNode = CType(oTREE.Nodes(0).NextVisibleNode, MyTreeNode)

            ' Forward pass over visible nodes only; collapsed or hidden nodes are not visited.
            ' oLastNode remembers the final visible node as the starting point for pass 2.
            Do While IsNothing(oCurNode) = False
                ' Root and parent nodes are only stepped over here; their values come from the
                ' backward pass.
                If oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or _
                    oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance _
                    Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then

                    If IsNothing(oCurNode.NextVisibleNode) Then
                        oLastNode = oCurNode
                    End If

                    oCurNode = CType(oCurNode.NextVisibleNode, MyTreeNode)
                    mUpdatedNodesCount += 1

                Else

                    oTotForYear = 0
                    oAllChilderen3MLTotal = 0
                    oAllChilderen3MLTotal_PrevYear = 0

                    ' An unmapped node still goes through the month loop, with an empty account id
                    ' in the filter.
                    If Not IsNothing(oCurNode.Cells("VisualMappedAccId").Value) Then

                        oMappedAccId = CType(oCurNode.Cells("VisualMappedAccId").Value, String)

                    Else
                        oMappedAccId = ""
                    End If


                    ' Each of the 12 months filters the view to the one row for this account and
                    ' period, and only the first match is used.
                    For MonthNumber As Integer = 1 To 12

                        oCurColName = "VM_MAP_ACC_A_" + MonthNumber.ToString
                        oPostValue = 0
                        oDv.RowFilter = ("ACCOUNT_ID ='" & oMappedAccId & "' and ACCT_PERIOD =" & MonthNumber)

                        Select Case oTREE.TreeType
                            Case MyTree.TreeTypeEnum.BalanceSheetTree, MyTree.TreeTypeEnum.IncomeStatementTree
                                ' update balancesheet, incomestatment

                                If oDv.Count > 0 Then
                                    ' Balance sheet and income statement cells hold CALC_BAL
                                    ' multiplied by CALC_BAL_SIGN; when there is no row the cell
                                    ' is 0.
                                    oCurNode.Cells(oCurColName).Value = oDv.Item(0)("CALC_BAL") * oDv.Item(0)("CALC_BAL_SIGN")
                                Else
                                    oCurNode.Cells(oCurColName).Value = 0
                                End If
                            Case MyTree.TreeTypeEnum.TrialBalanceTree
                                ' update trial balance

                                If oDv.Count > 0 Then
                                    oPostValue = oDv.Item(0)("CALC_BAL")
                                Else
                                    oPostValue = 0
                                End If

                                ' For trial balance nodes of type R or E, each month adds its
                                ' posting to the previous month's cell, so postings of 100, 50 and
                                ' 20 give 100, 150 and 170. Other node types keep the raw monthly
                                ' value.
                                If oCurNode.NodeType = MyTreeNode.NodeTypeEnum.R Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.E Then
                                    If MonthNumber = 1 Then
                                        oCurNode.Cells(oCurColName).Value = oPostValue
                                    Else
                                        oPrevColName = "VM_MAP_ACC_A_"
                                        mPrevColName = oPrevColName + (MonthNumber - 1).ToString
                                        oCurNode.Cells(oCurColName).Value = oCurNode.Cells(mPrevColName).Value + oPostValue
                                    End If
                                Else
                                    oCurNode.Cells(oCurColName).Value = oPostValue
                                End If

                        End Select

                        ' The consolidated month is the node's own month column "n" plus the
                        ' mapped value just written.
                        oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value = oCurNode.Cells(MonthNumber.ToString).Value + oCurNode.Cells(oCurColName).Value

                        ' For income statements, the YTD figures add only months up to
                        ' CutOffMonth. With CutOffMonth 3, months 1 to 3 are summed and months 4
                        ' to 12 are left out.
                        If oTREE.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree AndAlso MonthNumber <= oTREE.CutOffMonth Then
                            oAllChilderen3MLTotal += oCurNode.Cells(oCurColName).Value
                            oAllChilderen3MLTotal_PrevYear += oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value
                        End If

                        oTotForYear = oTotForYear + oCurNode.Cells(MonthNumber.ToString).Value + oCurNode.Cells(oCurColName).Value

                    Next

                    ' YTD cells are written only for income statements; other tree types keep
                    ' whatever their YTD columns already hold.
                    If oTREE.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree Then

                        oCurNode.Cells("VM_MAP_ACC_A_YTD").Value = oAllChilderen3MLTotal
                        oCurNode.Cells("TotCons_YTD").Value = oAllChilderen3MLTotal_PrevYear

                    End If

                    If IsNothing(oCurNode.NextVisibleNode) Then
                        oLastNode = oCurNode
                    End If

                    oCurNode = CType(oCurNode.NextVisibleNode, MyTreeNode)
                    mUpdatedNodesCount += 1

                    ' The bar advances only on account nodes, as a percentage of oTOT_NODES_COUNT;
                    ' for example, 50 of 200 gives 25.
                    UltraProgressBar1.Value = (mUpdatedNodesCount / oTOT_NODES_COUNT * 100)
                    UltraProgressBar1.Refresh()
                End If
            Loop

            'PASS2

            oCurNode = CType(oLastNode.PrevVisibleNode, MyTreeNode)
            ' Backward pass from the node just before the last visible one. Walking upward means
            ' every node below a group in visible order is recomputed before that group. The loop
            ' stops once it reaches a node with no previous visible node, so the first visible
            ' node is not recomputed here.
            Do

                'Get all the totals again
                oAllChilderen3MLTotal = 0
                If oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or _
                    oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance _
                    Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then

                    ' All 12 month columns and both YTD columns of a group are replaced with
                    ' values from CALCULATED_TOTAL_FOR_NODE.
                    For MonthNumber As Integer = 1 To 12

                        oCurColName = "VM_MAP_ACC_A_" + MonthNumber.ToString
                        oCurNode.Cells(oCurColName).Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, oCurColName)
                        oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, "TotCons_" + MonthNumber.ToString)
                    Next
                    oCurNode.Cells("VM_MAP_ACC_A_YTD").Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, "VM_MAP_ACC_A_YTD")
                    oCurNode.Cells("TotCons_YTD").Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, "TotCons_YTD")
                End If

                oCurNode = CType(oCurNode.PrevVisibleNode, MyTreeNode)

            Loop Until oCurNode.PrevVisibleNode Is Nothing


            'FOR THE CONTROL NODE RECALCULATE THE SUM OF EACH GRANDPARENT
            If oTREE.TreeType = MyTree.TreeTypeEnum.TrialBalanceTree Then

                ' For trial balances, the "Control" node gets, for each month, the sum of the five
                ' nodes with these keys. All five keys and "Control" must exist in the tree.
                Dim GrandParents As String() = {"Assets", "Liability", "Equity", "Revenue", "Expense"}

                Dim oTotal As Decimal

                For MonthNumber As Integer = 1 To 12

                    oTotal = 0 'inicializamos el total por cada mes

                    oCurColName = "VM_MAP_ACC_A_" + MonthNumber.ToString

                    For Each GrandParentId As String In GrandParents
                        oTotal = oTotal + oTREE.GetNodeByKey(GrandParentId).Cells(oCurColName).Value
                    Next

                    oTREE.GetNodeByKey("Control").Cells(oCurColName).Value = oTotal
                    LBL_NOW_DOING.Text = "Processing control period " & MonthNumber

                Next

            End If

        Catch ex As Exception
            MsgBox("Error while refreshing mapping Visual account values " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Same two-pass layout as REFRESH_MAPPED_VISUAL_FIGURES, but for the EXCEL_n columns. The
    ''' Excel value is added into TotCons_n rather than replacing it.
    ''' </summary>
    Private Sub SUMMARIZE_MAPPED_EXCEL_FIGURES(ByVal oTREE As MyTree)
        Try
            UltraProgressBar1.Visible = True
            UltraProgressBar1.Refresh()

            LBL_NOW_DOING.Text = "Calculating Excel Mapped values   "
            LBL_NOW_DOING.Refresh()

            Dim oCurColName As String

            'START LOADING MAPPED EXCEL FIGURES

            Dim oCurNode As MyTreeNode
            Dim mUpdatedNodesCount As Integer = 1
            Dim oLastNode As MyTreeNode = Nothing
            Dim oAllChilderen3MLTotal As Decimal
            Dim oAllChilderen3MLTotal_PrevYear As Decimal
            Dim oTotForYear As Decimal


            'retrieve data from excel file
            oCurNode = CType(oTREE.Nodes(0).NextVisibleNode, MyTreeNode)
            ' Forward pass over visible account nodes; root and parent types are skipped and
            ' oLastNode is recorded for the backward pass.
            Do While IsNothing(oCurNode) = False

                If oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or _
                oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance _
                Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then

                    If IsNothing(oCurNode.NextVisibleNode) Then
                        oLastNode = oCurNode
                    End If

                    oCurNode = CType(oCurNode.NextVisibleNode, MyTreeNode)
                    mUpdatedNodesCount += 1

                Else
                    oAllChilderen3MLTotal = 0
                    oTotForYear = 0
                    oAllChilderen3MLTotal_PrevYear = 0

                    For MonthNumber As Integer = 1 To 12

                        oCurColName = "EXCEL_" + MonthNumber.ToString

                        ' A TotCons cell that is still Nothing is set to 0 before adding, so the
                        ' += below starts from zero.
                        If IsNothing(oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value) Then
                            oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value = 0
                        End If

                        ' TotCons_n is accumulated, so anything that set it earlier (such as the
                        ' Visual pass) is kept. Each run adds the EXCEL value again.
                        oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value += oCurNode.Cells(oCurColName).Value  ' Consolidation column

                        ' The prior-year YTD variable sums TotCons after this month's Excel value
                        ' has been added, up to CutOffMonth only.
                        If oTREE.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree AndAlso MonthNumber <= oTREE.CutOffMonth Then
                            oAllChilderen3MLTotal += oCurNode.Cells(oCurColName).Value
                            oAllChilderen3MLTotal_PrevYear += oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value
                        End If

                        oTotForYear = oTotForYear + oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value + oCurNode.Cells(oCurColName).Value

                    Next

                    ' As in the Visual pass, YTD cells are written only for income statement
                    ' trees.
                    If oTREE.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree Then

                        oCurNode.Cells("EXCEL_YTD").Value = oAllChilderen3MLTotal
                        oCurNode.Cells("TotCons_YTD").Value = oAllChilderen3MLTotal_PrevYear
                    End If

                    If IsNothing(oCurNode.NextVisibleNode) Then
                        oLastNode = oCurNode
                    End If

                    oCurNode = CType(oCurNode.NextVisibleNode, MyTreeNode)
                    mUpdatedNodesCount += 1

                    UltraProgressBar1.Value = (mUpdatedNodesCount / oTOT_NODES_COUNT * 100)
                    UltraProgressBar1.Refresh()
                End If
            Loop


            'PASS2
            oCurNode = CType(oLastNode.PrevVisibleNode, MyTreeNode)
            ' Backward pass: going from the bottom up, each group's Excel and consolidated columns
            ' are recomputed after the nodes below it.
            Do

                'Get all the totals again
                oAllChilderen3MLTotal = 0
                If oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or _
                    oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance _
                    Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance Or oCurNode.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance Then

                    For MonthNumber As Integer = 1 To 12
                        oCurColName = "EXCEL_" + MonthNumber.ToString
                        oCurNode.Cells(oCurColName).Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, oCurColName)
                        oCurNode.Cells("TotCons_" + MonthNumber.ToString).Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, "TotCons_" + MonthNumber.ToString)
                    Next
                    oCurNode.Cells("EXCEL_YTD").Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, "EXCEL_YTD")
                    oCurNode.Cells("TotCons_YTD").Value = CALCULATED_TOTAL_FOR_NODE(oCurNode, "TotCons_YTD")
                End If

                oCurNode = CType(oCurNode.PrevVisibleNode, MyTreeNode)

            Loop Until oCurNode.PrevVisibleNode Is Nothing

        Catch ex As Exception
            MsgBox("Error while refreshing Excel mapped values " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Exports only the active tab's tree, and only when the tab is tagged "CUSTOM_TREE"; any other
    ''' tab, or one with no tag, returns silently.
    ''' </summary>
    Private Sub ExportTreeToExcelMainRoutine()
        Try
            If IsNothing(Me.TAB_CONTROL.ActiveTab) OrElse IsNothing(Me.TAB_CONTROL.ActiveTab.Tag) Then
                Exit Sub
            End If

            Dim TabTag As String = Me.TAB_CONTROL.ActiveTab.Tag.ToString

            If TabTag <> "CUSTOM_TREE" Then
                Exit Sub
            End If

            ' The control is found by the name given in Worker_DoWork.
            Dim oUC_CustomTree As UC_CustomTree = TryCast(Me.TAB_CONTROL.ActiveTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree)

            ' A tree with no nodes has not been built yet, so the user is asked to refresh instead
            ' of exporting.
            If oUC_CustomTree.CUSTOM_TREE.Nodes.Count < 1 Then
                MsgBox("Please press refresh and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            Thread.Sleep(500)
            Dim oExporter As New TreeExporter
            oExporter.ExportTreeToExcel(oUC_CustomTree.CUSTOM_TREE)

        Catch ex As Exception
            MsgBox("Error while preparing to export report to Excel (step 0). " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Renames the month, budget, variance, mapped and consolidated column headers using the
    ''' END_DATE of each accounting period. Header text takes the form MMM'yy, with the
    ''' previous-year columns one year back.
    ''' </summary>
    Private Sub UPDATE_CUSTOM_TREE_COLUMNS_HEADER(ByVal oTREE As Infragistics.Win.UltraWinTree.UltraTree)
        Try

            ' Refreshes the period table before it is filtered below.
            RefreshAccountPeriodsAux()

            Dim oVarPeriod As String
            Dim oDv As New DataView(DsAccountBalances.ACCOUNT_PERIOD)
            Dim oMonthYear As DateTime

            ' Months with no matching period row keep their current header text.
            If DsAccountBalances.ACCOUNT_PERIOD.Count > 0 Then

                For MonthNumber As Integer = 1 To 12

                    oVarPeriod = MonthNumber.ToString
                    oDv.RowFilter = "ACCT_PERIOD ='" & oVarPeriod & "'"

                    If oDv.Count > 0 Then
                        ' oMonthYear ends up holding the END_DATE of the highest month found, and
                        ' the YTD headers below use that year.
                        oMonthYear = oDv.Item(0)("END_DATE").ToString

                        ' Substring(2, 2) keeps the last two digits of a four-digit year; the
                        ' month abbreviation comes from the current culture.
                        oTREE.ColumnSettings.RootColumnSet.Columns(oVarPeriod).Text = CDate(oMonthYear).ToString("MMM") & "'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)
                        oTREE.ColumnSettings.RootColumnSet.Columns("PrevYear_" + oVarPeriod).Text = CDate(oMonthYear).ToString("MMM") & "'" & (CDate(oMonthYear).Year - 1).ToString.Substring(2, 2)
                        oTREE.ColumnSettings.RootColumnSet.Columns("C" + oVarPeriod).Text = CDate(oMonthYear).ToString("MMM") & "'" & CDate(oMonthYear).Year.ToString.Substring(2, 2) & " %"
                        oTREE.ColumnSettings.RootColumnSet.Columns("PrevYear_C" + oVarPeriod).Text = CDate(oMonthYear).ToString("MMM") & "'" & (CDate(oMonthYear).Year - 1).ToString.Substring(2, 2) & " %"

                        oTREE.ColumnSettings.RootColumnSet.Columns("Budget " + oVarPeriod).Text = "Budget " & CDate(oMonthYear).ToString("MMM") & "'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)
                        oTREE.ColumnSettings.RootColumnSet.Columns("Var " + oVarPeriod).Text = "Var " & CDate(oMonthYear).ToString("MMM") & "'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)

                        oTREE.ColumnSettings.RootColumnSet.Columns("VM_MAP_ACC_A_" + oVarPeriod).Text = oMappedVisualFriendlyName & " " & CDate(oMonthYear).ToString("MMM") & "'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)
                        oTREE.ColumnSettings.RootColumnSet.Columns("TotCons_" + oVarPeriod).Text = "Consolid. " & CDate(oMonthYear).ToString("MMM") & "'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)

                        ' Periods with STATUS "A" get purple headers with white text on the
                        ' actual, budget, variance and percentage columns. Headers are never reset
                        ' here, so earlier coloring stays.
                        If oDv.Item(0)("STATUS").ToString = "A" Then
                            oTREE.ColumnSettings.RootColumnSet.Columns(oVarPeriod).HeaderAppearance.BackColor = Color.Purple
                            oTREE.ColumnSettings.RootColumnSet.Columns(oVarPeriod).HeaderAppearance.ForeColor = Color.White
                            oTREE.ColumnSettings.RootColumnSet.Columns("Budget " + oVarPeriod).HeaderAppearance.BackColor = Color.Purple
                            oTREE.ColumnSettings.RootColumnSet.Columns("Budget " + oVarPeriod).HeaderAppearance.ForeColor = Color.White
                            oTREE.ColumnSettings.RootColumnSet.Columns("Var " + oVarPeriod).HeaderAppearance.BackColor = Color.Purple
                            oTREE.ColumnSettings.RootColumnSet.Columns("Var " + oVarPeriod).HeaderAppearance.ForeColor = Color.White
                            oTREE.ColumnSettings.RootColumnSet.Columns("C" + oVarPeriod).HeaderAppearance.BackColor = Color.Purple
                            oTREE.ColumnSettings.RootColumnSet.Columns("C" + oVarPeriod).HeaderAppearance.ForeColor = Color.White
                        End If
                    End If

                Next

            End If

            ' YTD headers are written even when no period was found; they then use the year of
            ' oMonthYear's default value.
            oTREE.ColumnSettings.RootColumnSet.Columns("YTD").Text = "YTD'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)
            oTREE.ColumnSettings.RootColumnSet.Columns("PrevYear_YTD").Text = "YTD'" & (CDate(oMonthYear).Year - 1).ToString.Substring(2, 2)
            oTREE.ColumnSettings.RootColumnSet.Columns("C_YTD").Text = "YTD'" & CDate(oMonthYear).Year.ToString.Substring(2, 2) & " %"
            oTREE.ColumnSettings.RootColumnSet.Columns("PrevYear_C_YTD").Text = "YTD'" & (CDate(oMonthYear).Year - 1).ToString.Substring(2, 2) & " %"

            oTREE.ColumnSettings.RootColumnSet.Columns("Budget YTD").Text = "Budget YTD'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)
            oTREE.ColumnSettings.RootColumnSet.Columns("Var YTD").Text = "Var YTD'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)

            oTREE.ColumnSettings.RootColumnSet.Columns("VM_MAP_ACC_A_YTD").Text = oMappedVisualFriendlyName & " YTD'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)
            oTREE.ColumnSettings.RootColumnSet.Columns("TotCons_YTD").Text = "Consolid. YTD'" & CDate(oMonthYear).Year.ToString.Substring(2, 2)

            oTREE.ColumnSettings.RootColumnSet.Columns("VisualMappedAccId").Text = oMappedVisualFriendlyName & " Account #"
            oTREE.ColumnSettings.RootColumnSet.Columns("VisualMappedAccDesc").Text = oMappedVisualFriendlyName & " Acc Description"

        Catch ex As Exception
            MsgBox("Error while updating columns title in financial report" & vbNewLine & "Please verify that all the accounting periods are properly created for the FY you are reporting." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Recursively removes leaf nodes whose HasActivity is False. Groups are descended into and are
    ''' not removed themselves.
    ''' </summary>
    Private Sub REMOVE_NODES_WITHOUT_ACTIVITY(ByVal oNODE As MyTreeNode)
        Try
            Dim oX As MyTreeNode
            Dim LastParentNode As MyTreeNode
            ' The collection changes when a node is removed, so the scan cannot continue after a
            ' removal.
            For Each oX In oNODE.Nodes
                If oX.HasNodes = True Then
                    REMOVE_NODES_WITHOUT_ACTIVITY(oX)
                ElseIf oX.HasActivity = False Then
                    ' After removing the leaf, the scan restarts on its parent from the first
                    ' child, repeating until no inactive leaf is left there.
                    LastParentNode = oX.Parent
                    oX.Remove()
                    REMOVE_NODES_WITHOUT_ACTIVITY(LastParentNode)
                    LastParentNode = Nothing
                    ' Leaves the loop whose collection was just changed.
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox("Error while processing accounts without activity" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first: each node's cells are cleared with AUX_CLEAR_CELLS before its children are
    ''' handled, covering the whole subtree of the given collection.
    ''' </summary>
    Private Sub CLEAR_NODE_CELLS(ByVal treeNodesCollection As TreeNodesCollection)
        Dim oX As UltraTreeNode
        For Each oX In treeNodesCollection
            AUX_CLEAR_CELLS(oX)
            If oX.HasNodes Then
                CLEAR_NODE_CELLS(oX.Nodes)
            End If
        Next
    End Sub
#End Region
#End Region
End Class
