' Audits where each chart-of-accounts row is used, filters the account grid on the audit results,
' and handles the builder's toolbar and custom-tree buttons. RUN_REPORTS_AUDIT writes usage
' counts, usage text and an exception flag onto each row of oFinBoardHelper.AccountTable. The
' filter methods then narrow DGV_T_ACCOUNT on the count columns that the audit filled. After each
' filter change the methods refresh the total label. ultraToolbarsManager1_ToolClick routes
' toolbar tools to these methods and to other builder routines. The button handlers mostly act on
' TREE_CUSTOM and its ActiveNode cast to MyTreeNode.
Imports BravoBex.FinBoard

Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinTabControl

Imports BravoBex.DataGridViewHelper
Imports BravoBex.FinBoard.FinExt

Imports Infragistics.Win.UltraWinTree
Imports System.Math
Imports System.Drawing

Partial Public Class FReportBuilder
  Inherits System.Windows.Forms.Form

#Region "OTHER"

#Region "AUDITS"

  ''' <summary>
  ''' Runs several passes over the account table: reset, usage through account groups, direct use on
  ''' report lines, sorting with a title-only copy, then a duplicate check. An exception stops the
  ''' passes where it occurs, and any fields already written stay as they are.
  ''' </summary>
  Private Sub RUN_REPORTS_AUDIT()

    Try

      'SHOWS WHERE ACCOUNTS ARE USED

      If (oFinBoardHelper.AccountTable.Count = 0) Then
        ' An empty table returns at once, so grid filters stay as they were and no completion
        ' message is shown.
        Return
      End If

      'RESET
      For i = 0 To oFinBoardHelper.AccountTable.Count - 1
        ' Counts are reset here because the later passes add to them with +=, and a second audit
        ' run would otherwise double them.
        oFinBoardHelper.AccountTable.Item(i).USED_IN_ACC_GROUPS_COUNT = 0
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_COUNT = 0
        oFinBoardHelper.AccountTable.Item(i).USED_IN_ACC_GROUPS_DETAILS = ""
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS = ""
        oFinBoardHelper.AccountTable.Item(i).Exception = ""
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS_AUX = 0
      Next

      For i = 0 To oFinBoardHelper.AccountTable.Count - 1

        Dim bAccId = oFinBoardHelper.AccountTable.Item(i).ID

        Dim bDetails As String = ""
        Dim bDetails_Reports As String = ""

        ' Yields one row per group membership of this account, so each membership adds one to the
        ' group count.
        Dim bGroupList = (From ag In Module1.oPUBLIC_TABLE_ACC_GROUP Select ag.GROUP_LABEL, ag.ACCOUNT_ID, ag.GROUP_ID Where ACCOUNT_ID = bAccId)

        oFinBoardHelper.AccountTable.Item(i).USED_IN_ACC_GROUPS_COUNT = bGroupList.Count

        For Each bGRPs In bGroupList

          bDetails += bGRPs.GROUP_LABEL & vbCrLf

          'USED IN REPORT
          For Each x In ACCOUNT_GROUP_WHERE_USED(bGRPs.GROUP_ID)
            ' Each report returned for the group becomes a line such as "X >> through Account
            ' Group >>  G" for report X reached through group G.
            bDetails_Reports += x.ToString & " >> through Account Group >>  " & bGRPs.GROUP_LABEL & vbCrLf
          Next

          ' ACCOUNT_GROUP_WHERE_USED is called a second time here just to count, so the count
          ' matches the number of lines added above.
          oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_COUNT += ACCOUNT_GROUP_WHERE_USED(bGRPs.GROUP_ID).Count

        Next

        oFinBoardHelper.AccountTable.Item(i).USED_IN_ACC_GROUPS_DETAILS = bDetails
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS = bDetails_Reports

      Next
      '''''''''''''CHECKS THE USE IN REPORTS WHICH DON'T USE ACCOUNT GROUPS'''''''''''''''''''''''''
      For i = 0 To oFinBoardHelper.AccountTable.Count - 1

        'CHECK USED IN REPORTS
        Dim bAccId = oFinBoardHelper.AccountTable.Item(i).ID
        Dim bDetails_Reports As String = ""

        ' Only lines whose node is this account match. The result is one title per matching
        ' line, so a report that uses the account on two lines yields its title twice.
        Dim bListOfReportsWithAccount = From R In Module1.oTorsatraFinancialReportList.ReportDefinitions From RL In R.Lines Where RL.NodeKey = bAccId Select R.Title

        For Each x In bListOfReportsWithAccount
          bDetails_Reports += x & vbCrLf
        Next

        ' Adds the direct line matches to the count already built from groups.
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_COUNT += bListOfReportsWithAccount.Count
        ' Direct titles come first, followed by the group-based lines with their end trimmed.
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS = bDetails_Reports & oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS.TrimEnd(Environment.NewLine)

      Next
      '''''''''''''CHECKS THE USE IN REPORTS WHICH DON'T USE ACCOUNT GROUPS'''''''''''''''''''''''''

      For i = 0 To oFinBoardHelper.AccountTable.Count - 1
        Dim bDetails_Reports As String = ""
        Dim bDetails_Reports_Aux As String = ""
        ' Splitting on vbCr leaves the vbLf at the start of each later piece, which the Trim below
        ' removes. An account with no usage still yields one empty entry.
        Dim mylist As New List(Of String)(oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS.Trim().Split(vbCr))
        Dim mylistout As New List(Of String)

        For Each s As String In mylist
          s = s.Trim()
          mylistout.Add(s)
        Next

        ' The sort puts the output in order so that repeated titles appear next to each other in
        ' the details column.
        mylistout.Sort()

        For Each it As String In mylistout
          bDetails_Reports += it & vbCrLf

          ' Keeps only the text before the first ">". A group line "X >> through..." gives "X "
          ' and a direct line gives "X", so both reduce to the report title.
          bDetails_Reports_Aux += it.Split(">")(0) & vbCrLf  'THIS FLAG IS TO AVOID DUPLICATES IN NOT USED REPORTS

        Next

        ' Even the single empty entry adds a line break, so an unused account's details hold just
        ' a line break rather than an empty string.
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS = bDetails_Reports
        oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS_AUX = bDetails_Reports_Aux

        mylist = Nothing
        mylistout = Nothing

      Next

      '''''''''''''''''CHECKS FOR POSSIBLE DUPLICATES''''''''''''''''

      For i = 0 To oFinBoardHelper.AccountTable.Count - 1

        Dim aux As List(Of String) = New List(Of String)(oFinBoardHelper.AccountTable.Item(i).USED_IN_REPORTS_DETAILS_AUX.Trim().Split(vbCr))

        ' Groups the title-only entries after trimming. For example, a report X that uses the
        ' account directly and also through group G leaves "X" and "X ". Both become key "X" with
        ' a count of 2, so the account is flagged. An unused account trims down to one empty entry
        ' and is never flagged.
        Dim potential_duplicates = aux.GroupBy(Function(x) x.Trim()).Where(Function(x) x.Count() > 1).Select(Function(x) x.Key)

        If potential_duplicates.Count > 0 Then
          ' This is the only place the flag is set in the audit, and the reset pass clears it on
          ' each run.
          oFinBoardHelper.AccountTable.Item(i).Exception = "Potential duplicate account"
        End If

      Next

      '''''''''''''''''CHECKS FOR POSSIBLE DUPLICATES''''''''''''''''

      'REMOVE FILTERING
      Me.DGV_T_ACCOUNT.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

      ' Once all filters are cleared, this label counts every non-group-by row in the grid.
      Me.LBL_DGV_T_ACCOUNT.Text = "Total Accounts: " & Me.DGV_T_ACCOUNT.Rows.FilteredInNonGroupByRowCount
      Me.LBL_DGV_T_ACCOUNT.Refresh()

      MsgBox("Audit Complete.", MsgBoxStyle.Information, "TORSATRA365")

    Catch ex As Exception
      MsgBox("Error while checking accounts used in groups" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try

  End Sub

  ''' <summary>
  ''' Every column filter is cleared first, including any the user set by hand, so only this
  ''' condition stays active.
  ''' </summary>
  Private Sub FilterAccountNotUsedInGroups()

    Try

      'REMOVE FILTERING
      Me.DGV_T_ACCOUNT.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
      ' Like with the pattern "0" and no wildcards matches only rows whose group count is zero.
      Me.DGV_T_ACCOUNT.DisplayLayout.Bands(0).ColumnFilters("USED_IN_ACC_GROUPS_COUNT").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Like, "0")

      'SHOW NEW COUNT
      Me.LBL_DGV_T_ACCOUNT.Text = "Total Accounts: " & Me.DGV_T_ACCOUNT.Rows.FilteredInNonGroupByRowCount
      Me.LBL_DGV_T_ACCOUNT.Refresh()

    Catch ex As Exception
      MsgBox("Error while filtering accounts not used in Groups" & vbCrLf & ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Uses the same clear-then-filter order as the group filter, but on the count that includes
  ''' direct use and use through groups.
  ''' </summary>
  Private Sub FilterAccountNotUsedInReports()

    Try

      'REMOVE FILTERING
      Me.DGV_T_ACCOUNT.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
      Me.DGV_T_ACCOUNT.DisplayLayout.Bands(0).ColumnFilters("USED_IN_REPORTS_COUNT").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Like, "0")
      'SHOW NEW COUNT
      Me.LBL_DGV_T_ACCOUNT.Text = "Total Accounts: " & Me.DGV_T_ACCOUNT.Rows.FilteredInNonGroupByRowCount
      Me.LBL_DGV_T_ACCOUNT.Refresh()

    Catch ex As Exception
      MsgBox("Error while filtering accounts not used in reports" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try

  End Sub

  ''' <summary>
  ''' Unlike the filter methods, this one has no Try, so any exception goes up to the toolbar click
  ''' handler.
  ''' </summary>
  Private Sub RemoveAuditFilters()

    'REMOVE FILTERING
    Me.DGV_T_ACCOUNT.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

    'SHOW NEW COUNT
    Me.LBL_DGV_T_ACCOUNT.Text = "Total Accounts: " & Me.DGV_T_ACCOUNT.Rows.FilteredInNonGroupByRowCount
    Me.LBL_DGV_T_ACCOUNT.Refresh()

  End Sub

  ''' <summary>
  ''' FORMATTING PROCESS COMPRISED OF TWO PARTS
  ''' TREE STORES THE COMPLEX STRING
  ''' GRIDS USES THE SIMPLE STRING
  ''' 
  ''' COMPLEX STRING FORMAT PART 1 : {lc.RO13&lc.CO4 lc.RO30&lc.CO4(background='white'; foreground='black', ItalicBold)}
  ''' COMPLEX STRING FORMAT PART 2 : lc.RO13&lc.CO4 lc.RO30&lc.CO4 
  ''' 
  ''' 
  ''' SIMPLE STRING FORMAT : #Pos,background,foreground,format
  ''' 
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub OpenLineFormatter()

    ' If no node is active, or the active node is not a MyTreeNode, the TryCast yields Nothing.
    ' The property access then throws, and the Catch below reports it.
    Try

      ' A node without formatting info gets a fresh object, so the dialog always has something to
      ' edit.
      Dim ReportLineExtraInfo As New BravoBex.FinBoard.ReportLineExtraInfo

      If Not IsNothing(TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).ReportLineExtraInfo) Then
        ReportLineExtraInfo = TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).ReportLineExtraInfo
      End If

      'OPEN FORMATTER
      Dim frm As New FCellFormat(ReportLineExtraInfo)
      frm.ShowDialog()

      ' The node is assigned only when the dialog reports a user change, so a fresh object is not
      ' attached to a node the user left unformatted.
      If ReportLineExtraInfo.HasBeenModifiedByUser = True Then
        TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).ReportLineExtraInfo = ReportLineExtraInfo
      End If

    Catch ex As Exception
      MsgBox("Error while changing cell format " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try

  End Sub

#End Region


  ''' <summary>
  ''' Tool keys are compared as exact strings. A tool whose Key matches no Case does nothing.
  ''' </summary>
  Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick

    Select Case e.Tool.Key

      Case "Refresh"

        STARTING()

      Case "Report List"

        LOAD_REPORTS()

      Case "New BS"

        ' The tree type passed here is what separates the balance sheet from the income statement
        ' start.
        START_NEW_TREE(MyTree.TreeTypeEnum.BalanceSheetTree)

      Case "New IS"

        START_NEW_TREE(MyTree.TreeTypeEnum.IncomeStatementTree)

      Case "Save"

        SaveCustomTree()

      Case "COA to Excel"
        'CHART OF ACCOUNTS TO EXCEL

        TorroRo.InfraWinHelper.ExcelExporterCommon(Me.DGV_T_ACCOUNT, "", False)

      Case "Audits"
        'MENU
        RUN_REPORTS_AUDIT()

      Case "Not used in Reports"
        'MENU
        FilterAccountNotUsedInReports()

      Case "Not Used In Groups"
        'MENU
        FilterAccountNotUsedInGroups()

      Case "Remove Audit Filters"
        'MENU
        RemoveAuditFilters()

      Case "Reports Permissions"

        ' The dialog is modal and centred, so the builder waits until it closes.
        Dim oReportPermissionCtrl As New FReportPermissionCtrl()
        oReportPermissionCtrl.StartPosition = FormStartPosition.CenterScreen
        oReportPermissionCtrl.ShowDialog()

      Case "Report Templates"

        Dim R As FReportsList = New FReportsList()
        ' Gives the list a reference back to this builder, together with the mode in which it was
        ' opened.
        R.AuxFReportBuilder = Me
        R.oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilderTemplatesOnly
        R.ShowDialog()

    End Select


  End Sub

#End Region

#Region "CUSTOM TREE"

#Region "CUSTOM TREE CONTROLS"

  Private Sub Btn_Copy_Selected_Acc_To_CustomTree_Click(sender As Object, e As EventArgs) Handles Btn_Copy_Selected_Acc_To_CustomTree.Click
    COPY_SELECTED_NODES_FROM_COA_TO_CUSTOM_TREE()
  End Sub

  Private Sub BtnFlagAccountAsBasedAcc_Click(sender As Object, e As EventArgs) Handles BtnFlagAccountAsBasedAcc.Click
    FLAG_ACCOUNT_AS_BASE_VERT_ANALYSIS()
  End Sub

  ''' <summary>
  ''' Besides clearing the nodes, this resets the base account fields and the tree's report object,
  ''' so nothing from the previous tree carries over.
  ''' </summary>
  Private Sub Btn_ClearCustomTree_Click(sender As Object, e As EventArgs) Handles Btn_ClearCustomTree.Click

    TREE_CUSTOM.Nodes.Clear()
    oBaseAccId = ""
    oBaseAccDesc = ""
    TREE_CUSTOM.oTorsatraFinancialReport = New TorsatraFinancialReport()
    TB_BASE_ACC.Clear()

  End Sub


#End Region




#Region "ACCOUNT GROUP ACTION"


  Private Sub Btn_Export_AccountGroups_Click(sender As Object, e As EventArgs) Handles Btn_Export_AccountGroups.Click
    TorroRo.InfraWinHelper.ExcelExporterCommon(Me.DGV_ACC_GROUPS, "", False)
  End Sub

  Private Sub Btn_New_Acc_Group_Click(sender As Object, e As EventArgs) Handles Btn_New_Acc_Group.Click

    START_NEW_TREE(MyTree.TreeTypeEnum.AccountGroupTree)

  End Sub

  Private Sub Btn_Edit_Acc_Group_Click(sender As Object, e As EventArgs) Handles Btn_Edit_Acc_Group.Click

    Try

      ' Two guards come before any change: a group must be selected, and the tree must be empty so
      ' that unsaved nodes are not overwritten.
      If Me.DGV_ACC_GROUPS.ActiveRow Is Nothing Then
        MsgBox("Select a group and try again", MsgBoxStyle.Information, "TORSATRA365")
        Return
      End If

      If TREE_CUSTOM.Nodes.Count > 0 Then
        MsgBox("Please save your current work and/or clear the tree.", MsgBoxStyle.Information, "TORSATRA365")
        Return
      End If

      Me.LBL_CUSTOM_TREE_TYPE.Text = "Account Group"

      TREE_CUSTOM.Nodes.Clear()

      TREE_CUSTOM.TreeType = MyTree.TreeTypeEnum.AccountGroupTree

      Dim newRoot As New MyTreeNode()
      TREE_CUSTOM.Nodes.Add(newRoot)

      'ACCOUNT GROUP INFORMATION:

      Dim gId As String = Me.DGV_ACC_GROUPS.ActiveRow.Cells("GROUP_ID").Value
      Dim gText As String = Me.DGV_ACC_GROUPS.ActiveRow.Cells("GROUP_LABEL").Value

      ' The group id becomes the root key, and AddInfoToNode runs only after the key, text and
      ' NodeType are set.
      newRoot.Key = gId
      newRoot.Cells("oTEXT").Value = gText
      newRoot.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup

      oFinBoardHelper.AddInfoToNode(newRoot)

    Catch ex As Exception
      MsgBox("Error while editing account group" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try

  End Sub

  Private Sub Btn_Add_Acc_Group_Click(sender As Object, e As EventArgs) Handles Btn_Add_Acc_Group.Click
    ADD_ACCOUNT_GROUP_TO_TREE()
  End Sub

  Private Sub Btn_Delete_Acc_Group_Click(sender As Object, e As EventArgs) Handles Btn_Delete_Acc_Group.Click
    DELETE_ACCOUNT_GROUP()
  End Sub

  Private Sub ADD_GROUP_Click(sender As Object, e As EventArgs) Handles ADD_GROUP.Click
    CREATE_NEW_CUSTOM_GROUP_IN_REPORT()
  End Sub

  Private Sub REMOVE_NODE_Click(sender As Object, e As EventArgs) Handles REMOVE_NODE.Click
    REMOVE_NODE_FROM_CUSTOM_TREE()
  End Sub

  Private Sub RENAME_NODE_Click(sender As Object, e As EventArgs) Handles RENAME_NODE.Click
    EDIT_NODE_CUSTOM_TREE()
  End Sub

  Private Sub ADD_EMPTY_LINE_Click(sender As Object, e As EventArgs) Handles ADD_EMPTY_LINE.Click
    ADD_EMPTY_LINE_TO_REPORT()
  End Sub

  Private Sub FLAG_NODE_AS_ADD_Click(sender As Object, e As EventArgs) Handles FLAG_NODE_AS_ADD.Click

    Try

      ' Only a missing node is checked. An active node that is not a MyTreeNode makes the TryCast
      ' return Nothing, and the failure is reported by the Catch.
      If IsNothing(TREE_CUSTOM.ActiveNode) Then
        Return
      End If

      TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeSign = MyTreeNode.NodeSignEnum.Add

    Catch ex As Exception
      MsgBox("Error while trying to flag node as ADD" & vbCrLf & ex.Message, vbCritical)
    End Try

  End Sub

  Private Sub FLAG_NODE_AS_SUBTRACT_Click(sender As Object, e As EventArgs) Handles FLAG_NODE_AS_SUBTRACT.Click
    Try

      If IsNothing(TREE_CUSTOM.ActiveNode) Then
        Return
      End If

      TryCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeSign = MyTreeNode.NodeSignEnum.Subtract

    Catch ex As Exception
      MsgBox("Error while trying to flag node as SUBTRACT" & vbCrLf & ex.Message, vbCritical)
    End Try

  End Sub

  Private Sub MOVE_NODE_UP_Click(sender As Object, e As EventArgs) Handles MOVE_NODE_UP.Click
    ' The direction is passed as the literal "UP" or "DOWN".
    MOVE_NODE_UP_OR_DOWN("UP")
  End Sub

  Private Sub MOVE_NODE_DOWN_Click(sender As Object, e As EventArgs) Handles MOVE_NODE_DOWN.Click
    MOVE_NODE_UP_OR_DOWN("DOWN")
  End Sub

  Private Sub COLLAPSE_SELECTED_Click(sender As Object, e As EventArgs) Handles COLLAPSE_SELECTED.Click

    Try

      ' The check compares the runtime type name as a string, so it holds only for a control whose
      ' exact type is ZenneTec.MyTree.
      If ContextMenuStrip1.SourceControl.GetType().ToString = "ZenneTec.MyTree" Then

        Dim s = TryCast(ContextMenuStrip1.SourceControl, MyTree)
        ' The stored coordinates of the last context-menu click pick the node. A click on empty
        ' space gives Nothing, and then nothing collapses.
        Dim n = s.GetNodeFromPoint(New Point(Last_Click_ContextMenu_X, Last_Click_ContextMenu_Y))

        If Not n Is Nothing Then
          n.CollapseAll()
        End If

      End If

    Catch ex As Exception
      MsgBox("Error while collapsing node" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try

  End Sub

#End Region


#End Region

End Class
