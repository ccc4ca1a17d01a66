' Event handlers that connect the part-tracing form's controls to its tracing routines. On load,
' the handlers set up the dataset, the forward tree, the export grid and the filter panels.
' Pressing Enter in the part box fills the trace combo. Changing the part or the trace clears
' loaded data, and tree nodes get their children only when first expanded. Activating a node
' copies its cells into the detail boxes, with colour coding. Changes to the backward inputs clear
' the backward tree user control. The direction option switches filter panels and tabs, and user
' settings are saved there and on close.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.SupportDialogs.FilterUIProvider
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree
Imports BMSCOMMONHELPERCOMMS.BMSGENERALCLASS
Imports BMSCOMMONHELPERCOMMS.BMSDBCLASS
Imports BMSCOMMONHELPERCOMMS.TORSATRAGeneralSharedCLASS
Imports BMSCOMMONSHARED
Imports BMSCOMMON
Imports BMSBUSINESSLOGIC
Imports BMSFINHELPERCOMMON

Partial Public Class FTraceTree
    Inherits System.Windows.Forms.Form

    Public WithEvents TREE_FORWARD As ClsMyTree

    ''' <summary>
    ''' Everything runs inside one Try, so an exception skips all later setup steps and only shows a
    ''' message box.
    ''' </summary>
    Private Sub FPartTracing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Makes DataTable string comparisons ignore case. Constraint enforcement is also
            ' switched off below, so rows load without key or relation checks.
            DsPartTracing.CaseSensitive = False
            Me.WindowState = FormWindowState.Maximized
            TREE_FORWARD.Override.ShowExpansionIndicator = CType(4, Infragistics.Win.UltraWinTree.ShowExpansionIndicator)
            ' When the application is not network deployed, the part and backward document boxes
            ' get fixed values. Setting TB_PART.Text also raises its ValueChanged handler, which
            ' clears the data and the trace list.
            If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed = False Then
                TB_PART.Text = "MMT-1996-KPD"
                TB_DOC_ID_BACKWARD_TREE.Text = "40060"
            End If
            DsPartTracing.EnforceConstraints = False

            Me.DGV_EXPORT_TREE.DisplayLayout.Override.FilterUIProvider = Me.UltraGridFilterUIProvider1
            ' Uses the same check-box-to-view-style mapping as
            ' CHK_SHOW_COL_FORW_TREE_CheckedChanged, so the start-up state matches later toggles.
            If CHK_SHOW_COL_FORW_TREE.Checked Then
                TREE_FORWARD.ViewStyle = CType(2, Infragistics.Win.UltraWinTree.ViewStyle)
            Else
                TREE_FORWARD.ViewStyle = CType(0, Infragistics.Win.UltraWinTree.ViewStyle)
            End If


            DGV_EXPORT_TREE.DisplayLayout.Override.RowSelectorNumberStyle = CType(4, RowSelectorNumberStyle)
            DGV_EXPORT_TREE.DisplayLayout.Override.RowSelectors = DefaultableBoolean.True

            ' Both panels sit at the same spot, so only the visibility and z-order set in
            ' OP_FORWARD_OR_BACKWARD_ValueChanged decide which one shows.
            PANEL_FORW_FILTERS.Location = New Point(140, 40)
            PANEL_BCKW_FILTERS.Location = New Point(140, 40)

            ' Selecting the first database name raises CMBO_DATABASES.ValueChanged, which calls
            ' STARTING. An empty array throws here and ends the load setup through the Catch.
            CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
            ENABLE_DISSABLE_BUTTOMS()
            Me.BtnCreateDocPackage.Enabled = MODULE_11_ACTIVE
            Me.TREE_FORWARD.ApplyDefaultPropertiesAndBehaviour()
        Catch ex As Exception
            MsgBox("Error while opening Part Trace Tree" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Persists user settings whenever the form closes.
    ''' </summary>
    Private Sub FPartTracing_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.MySettings.Default.Save()
    End Sub
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        STARTING()
    End Sub

    ''' <summary>
    ''' Each row's appearance is read from its oAppearance cell. TryCast yields Nothing when that
    ''' cell holds something other than an Appearance.
    ''' </summary>
    Private Sub DGV_EXPORT_TREE_InitializeRow(sender As Object, e As InitializeRowEventArgs)
        Try
            e.Row.Appearance = TryCast(e.Row.Cells("oAppearance").Value, Infragistics.Win.Appearance)
        Catch ex As Exception
            MsgBox("Error while adding row to table" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub
    Private Sub DGV_EXPORT_TREE_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_EXPORT_TREE.AfterRowFilterChanged
        ' Counts only rows that pass the current filter and are not group-by rows.
        Me.LBL_DGV_EXPORT_TREE_ROWS.Text = "Total rows number :" & Me.DGV_EXPORT_TREE.Rows.FilteredInNonGroupByRowCount
        Me.LBL_DGV_EXPORT_TREE_ROWS.Refresh()
    End Sub
    ''' <summary>
    ''' A new part makes the loaded tree data and trace list stale. Pressing Enter in TB_PART fills
    ''' the list again.
    ''' </summary>
    Private Sub TB_PART_ValueChanged(sender As Object, e As EventArgs) Handles TB_PART.ValueChanged
        CLEAR_DATA()
        Me.CMBO_TRACE.Items.Clear()
    End Sub
    ''' <summary>
    ''' Copies the activated node's cells into the detail boxes. Errors are swallowed, so the boxes
    ''' may be left partly updated.
    ''' </summary>
    Private Sub TREE_PART_TRACING_AfterActivate(sender As Object, e As NodeEventArgs) Handles TREE_FORWARD.AfterActivate
        Try
            TB_PART1.Text = e.TreeNode.Cells.Item("PART_ID").Value & " - " & CellText(e.TreeNode.Cells.Item("oPartDescription").Value)

            TB_DATE.Text = CellText(e.TreeNode.Cells.Item("oDATE").Value)
            TB_TRACE.Text = e.TreeNode.Cells.Item("TRACE_ID").Value
            TB_QTY.Text = CellText(e.TreeNode.Cells.Item("oQty").Value)
            TB_TRX_DESC.Text = e.TreeNode.Cells.Item("oTrx_Description").Value
            TB_PART_PROD_CODE.Text = e.TreeNode.Cells.Item("PRODUCT_CODE").Value
            ' ToUpper makes the match case-insensitive, so "development" is highlighted as well.
            If TB_PART_PROD_CODE.Text.ToUpper = "DEVELOPMENT" Then
                TB_PART_PROD_CODE.Appearance.BackColor = Color.OrangeRed
            Else
                TB_PART_PROD_CODE.Appearance.BackColor = Color.Transparent
            End If

            TB_WO_STATUS.Text = e.TreeNode.Cells.Item("oWO_STATUS").Value
            ' The status codes X, R and F each get their own colour; any other value, including
            ' empty, gets a transparent background.
            Select Case TB_WO_STATUS.Text
                Case "X"
                    TB_WO_STATUS.Appearance.BackColor = Color.OrangeRed
                Case "R"
                    TB_WO_STATUS.Appearance.BackColor = Color.LightGreen
                Case "F"
                    TB_WO_STATUS.Appearance.BackColor = Color.LightBlue
                Case Else
                    TB_WO_STATUS.Appearance.BackColor = Color.Transparent
            End Select
            ' Passes the node's part id to CHECK_ECN after the details are shown.
            CHECK_ECN(e.TreeNode.Cells.Item("PART_ID").Value)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for Nothing or DBNull so optional cells never fail the conversion; any other
    ''' value goes through CStr.
    ''' </summary>
    Private Function CellText(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
    Private Sub TB_PART_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_PART.KeyPress
        Try
            ' Character code 13 is Enter. Setting Handled stops the text box from processing the
            ' key any further.
            If Asc(e.KeyChar) = 13 Then
                FIND_TRACES_FOR_PART_FOR_TRACE_COMBO()
                e.Handled = True
            End If

        Catch ex As Exception
            MsgBox("Error while finding traces" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' A different trace invalidates the built tree, so both the nodes and the dataset rows are
    ''' dropped.
    ''' </summary>
    Private Sub CMBO_TRACE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_TRACE.ValueChanged
        Me.TREE_FORWARD.Nodes.Clear()
        Me.DsPartTracing.Clear()
    End Sub
    ''' <summary>
    ''' Builds children lazily: MAIN_TREE_BUILDER_ROUTINE runs only while a node has no children.
    ''' Once filled, later expansions reuse the existing nodes.
    ''' </summary>
    Private Sub TREE_BeforeExpand(sender As Object, e As CancelableNodeEventArgs) Handles TREE_FORWARD.BeforeExpand
        If e.TreeNode.Nodes.Count <= 0 Then

            MAIN_TREE_BUILDER_ROUTINE(e.TreeNode)
        End If
    End Sub

    Private Sub CHK_SHOW_COL_FORW_TREE_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SHOW_COL_FORW_TREE.CheckedChanged
        If CHK_SHOW_COL_FORW_TREE.Checked Then
            TREE_FORWARD.ViewStyle = CType(2, Infragistics.Win.UltraWinTree.ViewStyle)
        Else
            TREE_FORWARD.ViewStyle = CType(0, Infragistics.Win.UltraWinTree.ViewStyle)
        End If
    End Sub

    ''' <summary>
    ''' Shared by the document ID and lot/line boxes. The tab count check avoids a lookup by key
    ''' before any tabs exist.
    ''' </summary>
    Private Sub TB_DOC_ID_BACKWARD_TREE_ValueChanged(sender As Object, e As EventArgs) Handles TB_DOC_ID_BACKWARD_TREE.ValueChanged, TB_LOT_OR_LINE_BACKWARD_TREE.ValueChanged
        If Not UltraTabControl1.Tabs.Count = 0 Then
            If Not IsNothing(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree")) Then
                TryCast(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree"), UC_BackwardTree).CLEAR_ALL()
            End If
        End If

    End Sub
    Private Sub OP_DOC_TYPE_BACKWARD_TREE_ValueChanged(sender As Object, e As EventArgs) Handles OP_DOC_TYPE_BACKWARD_TREE.ValueChanged
        If Not UltraTabControl1.Tabs.Count = 0 Then
            If Not IsNothing(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree")) Then
                TryCast(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree"), UC_BackwardTree).CLEAR_ALL()
            End If
            ' For "CO" the second box is a line number and defaults to 1; otherwise it is a lot id
            ' set to "%". Setting this text raises its ValueChanged handler, which clears the
            ' backward control again.
            If OP_DOC_TYPE_BACKWARD_TREE.Value = "CO" Then
                LBL_LOT_LN.Text = "Ln:"
                TB_LOT_OR_LINE_BACKWARD_TREE.Text = 1
            Else

                LBL_LOT_LN.Text = "Lot Id:"
                TB_LOT_OR_LINE_BACKWARD_TREE.Text = "%"
            End If
        End If

    End Sub

    ''' <summary>
    ''' A value of "F" shows the forward filters and tab; any other value shows the backward ones.
    ''' Settings are saved after every switch.
    ''' </summary>
    Private Sub OP_FORWARD_OR_BACKWARD_ValueChanged(sender As Object, e As EventArgs) Handles OP_FORWARD_OR_BACKWARD.ValueChanged
        If OP_FORWARD_OR_BACKWARD.Value = "F" Then

            Me.PANEL_FORW_FILTERS.Visible = True
            Me.PANEL_FORW_FILTERS.BringToFront()
            Me.PANEL_BCKW_FILTERS.Visible = False
            Me.PANEL_BCKW_FILTERS.SendToBack()
            If Me.UltraTabControl1.Tabs.Count > 0 Then
                Me.UltraTabControl1.SelectedTab = Me.UltraTabControl1.Tabs("Tab_ForwardTree")
            End If

        Else
            Me.PANEL_FORW_FILTERS.Visible = False
            Me.PANEL_FORW_FILTERS.SendToBack()
            Me.PANEL_BCKW_FILTERS.Visible = True
            Me.PANEL_BCKW_FILTERS.BringToFront()
            If Me.UltraTabControl1.Tabs.Count > 0 Then
                Me.UltraTabControl1.SelectedTab = Me.UltraTabControl1.Tabs("Tab_BackwardTree")
            End If
        End If
        My.MySettings.Default.Save()
    End Sub


    Private Sub UltraTabControl1_ActiveTabChanged(sender As Object, e As ActiveTabChangedEventArgs) Handles UltraTabControl1.ActiveTabChanged

    End Sub


    ''' <summary>
    ''' Button enablement depends on the selected tab, so it is recalculated on each tab change.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        ENABLE_DISSABLE_BUTTOMS()
    End Sub

End Class
