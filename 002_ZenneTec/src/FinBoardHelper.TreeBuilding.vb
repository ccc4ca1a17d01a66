' Builds and reshapes the report trees: the standard Income Statement, Balance Sheet and Trial
' Balance trees come from the loaded AccountTable, while custom reports are rebuilt line by line
' from a saved report definition. The Income Statement and Balance Sheet builders add only the
' first level of accounts and attach a BeforeExpand handler, so each deeper level is loaded when
' its parent first expands, and ExpandAll then drives that loading through the whole hierarchy.
' Each node gets its key and type first and is then passed to AddInfoToNode for its text,
' description and flags. Other methods walk a finished tree to collapse it, reset colors, turn
' groups into custom groups, or copy mapped values from an account list or an Excel sheet into
' named cells, and a set of converters turns node types and signs into the strings stored in
' report definitions and back.
Imports BravoBex.FinBoard
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree

Partial Public Class FinBoardHelper

    ''' <summary>
    ''' Walks the tree in visible order from the first root. When hiding, a node is opened only if
    ''' at least one of its children has children of its own, so the deepest level stays folded
    ''' under its parent. Example: root → group G → sub-group S → accounts; root and G open because
    ''' G and S have children, and S stays closed because its accounts have none. Passing False
    ''' expands everything instead.
    ''' </summary>
    Public Sub HIDE_LOWER_LEVEL_DETAILS(ByVal oTREE As Infragistics.Win.UltraWinTree.UltraTree, ByVal oHIDE_LOWER_LEVEL_NODES As Boolean)

        Try
            If oTREE.Nodes.Count = 0 Then
                Exit Sub
            End If

            Dim oNODE As Infragistics.Win.UltraWinTree.UltraTreeNode = oTREE.Nodes(0)

            If oHIDE_LOWER_LEVEL_NODES = True Then
                ' Collapses the first root and everything below it so the walk starts from a
                ' closed state and reopens only the nodes the rule selects.
                oNODE.CollapseAll()


                ' NextVisibleNode follows expansion, so once a node is opened here its children
                ' become visible and are visited next. That is how the walk reaches deeper levels
                ' without recursion; it ends when no visible node is left and Nothing comes back.
                Do Until IsNothing(oNODE) = True

                    If oNODE.HasNodes = True Then

                        Dim N As Boolean = False

                        For Each oCHILD As Infragistics.Win.UltraWinTree.UltraTreeNode In oNODE.Nodes

                            If oCHILD.HasNodes = True Then
                                N = True
                            End If

                        Next

                        ' Setting False also keeps closed a node whose children are all leaves.
                        oNODE.Expanded = N

                    End If

                    oNODE = oNODE.NextVisibleNode

                Loop

            Else

                oTREE.ExpandAll()

            End If


        Catch ex As Exception
            MsgBox("Error while hiding lower level details" & vbNewLine & ex.Message)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Expands the whole tree first because the walk uses NextVisibleNode, which would skip
    ''' anything inside a collapsed node. The oTEXT cell of every node then has its background and
    ''' foreground colors reset to the defaults, which removes any highlight.
    ''' </summary>
    Public Sub UnHightLightInactiveAccountsInReportViewer(ByVal oTREE As Infragistics.Win.UltraWinTree.UltraTree)

        Try

            If oTREE.Nodes.Count = 0 Then
                Exit Sub
            End If

            Dim oNODE As Infragistics.Win.UltraWinTree.UltraTreeNode = oTREE.Nodes(0)

            oTREE.ExpandAll()

            Do Until IsNothing(oNODE) = True

                oNODE.Cells("oTEXT").Appearance.ResetBackColor()
                oNODE.Cells("oTEXT").Appearance.ResetForeColor()

                oNODE = oNODE.NextVisibleNode

            Loop

        Catch ex As Exception
            MsgBox("Error while hiding lower level details" & vbNewLine & ex.Message)
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' Makes sure the three built-in reports BS, IS and TB exist in the shared report list, and
    ''' that the permissions XML file has a SYSADM row with database All for every report in that
    ''' list. Permission rows whose REPORT_ID matches no report definition are removed. The file is
    ''' rewritten only when a row was added or removed; despite its name, the flag tracks both.
    ''' </summary>
    Public Sub VERIFY_DEFAULT_REPORTS_AND_PERMISSIONS()

        Dim bDEFAULT_REPORTS_WERE_ADDED As Boolean = False
        Dim oDsReportPermission As DsPermissions
        Dim oRow As DsPermissions.REPORTS_PERMISSION_CTROLRow

        Try
            bDEFAULT_REPORTS_WERE_ADDED = False

            ''''CHECK IF DEFAULT REPORTS EXSIT - IF NOT ADD DEFAULT TO COLLECTION
            Dim oTEMP_DEFAULT_REPORT As TorsatraFinancialReport
            Dim oTEMP_REPORT_LIST As New List(Of TorsatraFinancialReport)

            ' The list is copied again before each check so that a report added by the step before
            ' is seen by the next Find.
            oTEMP_REPORT_LIST = oTorsatraFinancialReportList.ReportDefinitions.ToList

            If IsNothing(oTEMP_REPORT_LIST.Find(Function(p) p.ReportId = "BS")) Then
                oTEMP_DEFAULT_REPORT = New TorsatraFinancialReport
                oTEMP_DEFAULT_REPORT.ReportId = "BS"
                oTEMP_DEFAULT_REPORT.Title = "Balance Sheet (Default)"
                oTEMP_DEFAULT_REPORT.LastModified = Now
                oTEMP_DEFAULT_REPORT.ReportTypeStr = "Balance Sheet"

                oTorsatraFinancialReportList.AddOrUpdateReportToList(oTEMP_DEFAULT_REPORT)
            End If

            oTEMP_REPORT_LIST = oTorsatraFinancialReportList.ReportDefinitions.ToList
            If IsNothing(oTEMP_REPORT_LIST.Find(Function(p) p.ReportId = "IS")) Then

                oTEMP_DEFAULT_REPORT = New TorsatraFinancialReport
                oTEMP_DEFAULT_REPORT.ReportId = "IS"
                oTEMP_DEFAULT_REPORT.Title = "Income Statement (Default)"
                oTEMP_DEFAULT_REPORT.LastModified = Now
                oTEMP_DEFAULT_REPORT.ReportTypeStr = "Income Statement"

                oTorsatraFinancialReportList.AddOrUpdateReportToList(oTEMP_DEFAULT_REPORT)
            End If

            oTEMP_REPORT_LIST = oTorsatraFinancialReportList.ReportDefinitions.ToList

            If IsNothing(oTEMP_REPORT_LIST.Find(Function(p) p.ReportId = "TB")) Then

                oTEMP_DEFAULT_REPORT = New TorsatraFinancialReport
                oTEMP_DEFAULT_REPORT.ReportId = "TB"
                oTEMP_DEFAULT_REPORT.Title = "Trial Balance (Default)"
                oTEMP_DEFAULT_REPORT.LastModified = Now
                oTEMP_DEFAULT_REPORT.ReportTypeStr = "Trial Balance"


                oTorsatraFinancialReportList.AddOrUpdateReportToList(oTEMP_DEFAULT_REPORT)
            End If



            ''''CHECK IF DEFAULT REPORTS HAVE PERMISSIONS
            oDsReportPermission = New DsPermissions

            ' A missing file is first written from the empty typed table, so ReadXml below always
            ' finds a file with the expected schema.
            If My.Computer.FileSystem.FileExists(oREPORT_PERMISSIONS_FILE_WITH_PATH) = False Then
                oDsReportPermission.REPORTS_PERMISSION_CTROL.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            End If

            oDsReportPermission.REPORTS_PERMISSION_CTROL.Clear()
            oDsReportPermission.REPORTS_PERMISSION_CTROL.ReadXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)

            Dim oDV As New DataView(oDsReportPermission.REPORTS_PERMISSION_CTROL)

            For Each oDefaultReport As TorsatraFinancialReport In oTorsatraFinancialReportList.ReportDefinitions

                Dim strReportId As String = oDefaultReport.ReportId

                ' The filter matches one report and the SYSADM user together, so rows for the same
                ' report under other users do not count. Example: report IS with a row only for
                ' another user still gets a new SYSADM row.
                oDV.RowFilter = "REPORT_ID = '" & strReportId & "' AND USER_ID = '" & "SYSADM" & "'"

                '''''if no permissions exist we will add permissions with database set to all
                If oDV.Count = 0 Then

                    oRow = oDsReportPermission.REPORTS_PERMISSION_CTROL.NewRow
                    oRow.DATABASE = "All"
                    oRow.REPORT_ID = strReportId
                    oRow.USER_ID = "SYSADM"
                    oDsReportPermission.REPORTS_PERMISSION_CTROL.Rows.Add(oRow)

                    bDEFAULT_REPORTS_WERE_ADDED = True

                End If

            Next

            ''''Delete records that have NO matching report definition

            For Each oRowReportPerm As DsPermissions.REPORTS_PERMISSION_CTROLRow In oDsReportPermission.REPORTS_PERMISSION_CTROL

                ' Rows are only marked here because deleting them inside a For Each over the same
                ' table would change the collection being enumerated. Select below returns a
                ' separate array, so the marked rows can be deleted safely in that second loop.
                If IsNothing(oTorsatraFinancialReportList.ReportDefinitions.ToList.Find(Function(p) p.ReportId = oRowReportPerm.REPORT_ID)) = True Then
                    oRowReportPerm.DATABASE = "DELETE"
                    bDEFAULT_REPORTS_WERE_ADDED = True
                End If

            Next

            For Each oRowReportPerm As DataRow In oDsReportPermission.REPORTS_PERMISSION_CTROL.Select("DATABASE = 'DELETE'")
                oRowReportPerm.Delete()
            Next

            ' AcceptChanges commits the pending deletions so those rows are gone from the table
            ' before it is written back over the file.
            If bDEFAULT_REPORTS_WERE_ADDED = True Then
                oDsReportPermission.REPORTS_PERMISSION_CTROL.AcceptChanges()
                oDsReportPermission.REPORTS_PERMISSION_CTROL.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            End If

        Catch ex As Exception
            MsgBox("Error while checking default reports and permissions" & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Starting from the node after the first root, turns each visible node that has children into
    ''' a custom group. Its sign becomes Add, it is no longer flagged as a summary account, and its
    ''' key is replaced by its displayed oTEXT value. Leaf nodes keep their account type, and
    ''' children of collapsed nodes are never reached.
    ''' </summary>
    Public Sub ConvertSummaryAccountsToCustomGroupsInStandardReport(oTREE_CUSTOM As MyTree)

        Try
            Dim oNODE As New MyTreeNode

            ' The first root is skipped so the report's root keeps its own type and key.
            oNODE = TryCast(oTREE_CUSTOM.Nodes(0), MyTreeNode).NextVisibleNode

            Do

                If oNODE.HasNodes = True Then
                    oNODE.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup
                    oNODE.NodeSign = MyTreeNode.NodeSignEnum.Add
                    oNODE.IsAccountSummary = False
                    ' From now on the group is found by its text. Example: a node showing "4000 -
                    ' Sales" gets that whole string as its key.
                    oNODE.Key = oNODE.Cells("oTEXT").Value
                End If

                oNODE = oNODE.NextVisibleNode
            Loop Until oNODE Is Nothing

        Catch ex As Exception
            MsgBox("Error while adjusting node types in copy of std report " & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the Income Statement tree. Under one root it adds, in ID order, every account whose
    ''' parent is an equity account (PARENT_TYPE Q) and whose own type is revenue (R) or expense
    ''' (E). Deeper accounts are not added here; TREE_IS_BeforeExpand loads them when each node
    ''' expands. The optional BackgroundWorker only receives a fixed status message for each
    ''' account.
    ''' </summary>
    Public Sub ADD_PARENTS_TO_TREE_INCOME_STMT(ByVal oTREE_IS As MyTree, ByVal oBGW As System.ComponentModel.BackgroundWorker)

        Try
            oTREE_IS.Nodes.Clear()

            Dim oRootNode As New MyTreeNode
            oRootNode.Key = "oRoot"
            oTREE_IS.Nodes.Add(oRootNode)
            oRootNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement
            AddInfoToNode(oRootNode)

            ' PARENT_TYPE comes from the self-join in RefreshAccounts and is empty for accounts
            ' without a parent, so top-level accounts never match.
            Dim oParentAccounts = From r In Me.AccountTable
                                  Select r.ID, r.DESCRIPTION, r.PARENT_ACCT_ID, r.TYPE, r.PARENT_TYPE, r.GRAND_PARENT
                                  Where PARENT_TYPE = "Q" And (TYPE = "R" Or TYPE = "E")
                                  Order By ID

            For Each oAccount In oParentAccounts

                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oRootNode.Nodes.Add(oChildNode)
                ' The type is looked up again by ID in AccountTable rather than taken from the
                ' query row; an ID that is not found becomes UndefinedNodeType.
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Income Statement." & vbNewLine & "Please wait...")
                End If

            Next

            ' From here on, expanding any node loads its child accounts.
            AddHandler oTREE_IS.BeforeExpand, AddressOf TREE_IS_BeforeExpand

            ' ExpandAllType.Always expands nodes even before they have children. That raises
            ' BeforeExpand on each one, so the handler loads every level of the hierarchy, one
            ' level at a time.
            oTREE_IS.ExpandAll(ExpandAllType.Always)

        Catch ex As Exception
            MsgBox("Error while building Income Statement" & vbNewLine & ex.Message)
            Exit Sub
        End Try

    End Sub

    Private Sub TREE_IS_BeforeExpand(sender As Object, e As CancelableNodeEventArgs)
        ADD_CHILDREN_TO_TREE_INCOME_STMT(e.TreeNode)
    End Sub

    ''' <summary>
    ''' Loads the direct child accounts of one node, selected by PARENT_ACCT_ID equal to the node's
    ''' key, in ID order. Leaving early when the node already has children keeps repeated expansions
    ''' from adding the same accounts twice.
    ''' </summary>
    Private Sub ADD_CHILDREN_TO_TREE_INCOME_STMT(ByVal oCURRENT_NODE As MyTreeNode)

        Try
            If oCURRENT_NODE.Nodes.Count > 0 Then
                Exit Sub
            End If

            Dim strParentAccount As String = oCURRENT_NODE.Key

            ' An empty key would match every top-level account, because RefreshAccounts turns a
            ' missing parent into an empty string.
            If strParentAccount = "" Then
                Exit Sub
            End If

            Dim oChildAccounts = From r In Me.AccountTable
                                 Select r.ID, r.DESCRIPTION, r.PARENT_ACCT_ID, r.TYPE
                                 Where PARENT_ACCT_ID = strParentAccount
                                 Order By ID

            For Each oAccount In oChildAccounts

                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oCURRENT_NODE.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

            Next

        Catch ex As Exception
            MsgBox("Error while adding accounts to Income Statement" & vbNewLine & ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the Balance Sheet tree. The root gets every top-level account (empty
    ''' PARENT_ACCT_ID) in ID order, and a separate Control node is added after it as a second root.
    ''' TREE_BS_BeforeExpand loads the deeper levels as nodes expand.
    ''' </summary>
    Public Sub ADD_PARENTS_TO_TREE_BAL_SHEET(ByVal oTREE_BS As MyTree, ByVal oBGW As System.ComponentModel.BackgroundWorker)

        Try
            oTREE_BS.Nodes.Clear()

            Dim oRootNode As New MyTreeNode
            oRootNode.Key = "oRoot"
            oTREE_BS.Nodes.Add(oRootNode)
            oRootNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet
            AddInfoToNode(oRootNode)

            Dim oParentAccounts = From r In Me.AccountTable
                                  Select r.ID, r.DESCRIPTION, r.PARENT_ACCT_ID, r.TYPE, r.SUMMARY_ACCOUNT
                                  Where PARENT_ACCT_ID = ""
                                  Order By ID

            For Each oAccount In oParentAccounts

                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oRootNode.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Balance Sheet." & vbNewLine & "Please wait...")
                End If

            Next

            Dim oControlNode As New MyTreeNode
            oControlNode.Key = "Control"
            ' Control is added beside the root, not under it, so it sits outside the root's
            ' subtree.
            oTREE_BS.Nodes.Add(oControlNode)
            oControlNode.NodeType = MyTreeNode.NodeTypeEnum.Control
            AddInfoToNode(oControlNode)

            AddHandler oTREE_BS.BeforeExpand, AddressOf TREE_BS_BeforeExpand

            oTREE_BS.ExpandAll(ExpandAllType.Always)

        Catch ex As Exception
            MsgBox("Error while building  Balance Sheet" & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    Private Sub TREE_BS_BeforeExpand(sender As Object, e As CancelableNodeEventArgs)
        ADD_CHILDREN_TO_TREE_BAL_SHEET(e.TreeNode)
    End Sub

    ''' <summary>
    ''' Loads direct child accounts in the same way as the income-statement version, but skips
    ''' revenue and expense accounts placed directly under an equity node, since the node type was
    ''' set from the account's own type. Example: equity account 3900 with children 3910 (Q) and
    ''' 4000 (R) shows only 3910.
    ''' </summary>
    Private Sub ADD_CHILDREN_TO_TREE_BAL_SHEET(ByVal oCURRENT_NODE As MyTreeNode)

        Try
            If oCURRENT_NODE.Nodes.Count > 0 Then
                Exit Sub
            End If

            Dim strParentAccount As String = oCURRENT_NODE.Key

            Dim oChildAccounts = From r In Me.AccountTable
                                 Select r.ID, r.DESCRIPTION, r.PARENT_ACCT_ID, r.TYPE, r.SUMMARY_ACCOUNT
                                 Where PARENT_ACCT_ID = strParentAccount
                                 Order By ID

            For Each oAccount In oChildAccounts

                ''''revenue and expense accounts under equity are not shown in the balance sheet
                If Not (oCURRENT_NODE.NodeType = MyTreeNode.NodeTypeEnum.Q And (oAccount.TYPE = "R" Or oAccount.TYPE = "E")) Then

                    Dim oChildNode As New MyTreeNode
                    oChildNode.Key = oAccount.ID
                    oCURRENT_NODE.Nodes.Add(oChildNode)
                    oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                    AddInfoToNode(oChildNode)

                End If

            Next

        Catch ex As Exception
            MsgBox("Error while adding accounts to Balance Sheet. " & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Builds a flat Trial Balance. Under the root, five fixed group nodes (Assets, Liability,
    ''' Equity, Revenue, Expense) each list every non-summary account of that type in ID order, with
    ''' no account hierarchy. A Control node is added as a second root. Every account is added up
    ''' front, so no BeforeExpand handler is attached.
    ''' </summary>
    Public Sub BUILD_TREE_TRIAL_BALANCE(ByVal oTREE_TB As MyTree, ByVal oBGW As System.ComponentModel.BackgroundWorker)

        Try
            oTREE_TB.Nodes.Clear()

            Dim oRootNode As New MyTreeNode
            oRootNode.Key = "oRoot"
            oTREE_TB.Nodes.Add(oRootNode)
            oRootNode.NodeType = MyTreeNode.NodeTypeEnum.RootTrialBalance
            AddInfoToNode(oRootNode)

            ''''ASSETS
            Dim oAssetNode As New MyTreeNode
            oAssetNode.Key = "Assets"
            oRootNode.Nodes.Add(oAssetNode)
            oAssetNode.NodeType = MyTreeNode.NodeTypeEnum.AssetParentTrialBalance
            AddInfoToNode(oAssetNode)

            ' SUMMARY_ACCOUNT <> Y keeps accounts flagged as summary out of the group.
            Dim oAssetAccounts = From r In Me.AccountTable
                                 Where r.TYPE = "A" And r.SUMMARY_ACCOUNT <> "Y"
                                 Select r.ID, r.DESCRIPTION, r.SUMMARY_ACCOUNT
                                 Order By ID

            For Each oAccount In oAssetAccounts
                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oAssetNode.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Trial Balance." & vbNewLine & "Adding Account " & oChildNode.Key)
                End If
            Next

            ''''LIABILITIES
            Dim oLiabilityNode As New MyTreeNode
            oLiabilityNode.Key = "Liability"
            oRootNode.Nodes.Add(oLiabilityNode)
            oLiabilityNode.NodeType = MyTreeNode.NodeTypeEnum.LiabilityParentTrialBalance
            AddInfoToNode(oLiabilityNode)

            Dim oLiabilityAccounts = From r In Me.AccountTable
                                     Where r.TYPE = "L" And r.SUMMARY_ACCOUNT <> "Y"
                                     Select r.ID, r.DESCRIPTION, r.SUMMARY_ACCOUNT
                                     Order By ID

            For Each oAccount In oLiabilityAccounts
                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oLiabilityNode.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Trial Balance." & vbNewLine & "Adding Account " & oChildNode.Key)
                End If
            Next

            ''''EQUITY
            Dim oEquityNode As New MyTreeNode
            oEquityNode.Key = "Equity"
            oRootNode.Nodes.Add(oEquityNode)
            oEquityNode.NodeType = MyTreeNode.NodeTypeEnum.EquityParentTrialBalance
            AddInfoToNode(oEquityNode)

            Dim oEquityAccounts = From r In Me.AccountTable
                                  Where r.TYPE = "Q" And r.SUMMARY_ACCOUNT <> "Y"
                                  Select r.ID, r.DESCRIPTION, r.SUMMARY_ACCOUNT
                                  Order By ID

            For Each oAccount In oEquityAccounts
                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oEquityNode.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Trial Balance." & vbNewLine & "Adding Account " & oChildNode.Key)
                End If
            Next

            ''''REVENUE
            Dim oRevenueNode As New MyTreeNode
            oRevenueNode.Key = "Revenue"
            oRootNode.Nodes.Add(oRevenueNode)
            oRevenueNode.NodeType = MyTreeNode.NodeTypeEnum.RevenueParentTrialBalance
            AddInfoToNode(oRevenueNode)

            Dim oRevenueAccounts = From r In Me.AccountTable
                                   Where r.TYPE = "R" And r.SUMMARY_ACCOUNT <> "Y"
                                   Select r.ID, r.DESCRIPTION, r.SUMMARY_ACCOUNT
                                   Order By ID

            For Each oAccount In oRevenueAccounts
                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oRevenueNode.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Trial Balance." & vbNewLine & "Adding Account " & oChildNode.Key)
                End If
            Next

            ''''EXPENSES
            Dim oExpenseNode As New MyTreeNode
            oExpenseNode.Key = "Expense"
            oRootNode.Nodes.Add(oExpenseNode)
            oExpenseNode.NodeType = MyTreeNode.NodeTypeEnum.ExpenseParentTrialBalance
            AddInfoToNode(oExpenseNode)

            Dim oExpenseAccounts = From r In Me.AccountTable
                                   Where r.TYPE = "E" And r.SUMMARY_ACCOUNT <> "Y"
                                   Select r.ID, r.DESCRIPTION, r.SUMMARY_ACCOUNT
                                   Order By ID

            For Each oAccount In oExpenseAccounts
                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oAccount.ID
                oExpenseNode.Nodes.Add(oChildNode)
                oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)
                AddInfoToNode(oChildNode)

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building Trial Balance." & vbNewLine & "Adding Account " & oChildNode.Key)
                End If
            Next

            ''''CONTROL
            Dim oControlNode As New MyTreeNode
            oControlNode.Key = "Control"
            oTREE_TB.Nodes.Add(oControlNode)
            oControlNode.NodeType = MyTreeNode.NodeTypeEnum.Control
            AddInfoToNode(oControlNode)

            ' Only the root's subtree is expanded; the Control node has no children.
            oRootNode.ExpandAll()

        Catch ex As Exception
            MsgBox("Error while building Trial Balance " & ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds a saved custom report into the tree, which is not cleared first. Lines(0) describes
    ''' the root, keyed by ReportId, and each later line is attached under the node whose key equals
    ''' its ParentNodeKey, so a parent line must come before its children. Example: lines [IS],
    ''' [4000, parent IS], [4100, parent 4000] give root → 4000 → 4100. A line whose parent key is
    ''' not yet in the tree stops the build with a corruption message, and the nodes added so far
    ''' stay in place.
    ''' </summary>
    Public Sub BuildCustomTreeFromCustomObject2018(ByVal oTREE As MyTree, ByVal oBGW As System.ComponentModel.BackgroundWorker)

        Try
            Dim oRootNode As New MyTreeNode
            oRootNode.Key = oTREE.oTorsatraFinancialReport.ReportId
            oTREE.Nodes.Add(oRootNode)
            ' The root's type comes from the report type string; for example, Income Statement
            ' maps to RootIncomeStatement.
            oRootNode.NodeType = GetNodeTypeEnumFromString(oTREE.oTorsatraFinancialReport.ReportTypeStr)
            oRootNode.Cells("oTEXT").Value = oTREE.oTorsatraFinancialReport.Title
            oRootNode.Description = oTREE.oTorsatraFinancialReport.Description
            AddInfoToNode(oRootNode)

            If Not IsNothing(oTREE.oTorsatraFinancialReport.Lines(0).LineExtraInfo) Then
                oRootNode.ReportLineExtraInfo = oTREE.oTorsatraFinancialReport.Lines(0).LineExtraInfo
            End If

            ' Only income-statement and balance-sheet roots set TreeType; any other report type
            ' leaves it unchanged.
            Select Case oRootNode.NodeType
                Case MyTreeNode.NodeTypeEnum.RootIncomeStatement
                    oTREE.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree
                Case MyTreeNode.NodeTypeEnum.RootBalanceSheet
                    oTREE.TreeType = MyTree.TreeTypeEnum.BalanceSheetTree
            End Select

            For N As Integer = 1 To oTREE.oTorsatraFinancialReport.Lines.Count - 1

                Dim oChildNode As New MyTreeNode
                oChildNode.Key = oTREE.oTorsatraFinancialReport.Lines(N).NodeKey

                Dim oParentNode As MyTreeNode = oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.Lines(N).ParentNodeKey)

                If oParentNode Is Nothing Then
                    MsgBox("There is a problem with the report definition. It seems to be corrupted.", MsgBoxStyle.Information)
                    Exit Sub
                End If

                oParentNode.Nodes.Add(oChildNode)

                oChildNode.Cells("oTEXT").Value = oTREE.oTorsatraFinancialReport.Lines(N).NodeText
                oChildNode.Description = oTREE.oTorsatraFinancialReport.Lines(N).NodeDescription
                ' Type and sign are set before AddInfoToNode because it reads the type to decide
                ' how to fill the node. An Account Group line is expanded there into its member
                ' accounts.
                oChildNode.NodeType = GetNodeTypeEnumFromString(oTREE.oTorsatraFinancialReport.Lines(N).NodeType)
                oChildNode.NodeSign = GetNodeSignEnumFromString(oTREE.oTorsatraFinancialReport.Lines(N).AddOrSubstract)

                AddInfoToNode(oChildNode)

                If Not IsNothing(oTREE.oTorsatraFinancialReport.Lines(N).LineExtraInfo) Then
                    oChildNode.ReportLineExtraInfo = oTREE.oTorsatraFinancialReport.Lines(N).LineExtraInfo
                End If

                If Not IsNothing(oBGW) Then
                    oBGW.ReportProgress(0, "Building " & oTREE.oTorsatraFinancialReport.Title & vbNewLine & "Adding Account " & oChildNode.Key)
                End If

            Next

            oTREE.ExpandAll()

        Catch ex As Exception
            MsgBox("Error while loading report " & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Copies external mapping values into the tree. For each entry whose MasterAccountId is a key
    ''' in the tree, the VisualMappedAccId cell gets the mapped ID, and VisualMappedAccDesc gets the
    ''' mapped description only when one was given. Entries for accounts not in the tree are
    ''' ignored, and an empty list returns before the tree is touched.
    ''' </summary>
    Public Sub MapVisualAccounts(ByVal oTREE As MyTree, ByVal oACCOUNT_MAP As List(Of AccountMapping))

        Try

            If oACCOUNT_MAP.Count = 0 Then
                Exit Sub
            End If

            oTREE.ExpandAll()

            Dim oNODE As UltraTreeNode = oTREE.Nodes(0)
            Dim strACCOUNT As String


            For N As Integer = 0 To oACCOUNT_MAP.Count - 1

                strACCOUNT = oACCOUNT_MAP(N).MasterAccountId

                If IsNothing(oTREE.GetNodeByKey(strACCOUNT)) = True Then
                    'No further processing required. This accounts is not relevant for Visual 
                Else

                    'This is the account in Visual
                    oTREE.GetNodeByKey(strACCOUNT).Cells("VisualMappedAccId").Value = oACCOUNT_MAP(N).MappedAccountId

                    'Set the description of the account ONLY if the client provided this information, else leave it alone.
                    If IsNothing(oACCOUNT_MAP(N).MappedAccountDescription) = False Then
                        oTREE.GetNodeByKey(strACCOUNT).Cells("VisualMappedAccDesc").Value = oACCOUNT_MAP(N).MappedAccountDescription
                    End If

                End If

            Next

        Catch ex As Exception
            MsgBox("Error while mapping accounts for consolidation with Visual" & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Reads the first worksheet of the mapping workbook and copies its values onto matching tree
    ''' nodes. Expected layout: row 0 holds the period headers; from row 1 on, column 0 is the tree
    ''' key, column 2 is the external account, and columns 3 to 14 hold periods 1 to 12 (column = 2
    ''' + J). Reading stops at the first row whose column 0 is empty.
    ''' </summary>
    Public Sub MapExcelFile(ByVal oTREE As MyTree, ByVal oExcelMapping As MappingDefiniton)

        Try

            If My.Computer.FileSystem.FileExists(oExcelMapping.ExcelFileName) = False Then
                MsgBox("Excel file containing the mapping information was not found.", vbCritical + vbOKOnly, "TORSATRA365")
                Exit Sub
            End If


            oTREE.ExpandAll()

            Dim oMapWorkSheet As Infragistics.Documents.Excel.Worksheet = Infragistics.Documents.Excel.Workbook.Load(oExcelMapping.ExcelFileName, Nothing).Worksheets(0)

            Dim strACCOUNT As String
            Dim N As Integer = 0
            Dim J As Integer = 0
            Dim xPeriodColumnOffset As Integer = 2

            ' Header captions: for J = 1, the header in column 3 becomes the caption of EXCEL_1,
            ' prefixed with MappedFriendlyName. An empty header leaves the existing caption as it
            ' was.
            For J = 1 To 12
                If Not IsNothing(oMapWorkSheet.Rows(0).Cells(xPeriodColumnOffset + J).Value) Then
                    oTREE.ColumnSettings.RootColumnSet.Columns("EXCEL_" & J.ToString).Text = oExcelMapping.MappedFriendlyName & " " & oMapWorkSheet.Rows(0).Cells(xPeriodColumnOffset + J).Value
                End If
            Next

            ' Only the YTD caption is set; this method writes no YTD values.
            oTREE.ColumnSettings.RootColumnSet.Columns("EXCEL_YTD").Text = oExcelMapping.MappedFriendlyName & " YTD"

            ' The condition looks one row ahead and N is incremented inside the loop, so the body
            ' handles the row that was just tested. It starts at row 1 and never reads the header
            ' row as data.
            Do Until IsNothing(oMapWorkSheet.Rows(N + 1).Cells(0).Value) = True

                N = N + 1

                strACCOUNT = oMapWorkSheet.Rows(N).Cells(0).Value

                If IsNothing(oTREE.GetNodeByKey(strACCOUNT)) = True Then
                    ' Continue Do re-tests the loop condition, so a key missing from the tree
                    ' skips only that row.
                    Continue Do
                End If

                If IsNothing(oMapWorkSheet.Rows(N).Cells(xPeriodColumnOffset).Value) = False Then
                    oTREE.GetNodeByKey(strACCOUNT).Cells("EXCEL_ACCOUNT").Value = oMapWorkSheet.Rows(N).Cells(xPeriodColumnOffset).Value
                End If

                For J = 1 To 12
                    If IsNothing(oMapWorkSheet.Rows(N).Cells(xPeriodColumnOffset + J).Value) = False Then
                        oTREE.GetNodeByKey(strACCOUNT).Cells("EXCEL_" & J.ToString).Value = oMapWorkSheet.Rows(N).Cells(xPeriodColumnOffset + J).Value
                    End If

                Next


            Loop

        Catch ex As Exception
            MsgBox("Error while mapping with Excel file" & vbNewLine & ex.Message, vbOKOnly + vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Finds the account's TYPE letter in AccountTable by ID and maps A, E, L, Q and R to the
    ''' matching enum value. An unknown ID, or any other letter, gives UndefinedNodeType, which
    ''' AddInfoToNode labels as not found.
    ''' </summary>
    Public Function GetNodeAccountType(ByVal oACCOUNT_ID As String) As MyTreeNode.NodeTypeEnum

        Dim strType As String = ""

        Dim oDV As New DataView(Me.AccountTable)
        oDV.RowFilter = "ID = '" & oACCOUNT_ID & "'"

        If oDV.Count > 0 Then
            strType = oDV.Item(0)("TYPE")
        Else
            strType = "Undefined"
        End If

        Select Case strType
            Case "A"
                Return MyTreeNode.NodeTypeEnum.A
            Case "E"
                Return MyTreeNode.NodeTypeEnum.E
            Case "L"
                Return MyTreeNode.NodeTypeEnum.L
            Case "Q"
                Return MyTreeNode.NodeTypeEnum.Q
            Case "R"
                Return MyTreeNode.NodeTypeEnum.R
            Case Else
                Return MyTreeNode.NodeTypeEnum.UndefinedNodeType
        End Select

    End Function

    ''' <summary>
    ''' Converts the type strings stored in report definitions into node types. NodeTypeToString
    ''' below produces the same strings, so the two lists must stay matched for saved reports to
    ''' reload with the same types.
    ''' </summary>
    Public Function GetNodeTypeEnumFromString(ByVal oNODE_TYPE As String) As MyTreeNode.NodeTypeEnum

        Select Case oNODE_TYPE
            Case "oRoot"
                Return MyTreeNode.NodeTypeEnum.RootNode
            Case "Income Statement"
                Return MyTreeNode.NodeTypeEnum.RootIncomeStatement
            Case "Balance Sheet"
                Return MyTreeNode.NodeTypeEnum.RootBalanceSheet
            Case "Trial Balance"
                Return MyTreeNode.NodeTypeEnum.RootTrialBalance
            Case "Chart Of Accounts"
                Return MyTreeNode.NodeTypeEnum.RootChartOfAccounts
            Case "Custom Group"
                Return MyTreeNode.NodeTypeEnum.RootCustomGroup
            Case "Account Group"
                Return MyTreeNode.NodeTypeEnum.RootAccountGroup
            Case "Control"
                Return MyTreeNode.NodeTypeEnum.Control
            Case "A"
                Return MyTreeNode.NodeTypeEnum.A
            Case "E"
                Return MyTreeNode.NodeTypeEnum.E
            Case "L"
                Return MyTreeNode.NodeTypeEnum.L
            Case "Q"
                Return MyTreeNode.NodeTypeEnum.Q
            Case "R"
                Return MyTreeNode.NodeTypeEnum.R
            Case "Blank Line"
                Return MyTreeNode.NodeTypeEnum.Blank

        End Select


    End Function

    Public Function NodeTypeToString(ByVal oNode As MyTreeNode) As String

        Select Case oNode.NodeType

            Case MyTreeNode.NodeTypeEnum.RootNode
                Return "oRoot"
            Case MyTreeNode.NodeTypeEnum.RootIncomeStatement
                Return "Income Statement"
            Case MyTreeNode.NodeTypeEnum.RootBalanceSheet
                Return "Balance Sheet"
            Case MyTreeNode.NodeTypeEnum.RootTrialBalance
                Return "Trial Balance"
            Case MyTreeNode.NodeTypeEnum.RootChartOfAccounts
                Return "Chart Of Accounts"
            Case MyTreeNode.NodeTypeEnum.RootCustomGroup
                Return "Custom Group"
            Case MyTreeNode.NodeTypeEnum.RootAccountGroup
                Return "Account Group"
            Case MyTreeNode.NodeTypeEnum.Control
                Return "Control"
            Case MyTreeNode.NodeTypeEnum.A
                Return "A"
            Case MyTreeNode.NodeTypeEnum.L
                Return "L"
            Case MyTreeNode.NodeTypeEnum.E
                Return "E"
            Case MyTreeNode.NodeTypeEnum.Q
                Return "Q"
            Case MyTreeNode.NodeTypeEnum.R
                Return "R"
            Case MyTreeNode.NodeTypeEnum.Blank
                Return "Blank Line"
            Case Else
                Return "Undefined Type"

        End Select


    End Function

    ''' <summary>
    ''' The comparison ignores case: SUBTRACT, Subtract and subtract all give Subtract, and any
    ''' other text gives Add.
    ''' </summary>
    Public Function GetNodeSignEnumFromString(ByVal oADD_OR_SUBTRACT As String) As MyTreeNode.NodeSignEnum

        If oADD_OR_SUBTRACT.ToUpper = "SUBTRACT" Then
            Return MyTreeNode.NodeSignEnum.Subtract
        Else
            Return MyTreeNode.NodeSignEnum.Add
        End If

    End Function

    ''' <summary>
    ''' Writes ADD or SUBTRACT, and GetNodeSignEnumFromString reads each one back to the same sign.
    ''' </summary>
    Public Function NodeSignToString(ByVal oNode As MyTreeNode) As String

        If oNode.NodeSign = MyTreeNode.NodeSignEnum.Add Then
            Return "ADD"
        Else
            Return "SUBTRACT"
        End If

    End Function



End Class
