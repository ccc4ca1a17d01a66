' Builds report layouts from two trees: a chart-of-accounts tree that fills in lazily from the
' helper's account table, and a custom tree where the user assembles an income statement, balance
' sheet, account group or free-form tree. A new custom tree starts with a single root node, and
' the type of that root decides which accounts may be copied in. The copy, remove, move, edit and
' base-account actions all work on TREE_CUSTOM's active or selected nodes. Saving walks the
' expanded custom tree in display order, turns each node into a report line that points to its
' parent, and writes the report list to its file and to a timestamped backup. Errors are caught
' inside the routines and shown in message boxes rather than rethrown.
Imports System.Windows
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports ZenneTec.FinBoardHelper

Partial Public Class FReportBuilder
    Inherits System.Windows.Forms.Form

#Region "Collection of Account Tree"
    ''' <summary>
    ''' Loads a node's children on demand just before it opens; the cast assumes every node in
    ''' TREE_COA is a MyTreeNode.
    ''' </summary>
    Private Sub TREE_COA_BeforeExpand(sender As Object, e As CancelableNodeEventArgs) _
        Handles TREE_COA.BeforeExpand
        ADD_CHILDREN_TO_TREE_COA(CType(e.TreeNode, MyTreeNode))
    End Sub

    ''' <summary>
    ''' Adds one level of child accounts under the given chart-of-accounts node, using the node's
    ''' Key as the parent account id.
    ''' </summary>
    Private Sub ADD_CHILDREN_TO_TREE_COA(oCURRENT_NODE As MyTreeNode)
        Try
            ' A node that already has children was loaded on an earlier expand, so leaving here
            ' keeps repeated expands from adding duplicate children.
            If oCURRENT_NODE.Nodes.Count > 0 Then Exit Sub

            Dim oFATHER_ID As String = oCURRENT_NODE.Key

            ' Picks the accounts whose PARENT_ACCT_ID equals this node's key and whose TYPE is not
            ' "G", in ID order; for example, expanding the node keyed "100" loads every non-"G"
            ' account whose parent id is "100".
            For Each row In oFinBoardHelper.AccountTable _
                .Select(Function(r) New With {r.ID, r.PARENT_ACCT_ID, r.TYPE}) _
                .Where(Function(a) a.PARENT_ACCT_ID = oFATHER_ID And a.TYPE <> "G") _
                .OrderBy(Function(a) a.ID)

                ' The key is set before the node joins the tree; the node type and display info
                ' are filled in after it has been attached.
                Dim oNEW_NODE As New MyTreeNode
                With oNEW_NODE
                    .Key = row.ID
                    oCURRENT_NODE.Nodes.Add(oNEW_NODE)
                    ' The node type comes from the helper's lookup by account id, not from the
                    ' TYPE column selected above.
                    .NodeType = oFinBoardHelper.GetNodeAccountType(.Key)
                    oFinBoardHelper.AddInfoToNode(oNEW_NODE)
                End With
            Next

        Catch ex As Exception
            MsgBox("Error while adding children to the Chart of Accounts Tree..." + vbNewLine + ex.Message,
                   MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "Custom Tree Nodes Procedures"
    ''' <summary>
    ''' Starts an empty custom tree of the requested type with one root node; it refuses to run
    ''' while the tree still has content.
    ''' </summary>
    Private Sub START_NEW_TREE(oTREE_TYPE As MyTree.TreeTypeEnum)
        Try
            ' Existing work is never overwritten: any node present stops the routine, so the user
            ' must save or clear first.
            If TREE_CUSTOM.Nodes.Count > 0 Then
                MsgBox("Please save your current work and/or clear the tree.", MsgBoxStyle.Exclamation, "TORSATRA365")
                Exit Sub
            End If

            TREE_CUSTOM.Nodes.Clear()
            ' TreeType is set before the root is created; the copy, empty-line and save routines
            ' later branch on it.
            TREE_CUSTOM.TreeType = oTREE_TYPE

            Dim oNEW_NODE As New MyTreeNode
            With oNEW_NODE
                ' The root is attached first, so its oTEXT cell exists by the time the Select Case
                ' writes to it.
                TREE_CUSTOM.Nodes.Add(oNEW_NODE)

                Select Case oTREE_TYPE
                    Case MyTree.TreeTypeEnum.IncomeStatementTree
                        LBL_CUSTOM_TREE_TYPE.Text = "Income Statement"
                        .NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement
                        .Cells("oTEXT").Value = "New Income Statement"

                    Case MyTree.TreeTypeEnum.BalanceSheetTree
                        LBL_CUSTOM_TREE_TYPE.Text = "Balance Sheet"
                        .NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet
                        .Cells("oTEXT").Value = "New Balance Sheet"

                    ' Account group roots get the label and node type but no default text.
                    Case MyTree.TreeTypeEnum.AccountGroupTree
                        LBL_CUSTOM_TREE_TYPE.Text = "Account Group"
                        .NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup

                    ' For any other tree type the label is left as it was and the root is a plain
                    ' RootNode.
                    Case Else '' custom tree
                        .Cells("oTEXT").Value = "Enter a name here"
                        .NodeType = MyTreeNode.NodeTypeEnum.RootNode
                End Select
            End With

        Catch ex As Exception
            MsgBox("Error while creating new custom tree..." + vbNewLine + ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the accounts selected in TREE_COA under the custom tree's active node, giving each
    ''' copy a sign from its account type.
    ''' </summary>
    Private Sub COPY_SELECTED_NODES_FROM_COA_TO_CUSTOM_TREE()
        Try
            If TREE_COA.SelectedNodes.Count = 0 Then Exit Sub

            ' An active target node is required because every copy is added to its Nodes
            ' collection.
            If TREE_CUSTOM.ActiveNode Is Nothing Then
                MsgBox(
                    "Please select a node in the Account tree on the right where you want to add the selected accounts.",
                    MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            Else
                Select Case TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeType
                    ' An account group root can receive accounts only when the whole tree is an
                    ' account group tree; inside a report it must be edited on its own.
                    Case MyTreeNode.NodeTypeEnum.RootAccountGroup
                        If TREE_CUSTOM.TreeType <> MyTree.TreeTypeEnum.AccountGroupTree Then
                            MsgBox(
                                "You can't add accounts to an account group already within a tree. Try editing the Account group itself...",
                                MsgBoxStyle.Information, "TORSATRA365")
                            Exit Sub
                        End If

                    ' Account nodes (E, R, A, Q, L) cannot take children, so only roots and groups
                    ' are valid targets.
                    Case MyTreeNode.NodeTypeEnum.E, MyTreeNode.NodeTypeEnum.R, MyTreeNode.NodeTypeEnum.A,
                            MyTreeNode.NodeTypeEnum.Q, MyTreeNode.NodeTypeEnum.L
                        MsgBox(
                            "You can't add an account directly to another account. Try creating custom groups...",
                            MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                End Select
            End If

            '' verify that the account is compatible with the report type. For example, a balance sheet can not have other than types A,Q or L
            For Each odNode As MyTreeNode In TREE_COA.SelectedNodes
                ' Every selected account is checked before any copy is made, so one incompatible
                ' account cancels the whole batch. Income statements accept only E and R; balance
                ' sheets reject E and R; other tree types accept any type.
                If TREE_CUSTOM.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree AndAlso
                   Not (odNode.NodeType = MyTreeNode.NodeTypeEnum.E Or odNode.NodeType = MyTreeNode.NodeTypeEnum.R) _
                Then
                    MsgBox(
                        "You can only add Expense or Revenue account to an Income Statement." & vbNewLine & "The process will be cancelled..." & vbNewLine & "Account " & odNode.Cells("oTEXT").Value & " is type " & odNode.NodeType.ToString _
                        & vbNewLine & "Please try again.",
                        MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If

                If TREE_CUSTOM.TreeType = MyTree.TreeTypeEnum.BalanceSheetTree AndAlso
                    (odNode.NodeType = MyTreeNode.NodeTypeEnum.E Or odNode.NodeType = MyTreeNode.NodeTypeEnum.R) _
                Then
                    MsgBox(
                        "You can't add Expense or Revenue accounts to an Balance Sheet." & vbNewLine & "The process will be cancelled..." & vbNewLine & "Account " & odNode.Cells("oTEXT").Value & " is type " & odNode.NodeType.ToString _
                        & vbNewLine & "Please try again.",
                        MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If
            Next


            '' Include all descendants of each parent node when move or copy
            TREE_COA.IncludeCollapsedDescendantsOnRangeSelection = Infragistics.Win.DefaultableBoolean.True

            ' Only the selected nodes are copied, each as a direct child of the active node, so
            ' the result is flat even when the source nodes were nested.
            For Each oNODE As MyTreeNode In TREE_COA.SelectedNodes
                Dim oNEW_NODE As New MyTreeNode
                With oNEW_NODE
                    ' The copy reuses the source account id as its key, which is why copying an
                    ' account already in the custom tree raises the duplicate-key error handled
                    ' below.
                    .Key = oNODE.Key
                    TREE_CUSTOM.ActiveNode.Nodes.Add(oNEW_NODE)
                    .Cells("oTEXT").Value = oNODE.Cells("oTEXT").Value
                    .NodeType = oNODE.NodeType
                    ' E and L accounts are marked Subtract, while R, A and Q are marked Add. For
                    ' example, a revenue and an expense copied into one group get Add and Subtract
                    ' respectively.
                    Select Case oNODE.NodeType
                        Case MyTreeNode.NodeTypeEnum.E
                            .NodeSign = MyTreeNode.NodeSignEnum.Subtract
                        Case MyTreeNode.NodeTypeEnum.R
                            .NodeSign = MyTreeNode.NodeSignEnum.Add
                        Case MyTreeNode.NodeTypeEnum.A
                            .NodeSign = MyTreeNode.NodeSignEnum.Add
                        Case MyTreeNode.NodeTypeEnum.Q
                            .NodeSign = MyTreeNode.NodeSignEnum.Add
                        Case MyTreeNode.NodeTypeEnum.L
                            .NodeSign = MyTreeNode.NodeSignEnum.Subtract
                    End Select
                    ' Display info is filled in after the key, text, type and sign are set on the
                    ' attached node.
                    oFinBoardHelper.AddInfoToNode(oNEW_NODE)
                    TREE_CUSTOM.ActiveNode.Expanded = True
                End With
            Next

        Catch ex As Exception
            ' The duplicate case is recognised from the exception text. Copies added before the
            ' failing one stay in the tree.
            If ex.Message.Contains("Key already exists") Then
                MsgBox(
                    "An account with the same Id already exists. Please try again..." + vbNewLine + ex.Message,
                    MsgBoxStyle.Information, "TORSATRA365")
            Else
                MsgBox(
                    "Error while trying to add accounts to report" + vbNewLine + ex.Message,
                    MsgBoxStyle.Critical, "TORSATRA365")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marks exactly one selected custom-tree node as the base account for vertical analysis and
    ''' shows its description.
    ''' </summary>
    Private Sub FLAG_ACCOUNT_AS_BASE_VERT_ANALYSIS()
        Try
            If TREE_CUSTOM.SelectedNodes.Count = 0 Then Exit Sub

            ' The base must be a single node; selecting more than one is refused instead of
            ' picking one arbitrarily. The node's type is not checked.
            If TREE_CUSTOM.SelectedNodes.Count > 1 Then
                MsgBox("Please select only 1 account and try again.",
                       MsgBoxStyle.Information, "TORSATRA")
                Exit Sub
            End If

            ' The id and text are kept in the form fields and also on the tree's report object;
            ' SAVE_REPORTS_TO_CUSTOM_OBJECT_TEST_2018 copies them from that object into the saved
            ' report.
            oBaseAccId = TREE_CUSTOM.SelectedNodes(0).Key
            oBaseAccDesc = CStr(TREE_CUSTOM.SelectedNodes(0).Cells("oTEXT").Value)


            TREE_CUSTOM.oTorsatraFinancialReport.VerticalAnalysisBaseAccId =
                    TREE_CUSTOM.SelectedNodes(0).Key

            TREE_CUSTOM.oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc =
                CStr(TREE_CUSTOM.SelectedNodes(0).Cells("oTEXT").Value)

            TB_BASE_ACC.Text = oBaseAccDesc

        Catch ex As Exception
            MsgBox(
                "Error while flagging account as base for vertical analysis " & vbNewLine & ex.Message,
                MsgBoxStyle.Critical, "TORSATRA")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every selected node of the custom tree; removing a node also takes its subtree with
    ''' it.
    ''' </summary>
    Private Sub REMOVE_NODE_FROM_CUSTOM_TREE()
        Try
            ' The selection is copied into a separate list first, because removing nodes changes
            ' SelectedNodes and would disturb a loop running over it directly.
            Dim oNODES_TO_DELETE As New List(Of MyTreeNode)
            For Each oNODE As MyTreeNode In TREE_CUSTOM.SelectedNodes
                oNODES_TO_DELETE.Add(oNODE)
            Next

            For Each oNODE As MyTreeNode In oNODES_TO_DELETE
                oNODE.Remove()
            Next

        Catch ex As Exception
            MsgBox("Error while removing account" & vbNewLine & ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the active node's oTEXT cell into edit mode and highlights it. With no active node, the
    ''' first access throws and the catch shows the error.
    ''' </summary>
    Private Sub EDIT_NODE_CUSTOM_TREE()
        Try
            Dim oCOLUMN As UltraTreeNodeColumn

            ' The column is resolved from the node's own column set so the same column object can
            ' be used for scrolling, activation and editing.
            oCOLUMN = TREE_CUSTOM.ActiveNode.DataColumnSetResolved.Columns("oTEXT")
            TREE_CUSTOM.ActiveNode.BringCellIntoView(oCOLUMN)
            TREE_CUSTOM.ActiveNode.ActivateCell(oCOLUMN)
            ' Cell editing is enabled on this node just before BeginCellEdit, since editing could
            ' not start otherwise.
            TREE_CUSTOM.ActiveNode.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Full
            TREE_CUSTOM.ActiveNode.BeginCellEdit(oCOLUMN)

            ' The purple, bold 14-point styling is set on the cell's Appearance, so it stays after
            ' the edit ends.
            TREE_CUSTOM.ActiveNode.Cells(oCOLUMN).Appearance.BackColor = Color.Purple
            TREE_CUSTOM.ActiveNode.Cells(oCOLUMN).Appearance.ForeColor = Color.White
            TREE_CUSTOM.ActiveNode.Cells(oCOLUMN).Appearance.FontData.Bold =
                                                    DefaultableBoolean.True
            TREE_CUSTOM.ActiveNode.Cells(oCOLUMN).Appearance.FontData.SizeInPoints = 14

        Catch ex As Exception
            MsgBox("Error while editing tree node" & vbNewLine & ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a blank spacer line, with a new unique key, into an income statement or balance
    ''' sheet.
    ''' </summary>
    Private Sub ADD_EMPTY_LINE_TO_REPORT()
        Try
            ' Blank lines are allowed only in the two report tree types; account group and
            ' free-form trees are refused.
            If TREE_CUSTOM.TreeType <> MyTree.TreeTypeEnum.BalanceSheetTree AndAlso _
               TREE_CUSTOM.TreeType <> MyTree.TreeTypeEnum.IncomeStatementTree _
            Then

                MsgBox("Empty lines can only be added within custom reports.",
                       MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            If TREE_CUSTOM.ActiveNode Is Nothing Then
                MsgBox(
                    "Please select a node in the Account tree on the right where you want to add the selected accounts.",
                    MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            Else

                ' The active node must be a custom group or a report root; account lines and other
                ' node types are refused.
                If TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeType <> _
                        MyTreeNode.NodeTypeEnum.RootCustomGroup AndAlso _
                   TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeType <> _
                        MyTreeNode.NodeTypeEnum.RootBalanceSheet AndAlso _
                   TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeType <> _
                        MyTreeNode.NodeTypeEnum.RootIncomeStatement _
                   Then
                    MsgBox("Empty lines can only be added below a custom group.",
                           MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If

            End If

            '' OK, add the empty line to the report, if the active node's parent exists then add it to the parent node..
            Dim oNEW_NODE As New MyTreeNode
            With oNEW_NODE
                ' A fresh GUID key cannot clash with account ids or other blank lines, so any
                ' number of blank lines can be added.
                .Key = Guid.NewGuid.ToString

                ' The blank line goes at the end of the active node's parent, as a sibling after
                ' the group. Only the root, which has no parent, receives it as a child.
                If Not IsNothing(TREE_CUSTOM.ActiveNode.Parent) Then
                    TREE_CUSTOM.ActiveNode.Parent.Nodes.Add(oNEW_NODE)
                Else
                    TREE_CUSTOM.ActiveNode.Nodes.Add(oNEW_NODE)
                End If

                .NodeType = MyTreeNode.NodeTypeEnum.Blank
            End With
        Catch ex As Exception
            MsgBox("Error while Adding and empty line to report" & vbNewLine & ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the active node one place among its siblings; "UP" moves it earlier and any other
    ''' value moves it later.
    ''' </summary>
    Private Sub MOVE_NODE_UP_OR_DOWN(oDIRECTION As String)
        Try
            If TREE_CUSTOM.ActiveNode Is Nothing Then
                Exit Sub
            Else
                Dim oACTIVE_NODE As UltraTreeNode = TREE_CUSTOM.ActiveNode
                ' The node goes before the sibling above it or after the one below it; the first
                ' and last lines stay where they are.
                Dim oSIBLINGS = If(oACTIVE_NODE.Parent Is Nothing, TREE_CUSTOM.Nodes, oACTIVE_NODE.Parent.Nodes)
                ' For example, with siblings A, B, C and B active: "UP" puts B before A (B, A, C),
                ' and the other direction puts B after C (A, C, B). Index 0 going up, or the last
                ' index going down, does nothing.
                If oDIRECTION = "UP" Then
                    If oACTIVE_NODE.Index > 0 Then oACTIVE_NODE.Reposition(oSIBLINGS(oACTIVE_NODE.Index - 1), Infragistics.Win.UltraWinTree.NodePosition.Previous)
                Else
                    If oACTIVE_NODE.Index < oSIBLINGS.Count - 1 Then oACTIVE_NODE.Reposition(oSIBLINGS(oACTIVE_NODE.Index + 1), Infragistics.Win.UltraWinTree.NodePosition.Next)
                End If

                ' The moved node is made active again so that repeated moves keep acting on the
                ' same line.
                TREE_CUSTOM.ActiveNode = oACTIVE_NODE
            End If

        Catch ex As Exception
            MsgBox("Error while moving nodes" & vbNewLine & ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the reports list modally and passes this form in, so the list can act on this builder.
    ''' The call returns only when that dialog closes.
    ''' </summary>
    Private Sub LOAD_REPORTS()
        Try
            With New FReportsList
                .AuxFReportBuilder = Me
                .oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilder
                .ShowDialog()
            End With

        Catch ex As Exception
            MsgBox("Error while loading reports list." & vbNewLine & ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the custom tree, sending account group trees to SAVE_ACCOUNT_GROUPS and every other
    ''' type to the report save.
    ''' </summary>
    Private Sub SaveCustomTree()
        Try
            TREE_CUSTOM.EndUpdate()

            If TREE_CUSTOM.Nodes.Count = 0 Then
                MsgBox("Nothing to save...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Passing False ends the edit without cancelling it, so text still being typed in a
            ' cell is committed before it is read.
            If Not IsNothing(TREE_CUSTOM.ActiveNode) Then TREE_CUSTOM.ActiveNode.EndCellEdit(
                False)

            If TREE_CUSTOM.TreeType = MyTree.TreeTypeEnum.AccountGroupTree Then
                SAVE_ACCOUNT_GROUPS()
            Else
                ' GetNodeCount(True) counts nested nodes too. A report holding only its root
                ' counts as 1 and is refused; a root with one group or account counts as 2 and
                ' passes.
                If TREE_CUSTOM.GetNodeCount(True) < 2 Then
                    MsgBox("Please add groups or accounts to the report before saving it. ",
                           MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If

                SAVE_REPORTS_TO_CUSTOM_OBJECT_TEST_2018()
            End If

        Catch ex As Exception
            MsgBox("Error while saving report or account groups." & vbNewLine & ex.Message,
                   MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the custom tree into a TorsatraFinancialReport whose lines are the nodes in display
    ''' order, then adds it to or updates it in the report list and writes the list out.
    ''' </summary>
    Private Sub SAVE_REPORTS_TO_CUSTOM_OBJECT_TEST_2018()
        Try
            '' Assign id to the report properly

            If TREE_CUSTOM.Nodes(0).Key = "" Then
                ' A root with no key is treated as a new report and takes the next id from the
                ' report list; an existing report keeps its id, so the later add-or-update
                ' replaces it.
                TREE_CUSTOM.Nodes(0).Key = oTorsatraFinancialReportList.NextReportId()
            End If

            ' A root whose text cell holds DBNull has no name, so nothing is saved.
            If IsDBNull(TREE_CUSTOM.Nodes(0).Cells("oTEXT").Value) Then

                MsgBox("Please Enter a Report Name", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' The walk below advances with NextVisibleNode, which skips children of collapsed
            ' nodes; expanding everything first makes every line reachable.
            TREE_CUSTOM.ExpandAll()
            Dim oNODE As MyTreeNode = TryCast(TREE_CUSTOM.Nodes(0), MyTreeNode)

            ' The vertical-analysis base comes from the tree's report object, where
            ' FLAG_ACCOUNT_AS_BASE_VERT_ANALYSIS stored it.
            Dim oTorsatraFinancialReport As New BravoBex.FinBoard.TorsatraFinancialReport()
            oTorsatraFinancialReport.ReportId = oNODE.Key
            oTorsatraFinancialReport.Title = CStr(TREE_CUSTOM.Nodes(0).Cells("oTEXT").Value)
            oTorsatraFinancialReport.ReportTypeStr = oFinBoardHelper.NodeTypeToString(oNODE)
            oTorsatraFinancialReport.VerticalAnalysisBaseAccId = TREE_CUSTOM.oTorsatraFinancialReport.VerticalAnalysisBaseAccId
            oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc =
                TREE_CUSTOM.oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc
            oTorsatraFinancialReport.LastModifiedBy = USUARIO
            oTorsatraFinancialReport.LastModified = Now

            '' Recorrer los Nodos y empezar a construir la nueva estructura:
            '' TORSATRAFinancialReport           
            ''  Line                        1, "Actives"
            ''  Line                        2, "Fixed Assets"
            ''  Line                        3, "Net Book Value", Children1

            Do
                ' Each line records its own key and its parent's key (left unset for the root), so
                ' the hierarchy can be rebuilt from the flat list.
                Dim oTORSATRAFinancialReportLine As New BravoBex.FinBoard.TorsatraFinancialReportLine()
                oTORSATRAFinancialReportLine.NodeKey = oNODE.Key
                If Not IsNothing(oNODE.Parent) Then
                    oTORSATRAFinancialReportLine.ParentNodeKey = oNODE.Parent.Key
                End If
                oTORSATRAFinancialReportLine.NodeText =
                 CStr(oNODE.Cells("oTEXT").Value)
                oTORSATRAFinancialReportLine.NodeType = oFinBoardHelper.NodeTypeToString(oNODE)
                oTORSATRAFinancialReportLine.AddOrSubstract = oFinBoardHelper.NodeSignToString(oNODE)
                oTORSATRAFinancialReportLine.LineExtraInfo = oNODE.ReportLineExtraInfo
                oTorsatraFinancialReport.Lines.Add(oTORSATRAFinancialReportLine)

                '' Correction to handle Summary Lines on NEW Reports
                If oNODE.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup _
                        Or oNODE.IsAccountSummary Then
                    ' For an account group root or summary node, only the node itself becomes a
                    ' line: the walk resumes after its last direct child. For example, root R,
                    ' group G holding a1 and a2, then account x gives lines R, G, x; if G were a
                    ' custom group, the lines would be R, G, a1, a2, x.
                    If oNODE.HasNodes Then
                        oNODE = CType(oNODE.Nodes(oNODE.Nodes.Count - 1).NextVisibleNode, MyTreeNode)
                    Else
                        ' With no children there is nothing to skip, so the walk simply steps to
                        ' the next visible node. It ends when no node follows.
                        oNODE = CType(oNODE.NextVisibleNode, MyTreeNode)
                    End If
                Else
                    oNODE = CType(oNODE.NextVisibleNode, MyTreeNode)
                End If
            Loop While Not IsNothing(oNODE)

            '' Adicionar o modificar el reporte
            '' Agregar o reemplazar el reporte..
            '' salvar en archivo.
            '' salvar backup.

            If oTorsatraFinancialReportList.AddOrUpdateReportToList(oTorsatraFinancialReport) = "Ok" Then
                ' Files are written only when the list reports "Ok": first the main file, then a
                ' timestamped backup copy built from the same path. Any other result ends quietly
                ' with no message.
                oTorsatraFinancialReportList.SaveReports(oREPORTS_FILE_WITH_PATH_2018)
                oTorsatraFinancialReportList.SaveReports(BuildBackupFileNameWithPathAndTimeStamp(oREPORTS_FILE_WITH_PATH_2018))

                MsgBox("Changes saved.", MsgBoxStyle.Information, "TORSATRA365")
            End If

        Catch ex As Exception
            MsgBox("Error while saving reports changes 2018" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a custom group under the active node and makes it the active node.
    ''' </summary>
    Private Sub CREATE_NEW_CUSTOM_GROUP_IN_REPORT()
        Try
            Dim oNEW_NODE As New MyTreeNode
            With oNEW_NODE
                ' The parent is selected and expanded so the new group is visible as soon as it is
                ' added.
                TREE_CUSTOM.ActiveNode.Selected = True
                TREE_CUSTOM.ActiveNode.Expanded = True
                ' Every new group gets this same fixed key, so a second group added while one
                ' still holds that key fails with the tree's duplicate-key error, which is handled
                ' below.
                .Key = "New Custom Group"
                TREE_CUSTOM.ActiveNode.Nodes.Add(oNEW_NODE)
                .Cells("oTEXT").Value = "New Custom Group"
                .NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup
                .NodeSign = MyTreeNode.NodeSignEnum.Add
                .Description = "New Custom Group"
                ' Making the new group active means the next copy, edit or empty-line action
                ' targets it.
                TREE_CUSTOM.ActiveNode = oNEW_NODE
            End With
        Catch ex As Exception
            ' The duplicate-key case is picked out by its exception text; any other failure,
            ' including having no active node, falls through to the general error message.
            If ex.Message.Contains("Key already exists, Key") Then
                MsgBox("A Group With the same name already exists. Please rename it And Try again...",
                       MsgBoxStyle.Information)
            Else
                MsgBox("Error While adding New Group" & vbNewLine & ex.Message,
                       MsgBoxStyle.Critical)
            End If
        End Try
    End Sub

#End Region
End Class
