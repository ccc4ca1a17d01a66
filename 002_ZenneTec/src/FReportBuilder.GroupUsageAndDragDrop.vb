' Handles the report builder's tree and grid interactions: expanding a node from the context menu,
' text search and highlight reset in the two trees, new report and group IDs, where-used lookups
' for account groups, and drag-and-drop into the custom tree. Each drag-start handler stores its
' control in SourceControlForDrapAndDrop and starts a Copy drag. DragOver tracks the node under
' the mouse in the status bar. DragDrop branches on the stored control's name to copy
' chart-of-accounts nodes, move custom-tree nodes or add an account group, then clears the status
' bar.
Imports ZenneTec.Module1
Imports BravoBex.FinBoard
Imports TorroRo
Imports Infragistics.Win.UltraWinTree
Imports Microsoft.VisualBasic.VBMath
Imports TORSATRAFinHelperCommon
Imports TORSATRAFinHelperCommon.XamDataGridHelperLib
Imports System.ComponentModel
Partial Public Class FReportBuilder
    Inherits System.Windows.Forms.Form


#Region " EXTERNAL: WHERE USED GROUPS + DELETE GROUP "
    Private Sub EXPAND_SELECTED_Click(sender As Object, e As EventArgs) Handles EXPAND_SELECTED.Click
        Try
            ' The type name is compared as a string, so only a MyTree source goes on; the stored
            ' context-menu coordinates are used instead of the current mouse position, so the node
            ' under the original right-click is the one expanded.
            If ContextMenuStrip1.SourceControl.GetType.ToString = "ZenneTec.MyTree" Then
                Dim oTREE As MyTree
                oTREE = TryCast(ContextMenuStrip1.SourceControl, MyTree)
                Dim oNODE = oTREE.GetNodeFromPoint(New Point(Last_Click_ContextMenu_X, Last_Click_ContextMenu_Y))
                If oNODE IsNot Nothing Then oNODE.ExpandAll()
            End If
        Catch ex As Exception
            MsgBox("Error while expanding node" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub Btn_FindTextTREE_COA_Click(sender As Object, e As EventArgs) Handles Btn_FindTextTREE_COA.Click
        FIND_TEXT_IN_NODE(TB_TREE_COA.Text, TREE_COA)
    End Sub
    Private Sub Btn_FindTextTREE_CUSTOM_Click(sender As Object, e As EventArgs) Handles Btn_FindTextTREE_CUSTOM.Click
        FIND_TEXT_IN_NODE(TB_TREE_CUSTOM.Text, TREE_CUSTOM)
    End Sub
    Private Sub Btn_UnHighlight_TREE_COA_Click(sender As Object, e As EventArgs) Handles Btn_UnHighlight_TREE_COA.Click
        UNHIGHLIGHT_NODES(TREE_COA)
    End Sub
    Private Sub Btn_UnHighlight_TREE_CUSTOM_Click(sender As Object, e As EventArgs) Handles Btn_UnHighlight_TREE_CUSTOM.Click
        UNHIGHLIGHT_NODES(TREE_CUSTOM)
    End Sub
    Private Sub Btn_Expand_Click(sender As Object, e As EventArgs) Handles Btn_Expand.Click
        TREE_CUSTOM.ExpandAll()
    End Sub
    Private Sub Btn_Collapse_to_Root_Click(sender As Object, e As EventArgs) Handles Btn_Collapse_to_Root.Click
        Try
            TREE_CUSTOM.CollapseAll()
            ' On an empty tree, Nodes(0) throws and the empty Catch swallows it, leaving the tree
            ' collapsed.
            TREE_CUSTOM.Nodes(0).Expanded = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub LBL_appStylistRuntime_Click(sender As Object, e As EventArgs) Handles LBL_appStylistRuntime.Click
        AppStylistRuntime1.ShowRuntimeApplicationStylingEditor(Me, "Application Stylist")
    End Sub
    ''' <summary>
    ''' Takes the first REPORT_LINE row whose NODE_KEY matches, then that row's report title, so a
    ''' group used in several reports yields just one title; "NONE" comes back when no line matches,
    ''' when the report row is missing, or on error.
    ''' </summary>
    Private Function GROUP_USED_IN_REPORT(ByVal oGROUP_ID As String) As String
        Try
            Dim DV As New DataView(DsReports.REPORT_LINE)
            DV.RowFilter = "NODE_KEY = '" & oGROUP_ID & "'"
            If DV.Count > 0 Then
                Dim DV_REPORT As New DataView(DsReports.REPORT)
                DV_REPORT.RowFilter = "REPORT_ID = '" & DV(0)("REPORT_ID") & "'"
                If DV_REPORT.Count > 0 Then
                    GROUP_USED_IN_REPORT = DV_REPORT(0)("TITLE")
                Else
                    GROUP_USED_IN_REPORT = "NONE"
                End If
            Else
                GROUP_USED_IN_REPORT = "NONE"
            End If
        Catch ex As Exception
            MsgBox("Error while checking groups within reports" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            GROUP_USED_IN_REPORT = "NONE"
        End Try
    End Function

    Private Function NEXT_REPORT_ID() As String
        Try
            ' Ordering is by string, which matches numeric order only while every suffix has the
            ' same width; the three-digit padding below keeps that.
            Dim LAST_RPT_ID = (From RPT In DsReports.REPORT Where RPT.REPORT_ID.StartsWith("RPT_") Select RPT.REPORT_ID Order By REPORT_ID Descending)
            If LAST_RPT_ID.Count > 0 Then
                Dim NEW_RPT_ID As Int16
                ' Example: a last ID of RPT_041 gives "041", then 41 + 1 = 42, then "RPT_042"; a
                ' non-numeric suffix, or a value past the Int16 limit of 32767, throws and the
                ' Catch returns "ERROR_RPT_ID".
                NEW_RPT_ID = Convert.ToInt16(LAST_RPT_ID.FirstOrDefault.Replace("RPT_", "")) + 1
                Return "RPT_" & NEW_RPT_ID.ToString().PadLeft(3, "0"c)
            Else
                Return "RPT_001"
            End If
        Catch ex As Exception
            MsgBox("Error while getting last report id" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return "ERROR_RPT_ID"
        End Try
    End Function

#Region " GROUP MANAGEMENT "
    Private Function NEXT_ACCOUNT_GROUP_ID() As String
        Try
            If oPUBLIC_TABLE_ACC_GROUP.Count > 0 Then
                Dim NEW_RPT_ID As Int16
                ' Max over strings is lexical, so "GRP_010" beats "GRP_009" only because of the
                ' padding; with GRP_007 as the maximum the result is 7 + 1 = 8, giving "GRP_008".
                Dim LAST_GRP_ID = Aggregate A In oPUBLIC_TABLE_ACC_GROUP Select CStr(A("GROUP_ID")) Into Max()
                NEW_RPT_ID = Convert.ToInt16(CStr(LAST_GRP_ID).Replace("GRP_", "")) + 1
                Return "GRP_" & NEW_RPT_ID.ToString().PadLeft(3, "0"c)
            Else
                Return "GRP_001"
            End If
        Catch ex As Exception
            ' On any failure the error is shown and passed on to the caller.
            MsgBox("Error while getting last group id" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try
    End Function
    Private Function ACCOUNT_GROUP_WHERE_USED(ByVal oGROUP_ID As String) As IEnumerable(Of String)
        Try
            ' Pairs each report definition with each of its lines, so a report using the group on
            ' two lines yields its title twice; the query is returned unevaluated and only runs
            ' when the caller enumerates it.
            Dim ALL_REPORTS_WHERE_GROUP_USED = (From R2 In oTorsatraFinancialReportList.ReportDefinitions, RL2 In R2.Lines _
                  Where RL2.NodeKey = oGROUP_ID _
                  Select R2.Title)
            Return ALL_REPORTS_WHERE_GROUP_USED
        Catch ex As Exception
            MsgBox("Error while running account where used" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try
    End Function
    Private Function ACCOUNT_GROUP_WHERE_USED_COUNT(ByVal oGROUP_ID As String) As Int16
        Try
            ' Counts matching lines rather than distinct reports, using the same join as
            ' ACCOUNT_GROUP_WHERE_USED.
            Dim ALL_REPORTS_WHERE_GROUP_USED = (From R2 In oTorsatraFinancialReportList.ReportDefinitions, RL2 In R2.Lines _
                  Where RL2.NodeKey = oGROUP_ID _
                  Select R2.Title)
            Return ALL_REPORTS_WHERE_GROUP_USED.Count()
        Catch ex As Exception
            MsgBox("Error while running account where used" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return 0
        End Try
    End Function
#End Region

    Private Sub TREE_COA_SelectionDragStart(sender As Object, e As EventArgs) Handles TREE_COA.SelectionDragStart
        ' The source is recorded before DoDragDrop because DragDrop decides what to do from this
        ' control's name; the payload is the tree's SelectedNodesCollection.
        SourceControlForDrapAndDrop = TREE_COA
        TREE_COA.DoDragDrop(TREE_COA.SelectedNodes, DragDropEffects.Copy)
    End Sub
    Private Sub TREE_CUSTOM_SelectionDragStart(sender As Object, e As EventArgs) Handles TREE_CUSTOM.SelectionDragStart
        SourceControlForDrapAndDrop = TREE_CUSTOM
        TREE_CUSTOM.DoDragDrop(TREE_CUSTOM.SelectedNodes, DragDropEffects.Copy)
    End Sub
    Private Sub DGV_ACC_GROUPS_SelectionDrag(sender As Object, e As CancelEventArgs) Handles DGV_ACC_GROUPS.SelectionDrag
        SourceControlForDrapAndDrop = DGV_ACC_GROUPS
        ' The grid's payload is its selected rows; the grid branch in DragDrop never reads the
        ' payload and relies on ADD_ACCOUNT_GROUP_TO_TREE instead.
        DGV_ACC_GROUPS.DoDragDrop(DGV_ACC_GROUPS.Selected.Rows, DragDropEffects.Copy)
    End Sub
    Private Sub TREE_CUSTOM_DragOver(sender As Object, e As DragEventArgs) Handles TREE_CUSTOM.DragOver
        e.Effect = DragDropEffects.Copy
        ' e.X and e.Y are screen coordinates, so they are converted to client coordinates before
        ' the node under the mouse is looked up.
        Dim oNodeUnderMouse As MyTreeNode = TryCast(TREE_CUSTOM.UIElement.ElementFromPoint(TREE_CUSTOM.PointToClient(New Point(e.X, e.Y))).GetContext(GetType(MyTreeNode)), MyTreeNode)
        If oNodeUnderMouse IsNot Nothing Then
            TREE_CUSTOM.ActiveNode = oNodeUnderMouse
            UltraStatusBar1.Panels(0).Text = "Target Account: " & oNodeUnderMouse.Text
        End If

        Dim SELECTED_NODES As SelectedNodesCollection
        ' For a grid drag no SelectedNodesCollection is present, GetData gives Nothing, and the
        ' count panel stays unchanged.
        SELECTED_NODES = CType(e.Data.GetData(GetType(SelectedNodesCollection)), SelectedNodesCollection)
        If SELECTED_NODES IsNot Nothing Then
            UltraStatusBar1.Panels(1).Text = "Selected Nodes: " & SELECTED_NODES.Count
        End If
    End Sub
    Private Sub TREE_CUSTOM_DragDrop(sender As Object, e As DragEventArgs) Handles TREE_CUSTOM.DragDrop
        Dim oNodeUnderMouse As UltraTreeNode = TryCast(TREE_CUSTOM.UIElement.ElementFromPoint(TREE_CUSTOM.PointToClient(New Point(e.X, e.Y))).GetContext(GetType(MyTreeNode)), MyTreeNode)

        ' COPY_SELECTED_NODES_FROM_COA_TO_CUSTOM_TREE takes no target argument, so the drop node
        ' is made the active node just before the call.
        If oNodeUnderMouse IsNot Nothing AndAlso SourceControlForDrapAndDrop IsNot Nothing AndAlso SourceControlForDrapAndDrop.Name = "TREE_COA" Then
            TREE_CUSTOM.ActiveNode = oNodeUnderMouse
            oNodeUnderMouse.Expanded = True
            COPY_SELECTED_NODES_FROM_COA_TO_CUSTOM_TREE()
        End If
        If oNodeUnderMouse IsNot Nothing AndAlso SourceControlForDrapAndDrop IsNot Nothing AndAlso SourceControlForDrapAndDrop.Name = "TREE_CUSTOM" Then
            oNodeUnderMouse.Expanded = True
            Dim SELECTED_NODES As SelectedNodesCollection
            SELECTED_NODES = CType(e.Data.GetData(GetType(SelectedNodesCollection)), SelectedNodesCollection)

            Dim LastKeyDragedFromTree As String = "" 'To break cycle

            ' The last selected node is moved on each pass; if the same key comes up twice in a
            ' row, the collection did not change and the loop stops instead of spinning.
            While SELECTED_NODES.Count > 0
                ' A node whose parent is a root account group sits inside a report, so the drop is
                ' refused and the sub exits without clearing the status bar.
                If SELECTED_NODES(0).Parent IsNot Nothing _
                AndAlso CType(SELECTED_NODES(0).Parent, MyTreeNode) IsNot Nothing _
                AndAlso CType(SELECTED_NODES(0).Parent, MyTreeNode).NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Then
                    MsgBox("A custom group can't be changed within an actual report." & vbNewLine & "Please edit the custom group directly.", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If

                If SELECTED_NODES(SELECTED_NODES.Count - 1).Key = LastKeyDragedFromTree Then
                    Exit While
                Else
                    LastKeyDragedFromTree = SELECTED_NODES(SELECTED_NODES.Count - 1).Key
                End If

                ' NodePosition.Last appends the node as the target's final child, so the nodes
                ' keep their relative order as they are moved one by one from the end.
                SELECTED_NODES(SELECTED_NODES.Count - 1).Reposition(oNodeUnderMouse, NodePosition.Last)
            End While
        End If
        If oNodeUnderMouse IsNot Nothing AndAlso SourceControlForDrapAndDrop IsNot Nothing AndAlso SourceControlForDrapAndDrop.Name = "DGV_ACC_GROUPS" Then
            oNodeUnderMouse.Expanded = True
            ADD_ACCOUNT_GROUP_TO_TREE()
        End If
        ' Clears the target and count panels that DragOver filled in.
        UltraStatusBar1.Panels(0).Text = ""
        UltraStatusBar1.Panels(1).Text = ""
    End Sub
#End Region


End Class
