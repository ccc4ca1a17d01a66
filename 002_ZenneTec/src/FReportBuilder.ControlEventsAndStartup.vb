' Runs the report builder form's startup and wires its controls: two trees, two account grids, a
' tab control, a toolbar, search boxes and a context menu. On Load, oFinBoardHelper is created,
' the grids are formatted and oFormLoaded is set. On Shown, a reminder label appears briefly and
' STARTING loads data. STARTING refreshes the helper's account table from the database picked in
' CMBO_DATABASES, binds the grid and detail boxes to it, then rebuilds the account groups, the
' chart-of-accounts tree and the reports. A database change reruns STARTING once oFormLoaded is
' True, and tree and menu events enable or route actions by the active node's type.
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms.ToolStripItem
Imports ZenneTec.DsAccounts
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinSpreadsheet
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Imports BravoBex
Imports System.Data.SqlClient
Imports Infragistics.Win.Misc
Imports System.Text.RegularExpressions
Imports System.Linq
Imports TorroRo.InfraWinHelper

Partial Public Class FReportBuilder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plain pass-through to _SourceControlForDrapAndDrop; reads and writes do no checks, so
    ''' Nothing is stored as given.
    ''' </summary>
    Private Property SourceControlForDrapAndDrop As Control
        Get
            Return _SourceControlForDrapAndDrop
        End Get
        Set(value As Control)
            _SourceControlForDrapAndDrop = value
        End Set
    End Property

    ''' <summary>
    ''' oFinBoardHelper is created first because STARTING, run later from Shown, sets its connection
    ''' string and reads its account table. Any exception is shown in a message box and the
    ''' remaining steps are skipped, so oFormLoaded can stay False.
    ''' </summary>
    Private Sub FReportBuilder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open FinBoard Report Builder")

            oFinBoardHelper = New FinBoardHelper

            ' Turning off the control box also removes the close button from the title bar.
            Me.ControlBox = False
            Me.MaximizeBox = False
            Me.MinimizeBox = False

            'Format grids

            Format_DGV_and_Summaries_Common(DGV_ACC_GROUPS, True)
            Format_DGV_and_Summaries_Common(DGV_T_ACCOUNT, True)
            ' USED_IN_REPORTS_DETAILS must exist in band 0 after formatting, or this lookup throws
            ' and the Catch skips the rest of Load. The column wraps over several lines, is
            ' centred vertically and is shaded light green.
            DGV_T_ACCOUNT.DisplayLayout.Bands(0).Columns("USED_IN_REPORTS_DETAILS").CellMultiLine = DefaultableBoolean.True
            DGV_T_ACCOUNT.DisplayLayout.Bands(0).Columns("USED_IN_REPORTS_DETAILS").CellAppearance.TextVAlign = VAlign.Middle
            DGV_T_ACCOUNT.DisplayLayout.Bands(0).Columns("USED_IN_REPORTS_DETAILS").CellAppearance.BackColor = Color.LightGreen

            'TREES
            oFormLoaded = True

            TREE_CUSTOM.ApplyDefaultPropertiesAndBehaviour(True, UltraWinTree.AutoFitColumns.ResizeAllColumns)

        Catch ex As Exception
            MsgBox("Error while opening the tree builder window." & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' STARTING runs after the window is first displayed. The reminder label is shown first and
    ''' stays up until TimerHideMenuReminderLabel_Tick hides it on the timer's first tick.
    ''' </summary>
    Private Sub FReportBuilder_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        LBLShowMenuReminder.Show()
        TimerHideMenuReminderLabel.Enabled = True
        TimerHideMenuReminderLabel.Start()
        STARTING()
    End Sub

    ''' <summary>
    ''' Saves My.Settings every time the form closes, keeping whatever values were changed while it
    ''' was open.
    ''' </summary>
    Private Sub FormClosing1(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' Ignored until oFormLoaded is True. After that, both trees and both datasets are emptied
    ''' before STARTING reloads everything from the newly chosen database, so no nodes or rows from
    ''' the previous database remain.
    ''' </summary>
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        If oFormLoaded Then
            'TREES
            TREE_CUSTOM.Nodes.Clear()
            TREE_COA.Nodes.Clear()

            'Audits
            DsAccounts.Clear()
            DsReports.Clear()

            STARTING()
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the click point to find the tree cell under the mouse. Only a click in the
    ''' CellFormat column opens the line formatter, and this handler makes no node-type check of its
    ''' own.
    ''' </summary>
    Private Sub TREE_CUSTOM_MouseClick(sender As Object, e As MouseEventArgs) Handles TREE_CUSTOM.MouseClick
        Try
            Dim oTree As UltraTree = DirectCast(sender, UltraTree)

            ' Use ElementFromPoint to determine the element
            ' at the point where the mouse was clicked.  

            Dim oPoint As New System.Drawing.Point(e.X, e.Y)

            Dim oElement As UIElement = oTree.UIElement.ElementFromPoint(oPoint)
            If oElement IsNot Nothing Then

                ' GetContext gives the cell that owns the hit element. A point outside any cell
                ' gives Nothing, and the click is ignored.
                Dim oTreeNodeCell As UltraTreeNodeCell = TryCast(oElement.GetContext(GetType(UltraTreeNodeCell)), UltraTreeNodeCell)

                If oTreeNodeCell IsNot Nothing Then

                    If oTreeNodeCell.Column.Key = "CellFormat" Then
                        OpenLineFormatter()
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox("Error while interacting with tree" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click in the oTEXT column starts EDIT_NODE_CUSTOM_TREE only for balance-sheet,
    ''' income-statement, custom-group and account-group root nodes. The type is read from
    ''' TREE_CUSTOM.ActiveNode rather than from the clicked cell's node, so it relies on the first
    ''' click having activated that node.
    ''' </summary>
    Private Sub TREE_CUSTOM_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TREE_CUSTOM.MouseDoubleClick
        Try
            Dim oTree As UltraTree = DirectCast(sender, UltraTree)

            ' Use ElementFromPoint to determine the element
            ' at the point where the mouse was clicked.  

            Dim oPoint As New System.Drawing.Point(e.X, e.Y)


            Dim oElement As UIElement = oTree.UIElement.ElementFromPoint(oPoint)
            If oElement IsNot Nothing Then

                Dim oTreeNodeCell As UltraTreeNodeCell = TryCast(oElement.GetContext(GetType(UltraTreeNodeCell)), UltraTreeNodeCell)

                If oTreeNodeCell IsNot Nothing Then

                    If oTreeNodeCell.Column.Key = "oTEXT" Then
                        Select Case DirectCast(TREE_CUSTOM.ActiveNode, MyTreeNode).NodeType
                            Case MyTreeNode.NodeTypeEnum.RootBalanceSheet, MyTreeNode.NodeTypeEnum.RootCustomGroup, MyTreeNode.NodeTypeEnum.RootIncomeStatement, MyTreeNode.NodeTypeEnum.RootAccountGroup
                                EDIT_NODE_CUSTOM_TREE()
                        End Select
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox("Error while interacting with tree" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' When a custom group's oTEXT cell is edited, the node's key is reset to the new text, so
    ''' group keys follow group names. A name that is already used as a key makes the assignment
    ''' throw, and the appearance reset below is then skipped.
    ''' </summary>
    Private Sub TREE_CUSTOM_AfterCellExitEditMode(sender As Object, e As Infragistics.Win.UltraWinTree.AfterCellExitEditModeEventArgs) Handles TREE_CUSTOM.AfterCellExitEditMode
        Try
            'THE BELOW IS EXECUTED ONLY WHEN THE GROUP NAME GETS CHANGED
            If e.Cell.Key = "oTEXT" And DirectCast(e.Node, MyTreeNode).NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Then
                e.Node.Key = CStr(e.Cell.Value)
            End If

            ' Returns the active node to the default edit setting and resets the cell's back
            ' colour, fore colour and font. The line's own background colour is then reapplied
            ' from ReportLineExtraInfo when the node has one.
            TREE_CUSTOM.ActiveNode.AllowCellEdit = UltraWinTree.AllowCellEdit.Default
            e.Cell.Appearance.ResetBackColor()
            e.Cell.Appearance.ResetForeColor()
            e.Cell.Appearance.ResetFontData()
            If Not IsNothing(DirectCast(e.Node, MyTreeNode).ReportLineExtraInfo) Then
                e.Cell.Appearance.BackColor = DirectCast(e.Node, MyTreeNode).ReportLineExtraInfo.BackGroundColor
            End If

        Catch ex As Exception
            ' The duplicate-name case is recognised only by the "Key already exists" text in the
            ' exception message. The placeholder text is written back into the cell so the user
            ' can try another name.
            If ex.Message.Contains("Key already exists") Then
                MsgBox("A Group with the same name already exists. Please try again...", MsgBoxStyle.Critical, "BMS365")
                e.Cell.Value = "Please enter a valid name"
            Else
                MsgBox("Error while renaming Groups" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Character code 13 is Enter. Pressing it searches TREE_COA for the box's text, and Handled
    ''' stops the key from being processed any further.
    ''' </summary>
    Private Sub TB_TREE_COA_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_TREE_COA.KeyPress
        If Asc(e.KeyChar) = 13 Then
            FIND_TEXT_IN_NODE(TB_TREE_COA.Text, TREE_COA)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter-to-search behaviour as the chart-of-accounts box, but it searches TREE_CUSTOM.
    ''' </summary>
    Private Sub TB_TREE_CUSTOM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_TREE_CUSTOM.KeyPress
        If Asc(e.KeyChar) = 13 Then
            FIND_TEXT_IN_NODE(TB_TREE_CUSTOM.Text, TREE_CUSTOM)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Every item starts disabled. Items are then re-enabled only when they are valid for the tree
    ''' type of the source control and for the active node's type, and any node type not listed
    ''' keeps everything disabled.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            'Disable all
            For Each item As ToolStripItem In ContextMenuStrip1.Items
                item.Enabled = False
            Next

            'TREE COA MENU ITEMS ACTIVATION
            Select Case DirectCast(ContextMenuStrip1.SourceControl, MyTree).TreeType
                Case MyTree.TreeTypeEnum.ChartOfAccountsTree
                    If TREE_COA.ActiveNode Is Nothing Then
                        ' With no active node the menu is cancelled and never shown, and a prompt
                        ' asks the user to pick a node.
                        e.Cancel = True
                        MsgBox("Please select an account or group", MsgBoxStyle.Information, "BMS365")
                        Return
                    Else
                        If TREE_COA.ActiveNode.HasNodes Then
                            ContextMenuStrip1.Items("EXPAND_SELECTED").Enabled = True
                            ContextMenuStrip1.Items("COLLAPSE_SELECTED").Enabled = True
                        End If
                    End If

                ' Every tree type other than ChartOfAccountsTree is treated as TREE_CUSTOM, and
                ' the checks below read TREE_CUSTOM no matter which control opened the menu.
                Case Else

                    If TREE_CUSTOM.ActiveNode Is Nothing Then
                        e.Cancel = True
                        MsgBox("Please select an account or group", MsgBoxStyle.Information, "BMS365")
                        Return
                    Else
                        If TREE_CUSTOM.ActiveNode.HasNodes Then
                            ContextMenuStrip1.Items("EXPAND_SELECTED").Enabled = True
                            ContextMenuStrip1.Items("COLLAPSE_SELECTED").Enabled = True
                        End If
                    End If

                    Dim oMyTreeNode As MyTreeNode = DirectCast(TREE_CUSTOM.ActiveNode, MyTreeNode)

                    'Check the active node
                    Select Case oMyTreeNode.NodeType
                        ' Report roots can be renamed and can take new groups and blank lines, but
                        ' they cannot be removed, flagged or moved.
                        Case MyTreeNode.NodeTypeEnum.RootBalanceSheet, MyTreeNode.NodeTypeEnum.RootIncomeStatement
                            ContextMenuStrip1.Items("ADD_GROUP").Enabled = True
                            ContextMenuStrip1.Items("RENAME_NODE").Enabled = True
                            ContextMenuStrip1.Items("ADD_EMPTY_LINE").Enabled = True

                        ' Custom groups get every edit. Moving is offered only when the parent is
                        ' a report root or another custom group, so a group with no parent cannot
                        ' be moved.
                        Case MyTreeNode.NodeTypeEnum.RootCustomGroup
                            ContextMenuStrip1.Items("ADD_GROUP").Enabled = True
                            ContextMenuStrip1.Items("RENAME_NODE").Enabled = True
                            ContextMenuStrip1.Items("REMOVE_NODE").Enabled = True
                            ContextMenuStrip1.Items("FLAG_NODE_AS_ADD").Enabled = True
                            ContextMenuStrip1.Items("FLAG_NODE_AS_SUBTRACT").Enabled = True
                            ContextMenuStrip1.Items("ADD_EMPTY_LINE").Enabled = True
                            If Not IsNothing(TREE_CUSTOM.ActiveNode.Parent) Then
                                Select Case DirectCast(TREE_CUSTOM.ActiveNode.Parent, MyTreeNode).NodeType
                                    Case MyTreeNode.NodeTypeEnum.RootIncomeStatement, MyTreeNode.NodeTypeEnum.RootBalanceSheet, MyTreeNode.NodeTypeEnum.RootCustomGroup
                                        ContextMenuStrip1.Items("MOVE_NODE_UP").Enabled = True
                                        ContextMenuStrip1.Items("MOVE_NODE_DOWN").Enabled = True
                                End Select
                            End If

                        ' Renaming is allowed only in an account-group tree, and the add/subtract
                        ' flags only in other trees. Move is offered only under a report root or a
                        ' custom group.
                        Case MyTreeNode.NodeTypeEnum.RootAccountGroup
                            ContextMenuStrip1.Items("REMOVE_NODE").Enabled = True

                            If TREE_CUSTOM.TreeType = MyTree.TreeTypeEnum.AccountGroupTree Then
                                ContextMenuStrip1.Items("RENAME_NODE").Enabled = True
                            Else
                                ContextMenuStrip1.Items("FLAG_NODE_AS_ADD").Enabled = True
                                ContextMenuStrip1.Items("FLAG_NODE_AS_SUBTRACT").Enabled = True
                            End If

                            ' This runs after REMOVE_NODE was enabled above, so it overrides that
                            ' choice: the node keyed oRoot can never be removed.
                            If TREE_CUSTOM.ActiveNode.Key = "oRoot" Then
                                ContextMenuStrip1.Items("REMOVE_NODE").Enabled = False
                            End If

                            If Not IsNothing(TREE_CUSTOM.ActiveNode.Parent) Then
                                Select Case DirectCast(TREE_CUSTOM.ActiveNode.Parent, MyTreeNode).NodeType
                                    Case MyTreeNode.NodeTypeEnum.RootIncomeStatement, MyTreeNode.NodeTypeEnum.RootBalanceSheet, MyTreeNode.NodeTypeEnum.RootCustomGroup
                                        ContextMenuStrip1.Items("MOVE_NODE_UP").Enabled = True
                                        ContextMenuStrip1.Items("MOVE_NODE_DOWN").Enabled = True
                                End Select
                            End If

                        ' In the account-group tree these nodes can always be removed and flagged,
                        ' and can be moved when under an account-group root or a custom group. In
                        ' any other tree every action, removal included, needs a parent that is a
                        ' report root or a custom group, so such nodes nested under an account
                        ' group stay locked.
                        Case MyTreeNode.NodeTypeEnum.A, MyTreeNode.NodeTypeEnum.E, MyTreeNode.NodeTypeEnum.L, MyTreeNode.NodeTypeEnum.R, MyTreeNode.NodeTypeEnum.Q

                            If TREE_CUSTOM.TreeType = MyTree.TreeTypeEnum.AccountGroupTree Then
                                ContextMenuStrip1.Items("REMOVE_NODE").Enabled = True
                                ContextMenuStrip1.Items("FLAG_NODE_AS_ADD").Enabled = True
                                ContextMenuStrip1.Items("FLAG_NODE_AS_SUBTRACT").Enabled = True

                                If Not IsNothing(TREE_CUSTOM.ActiveNode.Parent) Then
                                    Select Case DirectCast(TREE_CUSTOM.ActiveNode.Parent, MyTreeNode).NodeType
                                        Case MyTreeNode.NodeTypeEnum.RootAccountGroup, MyTreeNode.NodeTypeEnum.RootCustomGroup
                                            ContextMenuStrip1.Items("MOVE_NODE_UP").Enabled = True
                                            ContextMenuStrip1.Items("MOVE_NODE_DOWN").Enabled = True
                                    End Select
                                End If

                            Else
                                If Not IsNothing(TREE_CUSTOM.ActiveNode.Parent) Then
                                    Select Case DirectCast(TREE_CUSTOM.ActiveNode.Parent, MyTreeNode).NodeType
                                        Case MyTreeNode.NodeTypeEnum.RootIncomeStatement, MyTreeNode.NodeTypeEnum.RootBalanceSheet, MyTreeNode.NodeTypeEnum.RootCustomGroup
                                            ContextMenuStrip1.Items("REMOVE_NODE").Enabled = True
                                            ContextMenuStrip1.Items("FLAG_NODE_AS_ADD").Enabled = True
                                            ContextMenuStrip1.Items("FLAG_NODE_AS_SUBTRACT").Enabled = True

                                            ContextMenuStrip1.Items("MOVE_NODE_UP").Enabled = True
                                            ContextMenuStrip1.Items("MOVE_NODE_DOWN").Enabled = True
                                    End Select
                                End If
                            End If

                        ' Blank lines can only be moved or removed.
                        Case MyTreeNode.NodeTypeEnum.Blank
                            ContextMenuStrip1.Items("MOVE_NODE_UP").Enabled = True
                            ContextMenuStrip1.Items("MOVE_NODE_DOWN").Enabled = True
                            ContextMenuStrip1.Items("REMOVE_NODE").Enabled = True

                        ' These node types fall through with every menu item still disabled.
                        Case MyTreeNode.NodeTypeEnum.RootTrialBalance
                            'Lock Tree do not open format editor.
                        Case MyTreeNode.NodeTypeEnum.RootChartOfAccounts
                            'Lock Tree do not open format editor.
                        Case MyTreeNode.NodeTypeEnum.Control
                            'Lock Tree do not open format editor.
                    End Select

            End Select

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the right-click position from either tree for later use. CShort throws
    ''' OverflowException for a coordinate above 32767, and this handler does not catch it.
    ''' </summary>
    Private Sub MouseDownOnTree(sender As Object, e As MouseEventArgs) Handles TREE_CUSTOM.MouseDown, TREE_COA.MouseDown
        If e.Button = MouseButtons.Right Then
            Last_Click_ContextMenu_X = CShort(e.X)
            Last_Click_ContextMenu_Y = CShort(e.Y)
        End If
    End Sub

    ''' <summary>
    ''' A click in ReportsUsingIt reads the row's GROUP_ID and lists each detail line from
    ''' ACCOUNT_GROUP_WHERE_USED under a header and three line breaks. An empty result gives a "not
    ''' used" message instead, and a DBNull GROUP_ID makes CStr throw into the Catch.
    ''' </summary>
    Private Sub DGV_ACC_GROUPS_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_ACC_GROUPS.ClickCell
        Try
            If e.Cell.Column.Key = "ReportsUsingIt" Then
                Dim oSelectedAccGroup As String = CStr(e.Cell.Row.Cells("GROUP_ID").Value)
                If ACCOUNT_GROUP_WHERE_USED(oSelectedAccGroup).Count > 0 Then
                    Dim Msg As String = "The selected account group is used in the following reports: " & vbNewLine & vbNewLine & vbNewLine
                    For Each Details As String In ACCOUNT_GROUP_WHERE_USED(oSelectedAccGroup)
                        Msg = Msg & Details.ToString & vbNewLine
                    Next
                    MsgBox(Msg, MsgBoxStyle.Information, "BMS365")
                Else
                    MsgBox("The selected Account Group is not used in any report", MsgBoxStyle.Information, "BMS365")
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while running where used" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switches toolbar tools by tab key. The report-builder tab shows Save, Report List, New BS,
    ''' New IS and Refresh, while the audits tab shows the audit, filter and Excel tools plus
    ''' Refresh, so Refresh is visible on both. Any other tab key changes nothing.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Try
            Dim SelectedTab As String = UltraTabControl1.SelectedTab.Key
            Select Case SelectedTab
                Case "TAB_REPORT_BUILDER"
                    ultraToolbarsManager1.Tools("Not used in Reports").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("Not Used In Groups").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("Remove Audit Filters").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("Audits").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("COA to Excel").SharedProps.Visible = False

                    ultraToolbarsManager1.Tools("Save").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("Report List").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("New BS").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("New IS").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("Refresh").SharedProps.Visible = True

                Case "TAB_AUDITS"
                    ultraToolbarsManager1.Tools("Not used in Reports").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("Not Used In Groups").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("Remove Audit Filters").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("Audits").SharedProps.Visible = True
                    ultraToolbarsManager1.Tools("COA to Excel").SharedProps.Visible = True

                    ultraToolbarsManager1.Tools("Save").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("Report List").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("New BS").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("New IS").SharedProps.Visible = False
                    ultraToolbarsManager1.Tools("Refresh").SharedProps.Visible = True

            End Select
        Catch ex As Exception
            MsgBox("Error while changing selected Tab." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Stopping and disabling the timer on its first tick makes the reminder a one-time display,
    ''' with its length set by the timer's Interval.
    ''' </summary>
    Private Sub TimerHideMenuReminderLabel_Tick(sender As Object, e As EventArgs) Handles TimerHideMenuReminderLabel.Tick
        TimerHideMenuReminderLabel.Stop()
        TimerHideMenuReminderLabel.Enabled = False
        LBLShowMenuReminder.Hide()
    End Sub

    ''' <summary>
    ''' Recounts visible account groups only when a column filter changes. The change is detected by
    ''' matching text in ChangeInfo's string form, and all other property changes are ignored.
    ''' </summary>
    Private Sub DGV_ACC_GROUPS_PropertyChanged(sender As Object, e As Infragistics.Win.PropertyChangedEventArgs) Handles DGV_ACC_GROUPS.PropertyChanged
        If e.ChangeInfo.ToString.Contains("UltraGridBand.ColumnFilters") Then
            GetDgvRowCount_Common(LBL_ACC_GROUPS, "Account Groups: ", DGV_ACC_GROUPS, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Same filter-triggered recount, applied to the accounts grid and its total label.
    ''' </summary>
    Private Sub DGV_T_ACCOUNT_PropertyChanged(sender As Object, e As Infragistics.Win.PropertyChangedEventArgs) Handles DGV_T_ACCOUNT.PropertyChanged
        If e.ChangeInfo.ToString.Contains("UltraGridBand.ColumnFilters") Then
            GetDgvRowCount_Common(LBL_DGV_T_ACCOUNT, "Total Accounts: ", DGV_T_ACCOUNT, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Reloads all data for the database in CMBO_DATABASES and is called from Shown and on each
    ''' database change. The order matters because the grid, the bindings and the tree all read the
    ''' AccountTable filled by RefreshAccounts. Any exception stops the remaining steps and is
    ''' reported as a database-change error, even on first load.
    ''' </summary>
    Private Sub STARTING()

        Try

            TREE_COA.Nodes.Clear()


            ' The catalog is the combo's current text, joined to the configured server name and
            ' the stored SYSADM password, with a 15-second connect timeout.
            oCONEXSTRING_SYSADM_RB = "Data Source=" + AppSettings.MainAppSettings.SqlServerName + ";Initial Catalog=" + CMBO_DATABASES.Text + ";Persist Security Info=True;User ID=SYSADM;Password=" + AppSettings.MainAppSettingsNotInGrid.SysadmPassword + ";Connect Timeout=15"

            oFinBoardHelper.Cstring = oCONEXSTRING_SYSADM_RB
            ' "%" is passed as the account filter; the table must be refreshed before it is bound
            ' below.
            oFinBoardHelper.RefreshAccounts("%") 'GET ALL ACCOUNTS

            DGV_T_ACCOUNT.DataSource = oFinBoardHelper.AccountTable

            ' FilteredInNonGroupByRowCount counts data rows that pass the current filters and
            ' leaves out group-by rows.
            LBL_DGV_T_ACCOUNT.Text = "Total Accounts: " & CStr(DGV_T_ACCOUNT.Rows.FilteredInNonGroupByRowCount)
            LBL_DGV_T_ACCOUNT.Refresh()

            ' STARTING runs again on every database change. Adding a second binding to Value
            ' without clearing first would throw an ArgumentException, so the old bindings are
            ' removed before they are rebound to the new table.
            TB_ACC_GROUPS_DETAILS.DataBindings.Clear()
            TB_ACC_USED_IN_RPT_DETAILS.DataBindings.Clear()
            TB_ACC_GROUPS_DETAILS.DataBindings.Add(New Binding("Value", oFinBoardHelper.AccountTable, "USED_IN_ACC_GROUPS_DETAILS", True))
            TB_ACC_USED_IN_RPT_DETAILS.DataBindings.Add(New Binding("Value", oFinBoardHelper.AccountTable, "USED_IN_REPORTS_DETAILS", True))


            LOAD_REFRESH_ACCOUNT_GROUPS_LIST() 'REFRESHES BOTH DGV ACCOUNT GROUPS AND TREE

            CREATE_CHART_OF_ACCOUNTS_TREE()

            LOAD_REPORTS()

            ' The base account id and description are reset to a single space rather than an empty
            ' string, and the box is cleared, so nothing from the previous database stays
            ' selected.
            oBaseAccId = " "
            oBaseAccDesc = " "
            TB_BASE_ACC.Clear()


        Catch ex As Exception
            MsgBox("Error while changing databases" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds TREE_COA from oFinBoardHelper.AccountTable under one root node keyed oRoot, then
    ''' expands it. It depends on STARTING having refreshed that table first, and on failure it
    ''' shows its own message and leaves the tree as far as it got.
    ''' </summary>
    Private Sub CREATE_CHART_OF_ACCOUNTS_TREE()

        Try

            TREE_COA.Nodes.Clear()

            ' Setting this tree type makes ContextMenuStrip1_Opening offer only expand and
            ' collapse on this tree.
            TREE_COA.TreeType = MyTree.TreeTypeEnum.ChartOfAccountsTree

            Dim oRootNodeTb As New MyTreeNode
            oRootNodeTb.Key = "oRoot"
            TREE_COA.Nodes.Add(oRootNodeTb)
            oRootNodeTb.NodeType = MyTreeNode.NodeTypeEnum.RootChartOfAccounts

            ' LOAD THE TREE WITH THE ACCOUNTS STRUCTURE

            Dim res = From r In oFinBoardHelper.AccountTable
                      Select r.ID, r.PARENT_ACCT_ID, r.TYPE
                      Where PARENT_ACCT_ID = ""

            ' The query is deferred, so it runs when this loop starts, filters on the projected
            ' PARENT_ACCT_ID and yields rows in AccountTable order.
            For Each dR In res

                Dim dMNNewNode As New MyTreeNode
                dMNNewNode.Key = dR.ID
                ' Only accounts with an empty parent id are added here. They are added as
                ' children of the chart-of-accounts root node.
                oRootNodeTb.Nodes.Add(dMNNewNode)
                ' The node's type is looked up from its key, which is the account id.
                ' AddInfoToNode then fills in the rest of the node's information.
                dMNNewNode.NodeType = oFinBoardHelper.GetNodeAccountType(dMNNewNode.Key)

                oFinBoardHelper.AddInfoToNode(dMNNewNode)

            Next

            ' ExpandAllType.Always expands every node, whether or not it has children.
            TREE_COA.ExpandAll(UltraWinTree.ExpandAllType.Always)

        Catch ex As Exception
            MsgBox("Error while building the Chart of Accounts Tree..." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

End Class
