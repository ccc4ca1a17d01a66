' Manages account groups, which are kept in oPUBLIC_TABLE_ACC_GROUP and stored in an XML file, and
' the report tree where a group is edited. LOAD_REFRESH_ACCOUNT_GROUPS_LIST reads the file into
' the table and shows one grid row per group. Saving and deleting write the whole table to the
' file and to a timestamped backup, then rebuild the grid. A group is edited as a tree: its first
' node holds the group id and label, and its account nodes become table rows. Search, unhighlight
' and summary conversion move through the tree with NextVisibleNode, so they reach only expanded
' branches, while CLEAR_NODE_CELLS recurses through every node.
Imports ZenneTec.CLS_ENUMS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinTree

Imports ZenneTec.MyTreeNode
Imports ZenneTec.MyTreeNode.NodeTypeEnum


Partial Public Class FReportBuilder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the table from the XML file, then rebuilds the group grid from the table. The table
    ''' is cleared first, so if the file is missing the table stays empty and the method returns
    ''' before DGV_ACC_GROUPS is touched.
    ''' </summary>
    Private Sub LOAD_REFRESH_ACCOUNT_GROUPS_LIST()
        Try
            Call oPUBLIC_TABLE_ACC_GROUP.Clear()
            If Not My.Computer.FileSystem.FileExists(oACCOUNT_GROUPS_FILE_WITH_PATH) Then Return
            Call oPUBLIC_TABLE_ACC_GROUP.ReadXml(oACCOUNT_GROUPS_FILE_WITH_PATH)
            ' The hidden grid shows the raw table rows, with one row per account in a group. The
            ' visible grid below gets a grouped projection of those rows.
            DGV_HIDEN_ACC_GROUPS.DataSource = oPUBLIC_TABLE_ACC_GROUP

            'Load the grid with Distinct Account Groups On the right grid
            Dim ThisDatabase As String

            ' With sharing across databases on, groups are listed under the "All" key instead of the
            ' selected database.
            If AppSettings.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb Then ThisDatabase = "All" Else ThisDatabase = CMBO_DATABASES.Value

            ' Grouping by id and label merges the per-account rows, and Count() gives the number
            ' of accounts. For example, three rows with GROUP_ID G1 become one grid row (G1,
            ' label, 3). The result is sorted by label.
            Dim oQUERY = From ag In oPUBLIC_TABLE_ACC_GROUP Where ag.DATABASE = ThisDatabase
                         Select ag.GROUP_ID, ag.GROUP_LABEL
                         Group By GROUP_ID, GROUP_LABEL Into Count()
                         Order By GROUP_LABEL

            DGV_ACC_GROUPS.DataSource = oQUERY.ToList


            ' The anonymous type fixes the column order. Column 0 is GROUP_ID, which is hidden but
            ' still read by name below. Column 1 is GROUP_LABEL and column 2 is the count.
            DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(0).Hidden = True

            DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Group Label"
            DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Accounts # In group"
            DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center


            DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).Width = 65
            DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

            ' FilteredInNonGroupByRowCount counts only the rows left after any grid filter, so the
            ' caption matches what is shown.
            LBL_ACC_GROUPS.Text = "Account Groups (" & DGV_ACC_GROUPS.Rows.FilteredInNonGroupByRowCount & ")"


            'ADD THE "ReportsUsingIt"
            If DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns.Exists("ReportsUsingIt") = False Then
                ' The Exists check stops repeated refreshes from adding this unbound column twice.
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns.Add("ReportsUsingIt")
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").CellAppearance.TextHAlignAsString = "Center"
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").CellAppearance.ForeColor = Color.Blue
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").CellAppearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").CellAppearance.Cursor = Cursors.Hand
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").Header.Caption = "Reports Using it"
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").Header.VisiblePosition = 5
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns("ReportsUsingIt").Width = 60
            End If


            ' Each grid row gets its where-used count from its hidden GROUP_ID. When no groups
            ' match, the loop is skipped.
            If oQUERY.ToList.Count > 0 Then
                For Each oROW As UltraGridRow In DGV_ACC_GROUPS.Rows
                    oROW.Cells("ReportsUsingIt").Value = ACCOUNT_GROUP_WHERE_USED_COUNT(oROW.Cells("GROUP_ID").Value)
                Next
            End If

        Catch ex As Exception
            MsgBox("Error While refreshing Account Groups list" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the group being edited in TREE_CUSTOM. All existing rows for its GROUP_ID are removed,
    ''' then one row is added per account node, so a save fully replaces the group rather than
    ''' merging into it.
    ''' </summary>
    Private Sub SAVE_ACCOUNT_GROUPS()
        Try


            If TREE_CUSTOM.Nodes.Count = 0 Then
                MsgBox("There Is Nothing To save.", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            ' The tree must be expanded because the walk below follows NextVisibleNode. Accounts
            ' inside a collapsed branch would otherwise be skipped and dropped from the saved
            ' group.
            TREE_CUSTOM.ExpandAll()
            'The first node Is Not an Account, so we can Set it on the Group ID
            If TREE_CUSTOM.Nodes(0).Key = "" Then TREE_CUSTOM.Nodes(0).Key = NEXT_ACCOUNT_GROUP_ID()

            'Get some info about the group from the first node
            Dim oACTUAL_NODE As MyTreeNode = TREE_CUSTOM.Nodes(0)

            Dim ThisDatabase As String
            If AppSettings.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb Then
                ThisDatabase = "All"
            Else
                ThisDatabase = CMBO_DATABASES.Value
            End If

            ' The root key gets a new id from NEXT_ACCOUNT_GROUP_ID only when it is empty. A group
            ' loaded for editing therefore keeps its id and is overwritten on save.
            Dim ThisGroupID As String = oACTUAL_NODE.Key
            ' The label comes from the root's oTEXT cell and is copied into every account row of
            ' the group.
            Dim ThisGroupLabel As String = oACTUAL_NODE.Cells("oTEXT").Value

            ' This check runs before any deletion, so an empty group leaves the previously saved
            ' rows untouched.
            oACTUAL_NODE = oACTUAL_NODE.NextVisibleNode
            If oACTUAL_NODE Is Nothing Then
                MsgBox("This group Is empty And can't be saved.", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            ' The match is on GROUP_ID only, so rows with this id are removed whatever their
            ' DATABASE value.
            For Each ROW_TO_DELETE In oPUBLIC_TABLE_ACC_GROUP.Select("GROUP_ID ='" & ThisGroupID & "'")
                ROW_TO_DELETE.Delete()
            Next

            While Not oACTUAL_NODE Is Nothing
                ' Only the account types A, Q, L, E and R become rows. Other nodes, such as nested
                ' headings, are passed over, but their visible children are still visited.
                If oACTUAL_NODE.NodeType = NodeTypeEnum.A Or oACTUAL_NODE.NodeType = NodeTypeEnum.Q Or oACTUAL_NODE.NodeType = NodeTypeEnum.L Or oACTUAL_NODE.NodeType = NodeTypeEnum.E Or oACTUAL_NODE.NodeType = NodeTypeEnum.R Then
                    Dim ListRow = oPUBLIC_TABLE_ACC_GROUP.NewRow()
                    ListRow("DATABASE") = ThisDatabase
                    ListRow("GROUP_ID") = ThisGroupID
                    ListRow("GROUP_LABEL") = ThisGroupLabel

                    ListRow("ACCOUNT_ID") = oACTUAL_NODE.Key
                    ListRow("ADD_OR_SUBTRACT") = oFinBoardHelper.NodeSignToString(oACTUAL_NODE)

                    oPUBLIC_TABLE_ACC_GROUP.Rows.Add(ListRow)
                End If
                oACTUAL_NODE = oACTUAL_NODE.NextVisibleNode
            End While


            ' The whole table is written, first to the main file and then to a timestamped backup.
            ' The reload below then reads the main file again.
            oPUBLIC_TABLE_ACC_GROUP.WriteXml(oACCOUNT_GROUPS_FILE_WITH_PATH)
            oPUBLIC_TABLE_ACC_GROUP.WriteXml(BuildBackupFileNameWithPathAndTimeStamp(oACCOUNT_GROUPS_FILE_WITH_PATH))

            LOAD_REFRESH_ACCOUNT_GROUPS_LIST()

            MsgBox("Account Groups saved...", MsgBoxStyle.Information, "TORSATRA365")

        Catch ex As Exception
            MsgBox("Error while saving account groups" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the group selected in DGV_ACC_GROUPS after the user confirms. It refuses when
    ''' GROUP_USED_IN_REPORT returns anything other than "NONE", and that returned value is shown as
    ''' the report name.
    ''' </summary>
    Private Sub DELETE_ACCOUNT_GROUP()
        Try

            If DGV_ACC_GROUPS.ActiveRow Is Nothing Then
                MsgBox("Select a group and try again", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            Dim ThisGroupID As String = DGV_ACC_GROUPS.ActiveRow.Cells("GROUP_ID").Value
            Dim ThisGroupLabel As String = DGV_ACC_GROUPS.ActiveRow.Cells("GROUP_LABEL").Value

            If MsgBox("Are you sure you want to delete group " & ThisGroupLabel & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'If the group is used in reports, can't be deleted.
                If GROUP_USED_IN_REPORT(ThisGroupID) <> "NONE" Then
                    MsgBox("The Account Group " & ThisGroupLabel & " is used in report " & GROUP_USED_IN_REPORT(ThisGroupID) & " and therefore can't be deleted. " & vbCrLf & "Remove the Account Group from all the reports first and try again.")
                    Return
                End If

                'Else -> delete the group
                For Each ROW_TO_DELETE In oPUBLIC_TABLE_ACC_GROUP.Select("GROUP_ID ='" & ThisGroupID & "'")
                    ROW_TO_DELETE.Delete()
                Next
                oPUBLIC_TABLE_ACC_GROUP.WriteXml(oACCOUNT_GROUPS_FILE_WITH_PATH)
                oPUBLIC_TABLE_ACC_GROUP.WriteXml(BuildBackupFileNameWithPathAndTimeStamp(oACCOUNT_GROUPS_FILE_WITH_PATH))

                'Reload
                Dim oQUERY = From ag In oPUBLIC_TABLE_ACC_GROUP
                             Select ag.GROUP_ID, ag.GROUP_LABEL
                             Group By GROUP_ID, GROUP_LABEL Into Count()
                             Order By GROUP_ID


                ' Unlike LOAD_REFRESH_ACCOUNT_GROUPS_LIST, this rebinding groups the whole table
                ' with no database filter and orders by GROUP_ID. It does not refill the
                ' ReportsUsingIt column or the count caption.
                DGV_ACC_GROUPS.DataSource = oQUERY.ToList
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(0).Hidden = True

                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Group Label"
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Accounts # in group"
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).Width = 75
                DGV_ACC_GROUPS.DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center


            End If

        Catch ex As Exception
            MsgBox("Error while deleting account group" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Inserts a reference to the selected saved group as a child of the active tree node. The new
    ''' node's key is the group id and its type is RootAccountGroup. The checks below reject group
    ''' nodes and account nodes as parents, so groups are never nested.
    ''' </summary>
    Private Sub ADD_ACCOUNT_GROUP_TO_TREE()
        Try
            If DGV_ACC_GROUPS.ActiveRow Is Nothing Then
                MsgBox("Select a group and try again", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            If TREE_CUSTOM.ActiveNode Is Nothing Then
                MsgBox("Please select a node in the Account tree on the right where you want to add the selected account group", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            Select Case TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeType
                Case NodeTypeEnum.RootAccountGroup
                    MsgBox("You can't add an Account Group to another Account Group. Try creating a new Group from scratch", MsgBoxStyle.Information, "TORSATRA365")
                    Return
                Case NodeTypeEnum.A, NodeTypeEnum.E, NodeTypeEnum.L, NodeTypeEnum.Q, NodeTypeEnum.R
                    MsgBox("You can't add an Account Group to the selected Account", MsgBoxStyle.Information, "TORSATRA365")
                    Return
            End Select


            Dim ThisGroupID As String = DGV_ACC_GROUPS.ActiveRow.Cells("GROUP_ID").Value
            Dim ThisGroupLabel As String = DGV_ACC_GROUPS.ActiveRow.Cells("GROUP_LABEL").Value

            Dim NEW_NODE As New MyTreeNode
            NEW_NODE.Key = ThisGroupID
            'Add the new node
            TREE_CUSTOM.ActiveNode.Nodes.Add(NEW_NODE)

            ' The label is stored both as the visible oTEXT cell and as the node Description.
            NEW_NODE.Cells("oTEXT").Value = ThisGroupLabel
            NEW_NODE.Description = ThisGroupLabel

            NEW_NODE.NodeType = NodeTypeEnum.RootAccountGroup
            NEW_NODE.NodeSign = MyTreeNode.NodeSignEnum.Add

            oFinBoardHelper.AddInfoToNode(NEW_NODE)


        Catch ex As Exception
            ' Any exception in this method ends here and is reported as the group already
            ' existing.
            MsgBox("Error while adding Account Group to report.The Group already exist.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Works on the TREE_CUSTOM field, starting at the node after the caption. Each visible node
    ''' that has children becomes an added custom group that is no longer flagged as an account
    ''' summary. Leaf accounts keep their type and sign.
    ''' </summary>
    Private Sub ConvertSummaryAccountsToCustomGroupsInStandardReport(oTREE_CUSTOM As MyTree)
        Try
            Dim oMYTREENODE As New MyTreeNode()
            oMYTREENODE = TryCast(TREE_CUSTOM.Nodes(0), MyTreeNode).NextVisibleNode 'Skip the first line becuase it's the CAPTION

            Do
                If oMYTREENODE.HasNodes = True Then
                    oMYTREENODE.NodeType = NodeTypeEnum.RootCustomGroup
                    oMYTREENODE.NodeSign = MyTreeNode.NodeSignEnum.Add
                    oMYTREENODE.IsAccountSummary = False
                End If
                oMYTREENODE = oMYTREENODE.NextVisibleNode
            Loop While oMYTREENODE IsNot Nothing


        Catch ex As Exception
            MsgBox("Error while adjusting node types in copy of std report " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Highlights each node after the first whose oTEXT contains the search text. The comparison is
    ''' case-insensitive through ToUpper, so "cash" matches "Petty Cash". Each match is scrolled
    ''' into view and its cell activated, so the last match ends up active.
    ''' </summary>
    Private Sub FIND_TEXT_IN_NODE(oTEXT_TO_FIND As String, oTREE As MyTree)
        Dim FOUND_THEM_ALL As Boolean = False

        Try
            If oTREE.Nodes.Count = 0 Then
                Return
            End If

            Dim SEARCH_NODE As MyTreeNode = oTREE.Nodes(0).NextVisibleNode

            Do
                If SEARCH_NODE.Cells("oTEXT").Value.ToUpper().Contains(oTEXT_TO_FIND.ToUpper()) Then
                    'OPEN THE NODE AND HIGHLIGHT IT
                    SEARCH_NODE.Cells("oTEXT").Appearance.BackColor = Color.GreenYellow
                    SEARCH_NODE.Cells("oTEXT").Appearance.ForeColor = Color.Black
                    SEARCH_NODE.BringIntoView()
                    SEARCH_NODE.ActivateCell(SEARCH_NODE.Cells("oTEXT").Column)
                    ' This flag is set on any single match. The message below appears only when
                    ' nothing matched.
                    FOUND_THEM_ALL = True
                Else
                    ' For non-matching nodes this resets the node-level override, not the cell
                    ' appearance that a match sets. UNHIGHLIGHT_NODES resets the cell colour.
                    SEARCH_NODE.Override.NodeAppearance.BackColor = Color.Transparent
                End If
                ' Expanding before moving on lets NextVisibleNode step into the children. As a
                ' result, the search covers nested nodes and leaves the tree expanded.
                SEARCH_NODE.ExpandAll()
                SEARCH_NODE = SEARCH_NODE.NextVisibleNode
            Loop While Not IsNothing(SEARCH_NODE)

            If Not FOUND_THEM_ALL Then MsgBox("Nothing found...", MsgBoxStyle.Information, "TORSATRA365")


        Catch ex As Exception
            MsgBox("Error while finding text" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Resets the oTEXT cell background of each visible node, including the first. Nodes inside
    ''' collapsed branches are not reached. A prior FIND_TEXT_IN_NODE leaves the branches it visited
    ''' expanded.
    ''' </summary>
    Private Sub UNHIGHLIGHT_NODES(oTREE As UltraTree)
        Try
            If oTREE.Nodes.Count = 0 Then
                Return
            End If

            Dim CLEAR_NODE As UltraTreeNode = oTREE.Nodes(0)

            Do
                CLEAR_NODE.Cells("oTEXT").Appearance.BackColor = Color.Transparent
                CLEAR_NODE = CLEAR_NODE.NextVisibleNode
            Loop While Not IsNothing(CLEAR_NODE)

        Catch ex As Exception
            MsgBox("Error while deselecting text" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    ''' <summary>
    ''' Recurses through every node in the collection and all its descendants, expanded or not, and
    ''' zeroes their decimal cells through AUX_CLEAR_CELLS.
    ''' </summary>
    Private Sub CLEAR_NODE_CELLS(treeNodesCollection As Infragistics.Win.UltraWinTree.TreeNodesCollection)
        Dim oNODE_CNTR As Infragistics.Win.UltraWinTree.NodeEnumerator = treeNodesCollection.GetEnumerator
        While (oNODE_CNTR.MoveNext)
            AUX_CLEAR_CELLS(oNODE_CNTR.Current)
            If oNODE_CNTR.Current.HasNodes Then CLEAR_NODE_CELLS(oNODE_CNTR.Current.Nodes)
        End While
    End Sub

    ''' <summary>
    ''' Only cells whose column DataType is System.Decimal are set to 0. Text and other cells keep
    ''' their values.
    ''' </summary>
    Private Sub AUX_CLEAR_CELLS(oNODE As UltraTreeNode)
        Dim oCELL_CNTR As TreeNodeCellsCollection.UltraTreeNodeCellEnumerator = oNODE.Cells.GetEnumerator
        While (oCELL_CNTR.MoveNext)
            If oCELL_CNTR.Current.Column.DataType = Type.GetType("System.Decimal") Then oCELL_CNTR.Current.Value = 0
        End While
    End Sub


End Class
