' Handles the user control's events for a tree of financial report rows. Each mouse handler
' hit-tests the pointer position to find the tree cell under it. A single click toggles a chart
' cell, a double click opens drill-down details for a period or year-to-date column, and a
' right-button press activates the cell before the context menu opens. Settings are saved when the
' handle is destroyed or the hide-details box changes, and column positions are saved after a
' move. REFRESH_REPORT_INFO writes a one-line summary of the report to a label. FindText
' highlights matching cells, first storing each cell's appearance in its Tag so cells that do not
' match can be restored.
Imports System.Windows.Forms.VisualStyles
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Partial Public Class UC_CustomTree
    Inherits System.Windows.Forms.UserControl

#Region "User Control Events"

    Private Sub UC_CustomTree_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Saves application settings once the control's window handle is torn down, so changes made
    ''' while the control was open are written out.
    ''' </summary>
    Private Sub UC_CustomTree_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Saves settings first, then creates a new FinBoardHelper on every change and passes it the
    ''' tree and the new checked state.
    ''' </summary>
    Private Sub CHC_HIDE_LOWER_LEVEL_DETAILS_CheckedChanged(sender As Object, e As EventArgs) Handles CHC_HIDE_LOWER_LEVEL_DETAILS.CheckedChanged
        My.Settings.Save()
        oFinBoardHelper = New FinBoardHelper()
        oFinBoardHelper.HIDE_LOWER_LEVEL_DETAILS(CUSTOM_TREE, CHC_HIDE_LOWER_LEVEL_DETAILS.Checked)
    End Sub

    ''' <summary>
    ''' Any cell outside the oTEXT column leaves edit mode as soon as it enters it, so only the text
    ''' column stays editable.
    ''' </summary>
    Private Sub CUSTOM_TREE_AfterCellEnterEditMode(sender As Object, e As AfterCellEnterEditModeEventArgs) Handles CUSTOM_TREE.AfterCellEnterEditMode
        If (e.Cell.Key <> "oTEXT") Then
            e.Cell.EndEdit(True)
        End If
    End Sub

    ''' <summary>
    ''' Only columns keyed "1" through "12" or "YTD" react. They react only when the cell's
    ''' Appearance equals App_DrillDown, which the code treats as marking a posting-level account.
    ''' </summary>
    Private Sub CUSTOM_TREE_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles CUSTOM_TREE.MouseDoubleClick
        Try
            Dim oTree = DirectCast(sender, UltraTree)
            Dim point = New Point(e.X, e.Y)
            Dim uiElement = oTree.UIElement.ElementFromPoint(point)
            If uiElement IsNot Nothing Then
                Dim cell As UltraTreeNodeCell = TryCast(uiElement.GetContext(GetType(UltraTreeNodeCell)), UltraTreeNodeCell)
                If cell IsNot Nothing Then
                    Dim c As UltraTreeNodeColumn = cell.Column
                    Dim period As String = c.Key
                    Select Case (period)
                        Case "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"
                            If cell.Appearance.Equals(App_DrillDown) Then
                                ' For a single period, the column key serves as both the period
                                ' and the cut-off month, and year-to-date is off. For example,
                                ' double-clicking column "3" queries period 3 with cut-off 3.
                                Dim form = New FDrillDownDetails() With {.oCSTRING_DRILL_DOWN_DETAILS = oCONEXSTRING_SYSADM_FB, .oENTITY_ID = CUSTOM_TREE.EntityId, .oCURRENCY_ID = CUSTOM_TREE.CurrencyId, .oACCT_YEAR = CUSTOM_TREE.Year, .oACCT_PERIOD = c.Key, .oACCOUNT_ID = cell.Node.Key, .oACCOUNT_ID_STRING = cell.Node.Cells("oTEXT").Value.ToString(), .oACCT_PERIOD_STRING = cell.Column.Text, .oRUN_FOR_YTD = False}
                                form.oCUT_OFF_MONTH = form.oACCT_PERIOD
                                form.SelectedSitesForInClauseSql = CUSTOM_TREE.SelectedSitesStringForInClauseSql
                                form.ShowDialog()
                            Else
                                MsgBox("Drill-down is only available for posting-level accounts", MsgBoxStyle.Information, "TELVENEX")
                            End If
                        Case "YTD"
                            If cell.Appearance.Equals(App_DrillDown) Then
                                ' Year-to-date runs from period 1 to the tree's CutOffMonth. The
                                ' period labels come from the header of column "1" and of the
                                ' column whose key is the cut-off number; with cut-off 6, the "6"
                                ' column's header is used.
                                Dim form = New FDrillDownDetails() With {.oCSTRING_DRILL_DOWN_DETAILS = oCONEXSTRING_SYSADM_FB, .oENTITY_ID = CUSTOM_TREE.EntityId, .oCURRENCY_ID = CUSTOM_TREE.CurrencyId, .oACCT_YEAR = CUSTOM_TREE.Year, .oACCT_PERIOD = 1, .oACCOUNT_ID = cell.Node.Key, .oACCOUNT_ID_STRING = cell.Node.Cells("oTEXT").Value.ToString(), .oACCT_PERIOD_STRING = cell.Node.Cells("1").Column.Text, .oRUN_FOR_YTD = True, .oCUT_OFF_MONTH = CUSTOM_TREE.CutOffMonth, .oCUT_OFF_MONTH_STRING = cell.Node.Cells(CUSTOM_TREE.CutOffMonth.ToString()).Column.Text, .SelectedSitesForInClauseSql = CUSTOM_TREE.SelectedSitesStringForInClauseSql}
                                form.ShowDialog()
                            Else
                                MsgBox("Drill-down is only available for posting-level accounts", MsgBoxStyle.Information, "TELVENEX")
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            ' Any exception from the hit test, from building the dialog's values or from the
            ' dialog itself ends here, and its message is appended to the text shown.
            MsgBox("It seems that the hyperlink to Visual is not enabled. Please request assistance by sending an email to support@helpdesk.example" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' A click on a CHART cell flips its boolean value, then calls RefreshChart with the node and
    ''' ADD or REMOVE to match the new value.
    ''' </summary>
    Private Sub CUSTOM_TREE_MouseClick(sender As Object, e As MouseEventArgs) Handles CUSTOM_TREE.MouseClick
        Dim oTree = DirectCast(sender, UltraTree)
        Dim point = New Point(e.X, e.Y)
        Dim uiElement = oTree.UIElement.ElementFromPoint(point)
        If uiElement IsNot Nothing Then
            Dim cell As UltraTreeNodeCell = TryCast(uiElement.GetContext(GetType(UltraTreeNodeCell)), UltraTreeNodeCell)
            If cell IsNot Nothing Then
                Select Case (cell.Column.Key)
                    Case "CHART"
                        cell.Value = Not cell.Value
                        If cell.Value = True Then
                            RefreshChart(cell.Node, "ADD")
                        Else
                            RefreshChart(cell.Node, "REMOVE")
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a right-button press, stores the pointer position as Short values and activates the cell
    ''' under it, so the context menu that opens next finds an active node.
    ''' </summary>
    Private Sub CUSTOM_TREE_MouseDown(sender As Object, e As MouseEventArgs) Handles CUSTOM_TREE.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Last_Click_ContextMenu_X = CShort(e.X)
            Last_Click_ContextMenu_Y = CShort(e.Y)
            Dim oTree = DirectCast(sender, UltraTree)
            Dim point = New Point(e.X, e.Y)
            Dim uiElement = oTree.UIElement.ElementFromPoint(point)
            If uiElement IsNot Nothing Then
                Dim cell As UltraTreeNodeCell = TryCast(uiElement.GetContext(GetType(UltraTreeNodeCell)), UltraTreeNodeCell)
                If cell IsNot Nothing Then
                    cell.Activate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels the menu when the source tree has no active node. If the source is not a MyTree, the
    ''' member access throws, and the empty catch lets the menu open.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            If TryCast(ContextMenuStrip1.SourceControl, MyTree).ActiveNode Is Nothing Then e.Cancel = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Persists the new column order after each column move.
    ''' </summary>
    Private Sub CUSTOM_TREE_AfterColumnMoved(sender As Object, e As AfterColumnMovedEventArgs) Handles CUSTOM_TREE.AfterColumnMoved
        TreeColumnsOrganizer.SaveTreeColumnPositions(CUSTOM_TREE)
    End Sub

#End Region

    ''' <summary>
    ''' Produces text such as "Report Type: Trial Balance  -  Consolidated with X  - Sites: A,B".
    ''' Quotes are stripped from the SQL site list, so "'A','B'" becomes "A,B". An unknown tree type
    ''' leaves the type name blank. Errors are swallowed, so the label keeps its previous text.
    ''' </summary>
    Sub REFRESH_REPORT_INFO()
        Try
            Dim rep As String = ""
            Select Case CUSTOM_TREE.TreeType
                Case MyTree.TreeTypeEnum.BalanceSheetTree
                    rep = "Balance Sheet"
                Case MyTree.TreeTypeEnum.IncomeStatementTree
                    rep = "Income Statement"
                Case MyTree.TreeTypeEnum.TrialBalanceTree
                    rep = "Trial Balance"
            End Select
            Dim currentProperties As String = "Report Type: " & rep
            If CUSTOM_TREE.EnableVisualConsolidation Or CUSTOM_TREE.EnableExcelConsolidation Then
                currentProperties = currentProperties & "  -  Consolidated with " & CUSTOM_TREE.MappedDatabaseFriendlyName
            End If
            If CUSTOM_TREE.EnableVerticalAnalysis Then
                ' The base account is added only when vertical analysis is on and a description
                ' exists.
                If CUSTOM_TREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc <> "" Then
                    currentProperties = currentProperties & "  -  Vertical Analysis Base Acc: " & CUSTOM_TREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc
                End If
            End If
            If CUSTOM_TREE.SelectedSitesStringForInClauseSql <> "" Then
                currentProperties = currentProperties & "  - Sites: " & CUSTOM_TREE.SelectedSitesStringForInClauseSql.Replace("'", "")
            End If
            LBL_REPORT_INFO.Text = currentProperties
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FindText()
        Try
            Dim node As UltraTreeNode = CUSTOM_TREE.Nodes(0)
            ' The first search walks every visible node, expanding each so its children become
            ' reachable through NextVisibleNode, and saves each cell's Appearance in its Tag. The
            ' flag keeps later searches from overwriting those saved originals with highlight
            ' appearances.
            If Not BackgroundColorCaptured Then
                Do
                    For Each cell As UltraTreeNodeCell In node.Cells
                        cell.Tag = cell.Appearance
                    Next
                    node.ExpandAll()
                    node = node.NextVisibleNode
                Loop Until IsNothing(node)
                BackgroundColorCaptured = True
            End If
            Dim search_for_text As String
            If String.IsNullOrEmpty(TbFind.Text) Then
                ' When the editor text is Nothing or empty, a fixed placeholder is searched instead.
                search_for_text = "~~"
            Else
                ' Both the search text and each cell's text are upper-cased, so matching ignores
                ' case.
                search_for_text = TbFind.Text.ToUpper
            End If
            Dim counter As Integer = 0
            node = CUSTOM_TREE.Nodes(0)
            Do
                For Each cell As UltraTreeNodeCell In node.Cells
                    ' A matching cell is activated and highlighted, so the last match ends up as
                    ' the active cell. Other cells get back the appearance saved in Tag. The
                    ' counter counts cells, not nodes.
                    If Not IsNothing(cell.Text) AndAlso cell.Text.ToString.ToUpper.Contains(search_for_text) Then
                        cell.Activate()
                        cell.Appearance = App_Highlighted
                        counter = counter + 1
                    Else
                        cell.Appearance = cell.Tag
                    End If
                Next
                node.ExpandAll()
                node = node.NextVisibleNode
            Loop Until IsNothing(node)
            ' Reports the number of matching cells, including zero.
            MsgBox(counter & " matches found.", MsgBoxStyle.Information, "TELVENEX")
        Catch ex As Exception
            MsgBox("Error while finding text " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

End Class
