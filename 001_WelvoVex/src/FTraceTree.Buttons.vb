' Handles the trace tree form's buttons: collapsing and expanding the forward tree, printing
' whichever tree the selected tab shows, finding traces, and turning the tree into a table. Export
' to Excel and document package creation both call TREE_TO_TABLE first, then work from that
' result.
Imports SynoNo
Imports TorroRo
Imports M = AppDocumentationObjects
Imports System.Deployment.Application
Partial Public Class FTraceTree
    Inherits System.Windows.Forms.Form

#Region "UI events"
    Private Sub Btn_Collapse_TREE_Click(sender As Object, e As EventArgs) Handles Btn_Collapse_TREE.Click
        ' Collapses every node, then re-expands the first root node so its direct children stay
        ' visible; an empty tree makes Nodes(0) throw, and the empty Catch ignores it.
        Try : TREE_FORWARD.CollapseAll()
            TREE_FORWARD.Nodes(0).Expanded = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Btn_Expand_TREE_Click(sender As Object, e As EventArgs) Handles Btn_Expand_TREE.Click
        TREE_FORWARD.ExpandAll()
    End Sub

    Private Sub Btn_Print_Tree_Click(sender As Object, e As EventArgs) Handles Btn_Print_Tree.Click
        Try
            Dim myTree As Infragistics.Win.UltraWinTree.UltraTree
            myTree = Nothing
            ' The selected tab's key decides the tree: the forward tab uses TREE_FORWARD, but
            ' exits silently when it has no nodes at any depth.
            If UltraTabControl1.SelectedTab.Key = "Tab_ForwardTree" Then
                If TREE_FORWARD.GetNodeCount(True) = 0 Then Exit Sub
                myTree = TREE_FORWARD
            End If
            If UltraTabControl1.SelectedTab.Key = "Tab_BackwardTree" Then
                ' The backward tab prints the TREE of its hosted UC_BackwardTree control, but only
                ' when that control is present.
                If Not IsNothing(UltraTabControl1.Tabs.Item("Tab_BackwardTree").TabPage.Controls.Item("UC_BackwardTree")) Then
                    Dim op As UC_BackwardTree = TryCast(UltraTabControl1.Tabs.Item("Tab_BackwardTree").TabPage.Controls.Item("UC_BackwardTree"), UC_BackwardTree)
                    myTree = op.TREE
                End If
            End If
            ' Any other tab, or a backward tab without the control, leaves myTree Nothing, so the
            ' user gets a message instead of a print.
            If IsNothing(myTree) = True Then
                MsgBox("Please select a tab containing a Trace Tree and try again.", MsgBoxStyle.Information, "BMS365")
                Exit Sub
            End If
            PRINT_TREE(myTree)
        Catch ex As Exception
            MsgBox("Error while printing tree " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub Btn_FindTraces_Click(sender As Object, e As EventArgs) Handles Btn_FindTraces.Click
        FIND_TRACES_FOR_PART_FOR_TRACE_COMBO()
    End Sub

    Private Sub Btn_TreetoTable_Click(sender As Object, e As EventArgs) Handles Btn_TreetoTable.Click
        TREE_TO_TABLE()
    End Sub

    Private Sub BtnExportExcel_Click(sender As Object, e As EventArgs) Handles BtnExportExcel.Click
        ' TREE_TO_TABLE runs first so DGV_EXPORT_TREE is exported as built from the tree at click
        ' time.
        TREE_TO_TABLE()
        InfraWinHelper.ExcelExporterCommon(DGV_EXPORT_TREE, "", False, False)
    End Sub
#End Region


    Private Sub BtnCreateDocPackage_Click(sender As Object, e As EventArgs) Handles BtnCreateDocPackage.Click
        ' TREE_TO_TABLE runs before the package is created, in the same order as the Excel export.
        TREE_TO_TABLE()
        CreateDocumentPackage()

    End Sub
End Class
