' Charts one tree node at a time and handles the tree's toolbar and context-menu actions.
' RefreshChart turns a node's twelve month cells into data points with running totals, creates the
' chart through InitializeChart on first use (guarded by ChartAlreadyExist), then adds or removes
' that node's series by names derived from its key. Each column series is paired with a line
' series whose name carries an "Accumulated_" prefix, so removal finds both by name. ClearChart
' empties the series but keeps the chart, and the context-menu handlers find their target node
' from Last_Click_ContextMenu_X and Last_Click_ContextMenu_Y or from the tree's active cell.
Imports System.ServiceModel
Imports BravoBex
Imports System.Collections.ObjectModel
Imports BravoBex.FancyCharts.Common

Partial Public Class UC_CustomTree
    Inherits System.Windows.Forms.UserControl

#Region "Helper methods & functions"


    ''' <summary>
    ''' Restores each cell's appearance from its Tag, which must hold an Infragistics Appearance or
    ''' Nothing, and requires the tree to have at least one root node, since Nodes(0) is read
    ''' unguarded.
    ''' </summary>
    Private Sub ClearHighlighted()
        Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = CUSTOM_TREE.Nodes(0)

        ' The walk follows visible-node order and stops when NextVisibleNode returns Nothing after
        ' the last node.
        Do
            For Each cell In node.Cells
                cell.Appearance = CType(cell.Tag, Infragistics.Win.Appearance)
            Next
            ' Expanding before stepping makes the node's children visible, so NextVisibleNode
            ' reaches them; without it, nodes under collapsed parents would keep their highlight.
            node.ExpandAll()
            node = node.NextVisibleNode
        Loop Until IsNothing(node)
    End Sub

    ''' <summary>
    ''' Hosts the WPF chart inside the WinForms panel through an ElementHost; the x axis takes its
    ''' category labels from the collection passed here, which comes from the first node that was
    ''' charted.
    ''' </summary>
    Private Sub InitializeChart(ByVal DataPointFinBoards As ObservableCollection(Of DataPointFinBoard))
        Try
            Dim host = New System.Windows.Forms.Integration.ElementHost

            host.Name = "ElementHost1"
            Me.PanelChart.ClientArea.Controls.Add(host)
            host.Dock = DockStyle.Fill

            MyChart = New BravoBex.FancyCharts.FinBoardCharts.FinBoardDataChart()

            host.Child = Me.MyChart

            Dim newXAxis = New Infragistics.Controls.Charts.CategoryXAxis()
            ' RefreshChart looks up both axes by the names "xAxis" and "yAxis", so renaming either
            ' here leaves new series without axes.
            newXAxis.Name = "xAxis"
            newXAxis.ItemsSource = DataPointFinBoards
            ' The label template reads the PeriodStr property of each DataPointFinBoard, which
            ' holds the month column header.
            newXAxis.Label = "{PeriodStr}"

            newXAxis.Interval = 1 'Make xAxis to show all labels monthly
            MyChart.DataChart.Axes.Add(newXAxis)


            Dim newYAxis = New Infragistics.Controls.Charts.NumericYAxis()
            newYAxis.Name = "yAxis"
            newYAxis.AbbreviateLargeNumbers = True
            MyChart.DataChart.Axes.Add(newYAxis)

            MyChart.DataChart.DataContext = DataPointFinBoards

            ' Set only after every step succeeds; if an exception is shown instead, the flag stays
            ' False and the next RefreshChart call runs InitializeChart again.
            ChartAlreadyExist = True
        Catch ex As Exception
            MsgBox("Error while Adding chart " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ' When chart is initialized need to use Add/Remove instead "Add" all the time
    Private Sub RefreshChart(ByVal node As Infragistics.Win.UltraWinTree.UltraTreeNode, ByVal AddOrRemove As String)
        ' AddOrRemove is compared to exactly "ADD" and "REMOVE"; any other value only builds data
        ' points, plus the chart on first use, without changing series.
        Try
            ' Example: key "4000-10 (Sales)" becomes "Act_4000_10__Sales_", and its line companion
            ' "Accumulated_Act_4000_10__Sales_".
            Dim ActualSeriesName As String = "Act_" + ReplaceSpecialCharacters(node.Key.ToString())
            Dim PrevYearSeriesName As String = "Prev_" + ReplaceSpecialCharacters(node.Key.ToString())
            Dim BudgetSeriesName As String = "Bud_" + ReplaceSpecialCharacters(node.Key.ToString())
            Dim AccountDesc As String = CType(node.Cells("oTEXT").Value, String)
            ' Used as the title of both budget series; AccountDesc titles the actual and
            ' prior-year series.
            Dim actualTitle As String = CType(node.Cells("oTEXT").Value, String) + " Budget"

            If AddOrRemove = "REMOVE" Then
                ' Each column series is removed together with its Accumulated_ line, because the
                ' ADD branch always adds them as a pair.
                If MyChart.DataChart.Series.Contains(MyChart.DataChart.Series(ActualSeriesName)) Then
                    MyChart.DataChart.Series.Remove(MyChart.DataChart.Series(ActualSeriesName))
                    MyChart.DataChart.Series.Remove(MyChart.DataChart.Series("Accumulated_" + ActualSeriesName))
                End If

                If MyChart.DataChart.Series.Contains(MyChart.DataChart.Series(PrevYearSeriesName)) Then
                    MyChart.DataChart.Series.Remove(MyChart.DataChart.Series(PrevYearSeriesName))
                    MyChart.DataChart.Series.Remove(MyChart.DataChart.Series("Accumulated_" + PrevYearSeriesName))
                End If

                If MyChart.DataChart.Series.Contains(MyChart.DataChart.Series(BudgetSeriesName)) Then
                    MyChart.DataChart.Series.Remove(MyChart.DataChart.Series(BudgetSeriesName))
                    MyChart.DataChart.Series.Remove(MyChart.DataChart.Series("Accumulated_" + BudgetSeriesName))
                End If
            End If

            ' A fresh collection per call, so each added series binds to a snapshot of the node's
            ' cells taken at this moment.
            Dim DataPointFinBoards As ObservableCollection(Of DataPointFinBoard) = New ObservableCollection(Of DataPointFinBoard)
            Dim ActualAccumulated As Decimal = 0
            Dim PrevYearAccumulated As Decimal = 0
            Dim BudgetAccumulated As Decimal = 0

            ' Cells keyed "1" to "12" hold monthly actuals, with "PrevYear_n" and "Budget n" (with
            ' a space) as companions. Running totals: actuals 100, 50, -20 give ActualAccumulated
            ' 100, 150, 130.
            For ColumnNumber = 1 To 12
                Dim item As New DataPointFinBoard
                item.AccountDesc = CType(node.Cells("oTEXT").Value, String)
                ' The x-axis label is the month column's header text, not the cell value.
                item.PeriodStr = node.Cells(ColumnNumber.ToString()).Column.Text 'get actual month name
                item.Actual = CType(node.Cells(ColumnNumber.ToString()).Value, Decimal)

                ActualAccumulated = ActualAccumulated + item.Actual
                item.ActualAccumulated = ActualAccumulated

                ' When prior-year balances are hidden, PrevYearActual and PrevYearAccumulated keep
                ' their default values and the PrevYear_ cells are not read.
                If CUSTOM_TREE.ShowPriorYearBalances Then
                    item.PrevYearActual = CType(node.Cells("PrevYear_" + ColumnNumber.ToString()).Value, Decimal)
                    PrevYearAccumulated = PrevYearAccumulated + item.PrevYearActual
                    item.PrevYearAccumulated = PrevYearAccumulated
                End If

                ' Budget cells are read whatever ShowBudget says, so the "Budget n" columns must
                ' exist even when budgets are hidden.
                item.Budget = CType(node.Cells("Budget " + ColumnNumber.ToString()).Value, Decimal)
                BudgetAccumulated = BudgetAccumulated + item.Budget
                item.BudgetAccumulated = BudgetAccumulated

                DataPointFinBoards.Add(item)
            Next ColumnNumber

            ' The first node charted creates the chart and supplies the x-axis categories; later
            ' nodes only add series.
            If Not ChartAlreadyExist Then
                InitializeChart(DataPointFinBoards)
            End If

            ' A repeated ADD for a node already charted adds nothing, and a REMOVE call never
            ' reaches the adding code.
            If AddOrRemove = "ADD" AndAlso Not MyChart.DataChart.Series.Contains(MyChart.DataChart.Series(ActualSeriesName)) Then
                Dim ActualSeries = New Infragistics.Controls.Charts.ColumnSeries
                ActualSeries.Name = ActualSeriesName

                ActualSeries.ValueMemberPath = "Actual"
                ActualSeries.ItemsSource = DataPointFinBoards
                ActualSeries.XAxis = MyChart.DataChart.Axes("xAxis")
                ActualSeries.YAxis = MyChart.DataChart.Axes("yAxis")
                ActualSeries.Title = AccountDesc

                ActualSeries.Opacity = 0.85
                ActualSeries.MarkerType = Infragistics.Controls.Charts.MarkerType.Circle
                ActualSeries.MarkerBrush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.ForestGreen)
                ActualSeries.MarkerOutline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.ForestGreen)
                ActualSeries.ShowDefaultTooltip = True

                MyChart.DataChart.Series.Add(ActualSeries)

                ' Read back once the series is in the chart, where its automatic brush is
                ' resolved; the accumulated line and both budget series reuse it so one account's
                ' series share a color.
                Dim ActualSeriesBrush As Windows.Media.Brush = MyChart.DataChart.Series(ActualSeriesName).ActualBrush

                Dim ActualSeriesAccumulated = New Infragistics.Controls.Charts.LineSeries
                ActualSeriesAccumulated.Name = "Accumulated_" + ActualSeriesName
                ActualSeriesAccumulated.ValueMemberPath = "ActualAccumulated"
                ActualSeriesAccumulated.ItemsSource = DataPointFinBoards
                ActualSeriesAccumulated.MarkerType = Infragistics.Controls.Charts.MarkerType.Circle
                ActualSeriesAccumulated.XAxis = MyChart.DataChart.Axes("xAxis")
                ActualSeriesAccumulated.YAxis = MyChart.DataChart.Axes("yAxis")
                ActualSeriesAccumulated.Title = AccountDesc & "-Accumulated"
                ActualSeriesAccumulated.Brush = ActualSeriesBrush
                ' Thickness 3 makes the running total stand out against the monthly columns.
                ActualSeriesAccumulated.Thickness = 3

                ActualSeriesAccumulated.MarkerBrush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.ForestGreen)
                ActualSeriesAccumulated.MarkerOutline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.ForestGreen)
                ActualSeriesAccumulated.ShowDefaultTooltip = True
                MyChart.DataChart.Series.Add(ActualSeriesAccumulated)

                ' Prior-year series are added only if the flag is set at ADD time; REMOVE still
                ' finds them by name whatever the flag is later.
                If CUSTOM_TREE.ShowPriorYearBalances Then
                    Dim PrevYearSeries = New Infragistics.Controls.Charts.ColumnSeries
                    PrevYearSeries.Name = PrevYearSeriesName

                    PrevYearSeries.ValueMemberPath = "PrevYearActual"
                    PrevYearSeries.ItemsSource = DataPointFinBoards
                    PrevYearSeries.XAxis = MyChart.DataChart.Axes("xAxis")
                    PrevYearSeries.YAxis = MyChart.DataChart.Axes("yAxis")
                    PrevYearSeries.Title = AccountDesc & "-Prev-Year"
                    ' Prior-year series use fixed DarkRed instead of the account color, so all
                    ' accounts' prior years look alike.
                    PrevYearSeries.Brush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeries.Opacity = 0.7
                    PrevYearSeries.Outline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeries.MarkerType = Infragistics.Controls.Charts.MarkerType.Square
                    PrevYearSeries.MarkerBrush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeries.MarkerOutline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeries.ShowDefaultTooltip = True
                    MyChart.DataChart.Series.Add(PrevYearSeries)

                    Dim PrevYearSeriesAccumulated = New Infragistics.Controls.Charts.LineSeries
                    PrevYearSeriesAccumulated.Name = "Accumulated_" + PrevYearSeriesName
                    PrevYearSeriesAccumulated.ValueMemberPath = "PrevYearAccumulated"
                    PrevYearSeriesAccumulated.ItemsSource = DataPointFinBoards
                    PrevYearSeriesAccumulated.MarkerType = Infragistics.Controls.Charts.MarkerType.Square
                    PrevYearSeriesAccumulated.XAxis = MyChart.DataChart.Axes("xAxis")
                    PrevYearSeriesAccumulated.YAxis = MyChart.DataChart.Axes("yAxis")
                    PrevYearSeriesAccumulated.Title = AccountDesc & "-Accumulated Prev-Year"
                    PrevYearSeriesAccumulated.Brush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeriesAccumulated.Thickness = 3
                    PrevYearSeriesAccumulated.MarkerBrush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeriesAccumulated.MarkerOutline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.DarkRed)
                    PrevYearSeriesAccumulated.ShowDefaultTooltip = True
                    MyChart.DataChart.Series.Add(PrevYearSeriesAccumulated)
                End If

                ' Budget columns take the account's color at lower opacity, with blue markers to
                ' tell them from actuals.
                If CUSTOM_TREE.ShowBudget Then
                    Dim BudgetSeries = New Infragistics.Controls.Charts.ColumnSeries
                    BudgetSeries.Name = BudgetSeriesName

                    BudgetSeries.ValueMemberPath = "Budget"
                    BudgetSeries.ItemsSource = DataPointFinBoards
                    BudgetSeries.XAxis = MyChart.DataChart.Axes("xAxis")
                    BudgetSeries.YAxis = MyChart.DataChart.Axes("yAxis")

                    BudgetSeries.Title = actualTitle
                    BudgetSeries.Brush = ActualSeriesBrush
                    BudgetSeries.Opacity = 0.7
                    BudgetSeries.Outline = ActualSeriesBrush
                    BudgetSeries.MarkerType = Infragistics.Controls.Charts.MarkerType.Circle
                    BudgetSeries.MarkerBrush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
                    BudgetSeries.MarkerOutline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
                    BudgetSeries.ShowDefaultTooltip = True
                    MyChart.DataChart.Series.Add(BudgetSeries)

                    Dim BudgetSeriesAccumulated = New Infragistics.Controls.Charts.LineSeries
                    BudgetSeriesAccumulated.Name = "Accumulated_" + BudgetSeriesName
                    BudgetSeriesAccumulated.ValueMemberPath = "BudgetAccumulated"
                    BudgetSeriesAccumulated.ItemsSource = DataPointFinBoards
                    BudgetSeriesAccumulated.MarkerType = Infragistics.Controls.Charts.MarkerType.Diamond
                    BudgetSeriesAccumulated.XAxis = MyChart.DataChart.Axes("xAxis")
                    BudgetSeriesAccumulated.YAxis = MyChart.DataChart.Axes("yAxis")
                    BudgetSeriesAccumulated.Title = actualTitle & "-Accumulated"
                    BudgetSeriesAccumulated.Brush = ActualSeriesBrush
                    BudgetSeriesAccumulated.Opacity = 1
                    BudgetSeriesAccumulated.MarkerBrush = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
                    BudgetSeriesAccumulated.MarkerOutline = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
                    BudgetSeriesAccumulated.ShowDefaultTooltip = True
                    MyChart.DataChart.Series.Add(BudgetSeriesAccumulated)
                End If

                ' Called after every successful ADD, once all of the node's series are in the
                ' chart.
                MyChart.ShowAccumulatedSeries()
            End If

        Catch ex As Exception
            MsgBox("Error while Adding chart " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    'Remove all the series
    Public Sub ClearChart()
        ' Removes series only; the host, axes and ChartAlreadyExist stay as they are, so the next
        ' RefreshChart reuses the chart. Exceptions here are ignored without a message.
        Try
            If (IsNothing(MyChart)) Then Exit Sub

            ' Counting down keeps lower indexes valid while the collection shrinks.
            For idx = MyChart.DataChart.Series.Count - 1 To 0 Step -1
                MyChart.DataChart.Series.Remove(MyChart.DataChart.Series(idx))
            Next idx
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Turns six characters into underscores so node keys can serve in series names; distinct keys
    ''' such as "A-B" and "A B" map to the same name.
    ''' </summary>
    Private Function ReplaceSpecialCharacters(ByVal inputStr As String) As String
        Return inputStr.Replace("-", "_").Replace(" ", "_").Replace("(", "_").Replace(")", "_").Replace(".", "_").Replace(",", "_")
    End Function

#End Region

    Private Sub Btn_Expand_Click(sender As Object, e As EventArgs) Handles Btn_Expand.Click
        CUSTOM_TREE.ExpandAll()

    End Sub

    ''' <summary>
    ''' Collapses every node, then reopens the first root so its direct children stay visible.
    ''' </summary>
    Private Sub Btn_Collapse_to_Root_Click(sender As Object, e As EventArgs) Handles Btn_Collapse_to_Root.Click
        CUSTOM_TREE.CollapseAll()
        CUSTOM_TREE.Nodes(0).Expanded = True
    End Sub

    Private Sub BtnFindText_Click_1(sender As Object, e As EventArgs) Handles BtnFindText.Click
        FindText()
    End Sub

    Private Sub TbFind_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TbFind.KeyPress
        ' Character 13 is the Enter key; setting Handled stops the text box from processing it
        ' further.
        If Asc(e.KeyChar) = 13 Then
            FindText()
            e.Handled = True
        End If
    End Sub

    Private Sub BtnClearHighlight_Click(sender As Object, e As EventArgs) Handles BtnClearHighlight.Click
        ClearHighlighted()
    End Sub

    Private Sub BtnResetLayout_Click(sender As Object, e As EventArgs) Handles BtnResetLayout.Click
        ' Saving comes after the resize, so the stored layout holds the recalculated column
        ' widths.
        TreeColumnsOrganizer.ResetTreeColumnsPositions(CUSTOM_TREE)
        CUSTOM_TREE.ResizeAllTreeColumns()
        TreeColumnsOrganizer.SaveTreeColumnPositions(CUSTOM_TREE)
    End Sub

    Private Sub COLLAPSE_SELECTED_Click(sender As Object, e As EventArgs) Handles COLLAPSE_SELECTED.Click
        Try
            ' TryCast yields Nothing when the menu was opened on another control; EXPAND_SELECTED
            ' compares the type name before casting instead.
            Dim tree As MyTree = TryCast(ContextMenuStrip1.SourceControl, MyTree)
            ' Uses the point stored when the menu was opened, not the current mouse position, so
            ' the node under the right-click is collapsed.
            Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = tree.GetNodeFromPoint(New Point(Last_Click_ContextMenu_X, Last_Click_ContextMenu_Y))

            If (Not node Is Nothing) Then
                node.CollapseAll()
            End If
        Catch ex As Exception
            MsgBox("Error while collapsing node" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub EXPAND_SELECTED_Click(sender As Object, e As EventArgs) Handles EXPAND_SELECTED.Click
        Try
            ' The comparison uses the full type name with its namespace, so renaming the namespace
            ' or class makes this handler do nothing without an error.
            If (ContextMenuStrip1.SourceControl.GetType.ToString = "ZenneTec.MyTree") Then
                Dim tree As MyTree = TryCast(ContextMenuStrip1.SourceControl, MyTree)
                Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = tree.GetNodeFromPoint(New Point(Last_Click_ContextMenu_X, Last_Click_ContextMenu_Y))

                If Not node Is Nothing Then
                    node.ExpandAll()
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while expanding node" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub CopyValue_Click(sender As Object, e As EventArgs) Handles CopyValue.Click
        Try
            Dim tree As MyTree = TryCast(ContextMenuStrip1.SourceControl, MyTree)
            ' Acts on the tree's active cell rather than the right-clicked point, so the value
            ' copied is that of the last activated cell.
            Dim cell As Infragistics.Win.UltraWinTree.UltraTreeNodeCell = tree.ActiveCell

            If (Not IsNothing(cell)) Then
                Clipboard.SetText(CStr(cell.Value))
                ' After copying, the cell is put into edit mode.
                cell.BeginEdit()
            End If
        Catch ex As Exception
            MsgBox("Error while copying value" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub OpenInVisual_Click(sender As Object, e As EventArgs) Handles OpenInVisual.Click
        Try
            ' Uses the active cell's node key, not its value, as the argument passed on with
            ' "VFGLAWIN".
            Dim tree As MyTree = TryCast(ContextMenuStrip1.SourceControl, MyTree)
            Dim cell As Infragistics.Win.UltraWinTree.UltraTreeNodeCell = tree.ActiveCell

            If (Not IsNothing(cell)) Then
                'MODULE1
                OPEN_VISUAL_FOR_FINBOARD_TREE("VFGLAWIN", CType(cell.Node.Key, String))
            End If
        Catch ex As Exception
            MsgBox("Error while trying to open Visual" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
