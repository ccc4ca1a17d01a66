' Hosts a pivot grid with a field selector and an optional chart, and turns a DataTable into an
' in-memory OLAP cube. BuildDataSourceFromDataTable must run first. It generates a runtime type
' with one property per column and fills a typed list from the rows. It then describes measures
' and dimensions in cube metadata and hands one FlatDataSource to both the grid and the selector.
' Later handlers all read that shared source through XamPivotGrid1: checkboxes toggle totals,
' layout and the chart, the combo box swaps a measure aggregator, and buttons pivot or expand and
' collapse the hierarchies. Cell and series events restyle negative profit cells and pick line or
' column series.
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Infragistics
Imports Infragistics.Olap
Imports Infragistics.Olap.FlatData
Imports Infragistics.Controls.Grids
Imports Infragistics.Controls.Charts


''' <summary>
''' Interaction logic for UC_Pivot.xaml
''' </summary>
Partial Public Class UC_Pivot
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Toggle state for ExpandCollapseAllColumnsAndRows. It starts False, so the first call expands
    ''' every level, and each call flips it afterwards.
    ''' </summary>
    Dim oAllColumnsAndRowsExpanded As Boolean = False

    ''' <summary>
    ''' Shared across all instances and set in UserControl_Loaded, so it points at the grid of
    ''' whichever instance loaded most recently.
    ''' </summary>
    Public Shared pivotGridReference As XamPivotGrid
    Public Shared rowMaxValue As Decimal = 0
''' <summary>
''' Reset to zero when chart series generation starts and raised by one for each series built in
''' OlapXAxis_SeriesCreating.
''' </summary>
Private seriesIndex As Integer
    ''' <summary>
    ''' Publishes the grid through the shared field and attaches the cell and sort handlers in code
    ''' rather than with Handles clauses.
    ''' </summary>
    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Try
            pivotGridReference = XamPivotGrid1
            AddHandler XamPivotGrid1.CellControlAttached, AddressOf XamPivotGrid1_CellControlAttached
            AddHandler XamPivotGrid1.ColumnSorted, AddressOf XamPivotGrid1_ColumnSorted
        Catch ex As Exception
            MsgBox("Error while loading the pivot view " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub
    ''' <summary>
    ''' Persists the application settings whenever the control leaves the visual tree.
    ''' </summary>
    Private Sub UC_Pivot_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        My.Settings.Save()
    End Sub

    Private Sub XamPivotGrid1_ColumnSorted(sender As Object, e As PivotSortedColumnEventArgs)

    End Sub
    ''' <summary>
    ''' Runs each time the grid attaches a cell control. Total rows and columns get their visibility
    ''' from the checkboxes here, so the checkbox state also holds for cells created after a
    ''' re-layout or a data change. GP cells holding a negative value get the negativeCellValue
    ''' style from the control's resources.
    ''' </summary>
    Private Sub XamPivotGrid1_CellControlAttached(sender As Object, e As PivotCellControlAttachedEventArgs)
        Try

            ' Positions of this cell's column and row in the grid's data collections. They are
            ' used below to find the matching raw result cell at (row, column).
            Dim dataColumnIndex As Integer = XamPivotGrid1.DataColumns.IndexOf(e.Cell.DataColumn)
            Dim dataRowIndex As Integer = XamPivotGrid1.DataRows.IndexOf(e.Cell.DataRow)
            Dim cell As PivotDataColumn = e.Cell.DataColumn
            Dim row As PivotDataRow = e.Cell.DataRow
            If cell.IsTotal Then
                cell.IsVisible = CHK_SHOW_COLUMNS_TOTAL.IsChecked
            End If
            If row.IsTotal Then
                row.IsVisible = CHK_SHOW_ROWS_TOTAL.IsChecked
            End If
            ' The Result is Nothing until the data source has produced a result, so no styling is
            ' attempted before then.
            If Not IsNothing(XamPivotGrid1.DataSource.Result) Then
                ' Matches on the header text the grid shows, so renaming the GP measure or the "GP
                ' %" display name set in BuildDataSourceFromDataTable stops this styling.
                If e.Cell.DataColumn.HeaderText = "GP" Or e.Cell.DataColumn.HeaderText = "GP %" Then
                    Dim cellValue = XamPivotGrid1.DataSource.Result.Cells.Item(dataRowIndex, dataColumnIndex)
                    If Not IsNothing(cellValue) Then

                        ' Blank values are skipped so that Double.Parse never sees an empty
                        ' string. A non-numeric text would throw and land in the Catch, which
                        ' shows a message box.
                        If Not cellValue.Value.ToString = String.Empty Then
                            ' Parses with the current culture. For example, "-150.25" is below
                            ' zero and gets the negative style, while "0" and "12.5" keep the
                            ' default style.
                            If Double.Parse(cellValue.Value.ToString) < 0 Then

                                e.Cell.Style = TryCast(Resources("negativeCellValue"), Style)
                            End If
                            ' Set for every non-empty GP cell, negative or not, to mark that this
                            ' handler touched the cell.
                            e.IsDirty = True
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox("Error while refreshing pivot view " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Attached to the data source at the end of BuildDataSourceFromDataTable. Only "Processing"
    ''' changes matter: the busy indicator is shown while IsBusy is True and collapsed otherwise.
    ''' Any exception here is swallowed, so the indicator simply keeps its last state.
    ''' </summary>
    Private Sub DataSource_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Try
            If e.PropertyName = "Processing" Then

                If XamPivotGrid1.DataSource.IsBusy Then
                    isBusyIndicator.Visibility = System.Windows.Visibility.Visible
                Else
                    isBusyIndicator.Visibility = System.Windows.Visibility.Collapsed
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The Nothing check lets this handler do nothing if the checkbox event fires before the grid
    ''' field is assigned.
    ''' </summary>
    Private Sub CHK_COMPACT_LAYOUT_OnChecked(sender As Object, e As RoutedEventArgs)
        If Not IsNothing(XamPivotGrid1) Then XamPivotGrid1.AllowSuperCompactLayout = CHK_COMPACT_LAYOUT.IsChecked
    End Sub

    ''' <summary>
    ''' Applies the checkbox to the total rows that exist now. ArrangeLayout then re-lays out the
    ''' grid so the change shows at once. Rows created later get the same value from
    ''' XamPivotGrid1_CellControlAttached.
    ''' </summary>
    Private Sub CHK_SHOW_ROWS_TOTAL_OnChecked(sender As Object, e As RoutedEventArgs)
        If Not IsNothing(XamPivotGrid1) Then
            For Each row As PivotDataRow In XamPivotGrid1.DataRows
                If row.IsTotal Then row.IsVisible = CHK_SHOW_ROWS_TOTAL.IsChecked
            Next
            XamPivotGrid1.ArrangeLayout()
        End If
    End Sub
    ''' <summary>
    ''' The column counterpart of the row-total handler: it sets visibility on existing total
    ''' columns, then forces a re-layout.
    ''' </summary>
    Private Sub CHK_SHOW_COLUMNS_TOTAL_OnChecked(sender As Object, e As RoutedEventArgs)
        If Not IsNothing(XamPivotGrid1) Then
            For Each col As PivotDataColumn In XamPivotGrid1.DataColumns
                If col.IsTotal Then col.IsVisible = CHK_SHOW_COLUMNS_TOTAL.IsChecked
            Next
            XamPivotGrid1.ArrangeLayout()
        End If
    End Sub
    ''' <summary>
    ''' One checkbox drives both axes, so parent totals move in front of or behind their children on
    ''' columns and rows together.
    ''' </summary>
    Private Sub CHK_TOTAL_BEFORE_CONTENTS_OnChecked(sender As Object, e As RoutedEventArgs)
        XamPivotGrid1.ParentInFrontForColumns = CHK_TOTAL_BEFORE_CONTENTS.IsChecked
        XamPivotGrid1.ParentInFrontForRows = CHK_TOTAL_BEFORE_CONTENTS.IsChecked
    End Sub
    ''' <summary>
    ''' Bound to both Checked and Unchecked, so HIDE_SHOW_CHART reads the checkbox state itself
    ''' instead of relying on which event fired.
    ''' </summary>
    Private Sub CHK_SHOW_CHART_Checked(sender As Object, e As RoutedEventArgs) _
        Handles CHK_SHOW_CHART.Checked, CHK_SHOW_CHART.Unchecked
        HIDE_SHOW_CHART()
    End Sub


    ''' <summary>
    ''' Builds the cube from a DataTable and makes it the source of the grid and the selector. The
    ''' table passed in is changed: the listed helper columns are removed from the caller's own
    ''' table. oCubeName becomes the name of the generated row type. Every failure is reported in a
    ''' message box, and the grid keeps its previous source.
    ''' </summary>
    Sub BuildDataSourceFromDataTable(InputTable As DataTable, oCubeName As String)
        Try

            ' Columns.Item(name) returns Nothing when the column is absent, so each removal only
            ' happens if that column exists. The removed columns never become properties,
            ' dimensions or measures.
            If Not IsNothing(InputTable.Columns.Item("CURRENCY_ID")) Then InputTable.Columns.Remove("CURRENCY_ID")
            If Not IsNothing(InputTable.Columns.Item("CUST_ORDER_LINE_NO")) Then InputTable.Columns.Remove("CUST_ORDER_LINE_NO")
            If Not IsNothing(InputTable.Columns.Item("CUST_ORDER_LINE_ROWID")) Then InputTable.Columns.Remove("CUST_ORDER_LINE_ROWID")
            If Not IsNothing(InputTable.Columns.Item("GP_PERCENT")) Then InputTable.Columns.Remove("GP_PERCENT")

            ' The dynamic type gets one property per remaining column. Each property is named
            ' through FIELD_NAMES_MAKER and typed with the column's DataType, so "SALES_AMOUNT" of
            ' type Decimal becomes a Decimal property called "Sales Amount".
            Dim builder As New Olap.DynamicTypeBuilder()
            builder.DynamicAssemblyName = "MyAssembly"
            builder.DynamicTypeName = oCubeName
            Dim propertiesInfo As IList(Of DynamicTypePropertyInfo) = New List(Of DynamicTypePropertyInfo)()
            Dim propertyInfo As DynamicTypePropertyInfo
            For Each column As DataColumn In InputTable.Columns
                propertyInfo = New DynamicTypePropertyInfo()
                propertyInfo.PropertyName = FIELD_NAMES_MAKER(column.ColumnName)
                propertyInfo.PropertyType = column.DataType
                propertiesInfo.Add(propertyInfo)
            Next

            Dim generatedType As Type = builder.GenerateType(propertiesInfo)
            ' A List(Of generatedType) is created through reflection, so the flat data source sees
            ' a strongly typed item collection rather than plain objects.
            Dim oDynamicList As System.Collections.IList = CType(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(generatedType)), System.Collections.IList)

            For Each row As DataRow In InputTable.Rows
                Dim item = Activator.CreateInstance(generatedType)
                For Each column As DataColumn In InputTable.Columns
                    ' The property is looked up with the same name transform used when the type
                    ' was built. If the two names differed, GetProperty would return Nothing and
                    ' the SetValue call would fail.
                    Dim propertyInfo1 As Reflection.PropertyInfo = generatedType.GetProperty(FIELD_NAMES_MAKER(column.ColumnName))
                    ' DBNull values are not copied, so that property keeps its type's default. A
                    ' null Decimal cost becomes 0 and is summed as zero.
                    If Not IsDBNull(row(column)) Then propertyInfo1.SetValue(item, row(column), Nothing)
                Next
                oDynamicList.Add(item)
            Next

            ' AllPublicProperties makes every generated property available to the cube. The
            ' metadata below then sets formats, display names and measure or dimension roles for
            ' them.
            Dim oFlatDataSource = New FlatDataSource() With {.DimensionsGenerationMode = DimensionsGenerationMode.AllPublicProperties,
                                    .ItemsSource = oDynamicList}
            Dim metadata = New CubeMetadata()
            metadata.DisplayName = "Gross Profit"
            metadata.DataTypeFullName = "GP"
            For Each column As DataColumn In InputTable.Columns
                ' SourcePropertyName must equal the generated property name, so it goes through
                ' FIELD_NAMES_MAKER too. The tests below look at the raw column name instead.
                Dim dimension = New DimensionMetadata With {.SourcePropertyName = FIELD_NAMES_MAKER(column.ColumnName), .DisplayName = FIELD_NAMES_MAKER(column.ColumnName)}
                ' The substring tests come first and decide most money columns. For example,
                ' "UNIT_PRICE" and "TOTAL_AMNT" become currency measures with no decimals under
                ' "{0:C0}", with the currency symbol taken from the current culture.
                If column.ColumnName.ToUpper.Contains("AMOUNT") OrElse column.ColumnName.ToUpper.Contains("AMNT") OrElse
                    column.ColumnName.ToUpper.Contains("PRICE") OrElse column.ColumnName.ToUpper.Contains("COST") Then
                    dimension.DisplayFormat = "{0:C0}"
                    dimension.DimensionType = DimensionType.Measure
                ElseIf column.ColumnName.ToUpper.Contains("PERCENT") Then
                    dimension.DisplayFormat = "{0:P0}"
                    dimension.DimensionType = DimensionType.Measure
                Else
                    ' Reached only when no substring test matched. A name with no case here, such
                    ' as "CUSTOMER", keeps the DimensionMetadata defaults and gets only its
                    ' property and display names.
                    Select Case column.ColumnName
                        Case "PERIOD"
                            dimension.DimensionType = DimensionType.Dimension
                        Case "SALES_AMOUNT"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "COST"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "MATERIAL_COST"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "LABOR_COST"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "BURDEN_COST"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "SERVICE_COST"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "GP"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DisplayName = "GP"
                            dimension.DimensionType = DimensionType.Measure
                        ' ROW_ID is turned into a row counter: CountAggregator counts the items in
                        ' each cell rather than adding up the ID values, and the measure is shown
                        ' as "Items Count".
                        Case "ROW_ID"
                            dimension.DisplayFormat = "{0:N0}"
                            dimension.DisplayName = "Items Count"
                            dimension.DimensionType = DimensionType.Measure
                            dimension.Aggregator = New Infragistics.Olap.CountAggregator()
                        Case "PART_UNIT_COST_REF"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "PART_UNIT_PRICE_REF"
                            dimension.DisplayFormat = "{0:C0}"
                            dimension.DimensionType = DimensionType.Measure
                        Case "QTY"
                            dimension.DimensionType = DimensionType.Measure
                            dimension.DisplayFormat = "{0:N0}"
                            dimension.DisplayName = "Qty"
                    End Select
                End If

                metadata.DimensionSettings.Add(dimension)
            Next
            ' An extra measure on the "Cost" property, shown as "GP %" and aggregated by
            ' CustomMeasureAggregatorGpPercent rather than by a default sum. The "GP %" display
            ' name is one of the headers that XamPivotGrid1_CellControlAttached checks.
            Dim oPercent = New DimensionMetadata With {.DisplayFormat = "{0:P0}", .SourcePropertyName = "Cost",
                                           .DimensionType = DimensionType.Measure, .DisplayName = "GP %",
                                           .Aggregator = New CustomMeasureAggregatorGpPercent()}
            metadata.DimensionSettings.Add(oPercent)

            ' Each dimension whose type is Hierarchy gets a two-level descriptor: a root level and
            ' then one member per distinct value. For a property "Region", the levels are "All
            ' Region" and "Regions".
            For Each dimension As DimensionMetadata In metadata.DimensionSettings
                If dimension.DimensionType = DimensionType.Hierarchy Then
                    Dim hierarchyDescriptor As HierarchyDescriptor = New HierarchyDescriptor() With {.SourcePropertyName = dimension.SourcePropertyName}
                    Dim levelDescriptor As HierarchyLevelDescriptor = New HierarchyLevelDescriptor() With {.LevelName = "All " & dimension.SourcePropertyName}
                    hierarchyDescriptor.LevelDescriptors.Add(levelDescriptor)
                    levelDescriptor = New HierarchyLevelDescriptor() With {.LevelName = dimension.SourcePropertyName & "s", .LevelExpressionPath = dimension.SourcePropertyName}
                    hierarchyDescriptor.LevelDescriptors.Add(levelDescriptor)
                    oFlatDataSource.HierarchyDescriptors.Add(hierarchyDescriptor)
                End If
            Next
            ' Applies to every Date property. It groups the dates into a "Years" level and then a
            ' "Months" level keyed by what MonthShort returns.
            Dim hd As HierarchyDescriptor = New HierarchyDescriptor()
            hd.AppliesToPropertiesOfType = GetType(Date)
            hd.AddLevel(Of Date)(Function(date1) date1.Year, "Years")
            hd.AddLevel(Of Date)(Function(date1) date1.MonthShort(), "Months")
            oFlatDataSource.HierarchyDescriptors.Add(hd)
            oFlatDataSource.CubesSettings.Add(metadata)
            ' The comma-separated names have to match generated property names, which is why they
            ' are written in the proper-case form that FIELD_NAMES_MAKER produces, such as "Sales
            ' Amount".
            oFlatDataSource.Measures = DataSourceBase.GenerateInitialItems("Sales Amount , Cost , Gp  , Cost1")

            ' Grid and selector share one FlatDataSource instance, so field changes in the
            ' selector reorganize the grid directly.
            XamPivotGrid1.DataSource = oFlatDataSource
            XamPivotDataSelector1.DataSource = oFlatDataSource
            ' The busy-indicator handler is attached to each newly built source, after the grid
            ' holds it.
            AddHandler DirectCast(XamPivotGrid1.DataSource, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf DataSource_PropertyChanged
        Catch ex As Exception
            MsgBox("Error while building the cube." + vbNewLine + ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the chart by giving the chart axis the grid's data source and a 150-pixel row, and
    ''' hides it by clearing the source and collapsing the row to 0. Any exception is ignored, which
    ''' leaves the chart as it was.
    ''' </summary>
    Private Sub HIDE_SHOW_CHART()
        Try

            If CHK_SHOW_CHART.IsChecked.Value Then
                ' The chart takes whatever source the grid holds at this moment.
                ' BuildDataSourceFromDataTable does not touch olapXAxis, so a source built later
                ' reaches the chart only when this method runs again.
                olapXAxis.DataSource = XamPivotGrid1.DataSource
                rowChart.Height = New GridLength(150)
            Else
                olapXAxis.DataSource = Nothing
                rowChart.Height = New GridLength(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fired before the chart builds its series. It restarts the per-generation series counter.
    ''' </summary>
    Private Sub OlapXAxis_SeriesInitializing(sender As Object, e As SeriesInitializingEventArgs)
        Try
            seriesIndex = 0
        Catch ex As Exception
            MsgBox("Error while starting chart " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each series the chart would create with a styled one that reads its values from the
    ''' "Cell.Value" path of each item. Every series gets its own top-right Legend instance and a
    ''' tooltip built from its title and the hovered value.
    ''' </summary>
    Private Sub OlapXAxis_SeriesCreating(sender As Object, e As SeriesCreatingEventArgs)

        Try

            ' Selects on a Boolean: titles containing "Actual", or exactly equal to "Paid", become
            ' yellow-green lines. For example, "Actual Sales" is drawn as a line, while "Budget"
            ' and "Paid Total" are drawn as semi-transparent columns.
            Select Case e.SeriesInfo.Title.Contains("Actual") Or e.SeriesInfo.Title = "Paid"
                Case True
                    Dim lineSeries = New LineSeries()
                    lineSeries.ItemsSource = e.SeriesInfo.ItemsSource
                    lineSeries.ValueMemberPath = "Cell.Value"
                    lineSeries.Title = e.SeriesInfo.Title
                    lineSeries.Name = e.SeriesInfo.Name
                    lineSeries.Brush = New SolidColorBrush(Colors.YellowGreen)
                    lineSeries.MarkerBrush = New SolidColorBrush(Colors.Yellow)
                    lineSeries.Thickness = 2

                    Dim LGD = New Legend With {.Content = "Legend", .Margin = New Thickness(20), .VerticalAlignment = VerticalAlignment.Top, .HorizontalAlignment = System.Windows.HorizontalAlignment.Right}
                    lineSeries.Legend = LGD
                    e.Series = lineSeries

                Case Else
                    Dim columnSeries = New ColumnSeries()
                    columnSeries.Title = e.SeriesInfo.Title
                    columnSeries.ValueMemberPath = "Cell.Value"
                    columnSeries.Name = e.SeriesInfo.Name
                    columnSeries.ItemsSource = e.SeriesInfo.ItemsSource
                    columnSeries.Opacity = 0.6
                    Dim LGD = New Legend With {.Content = "Legend", .Margin = New Thickness(20), .VerticalAlignment = VerticalAlignment.Top, .HorizontalAlignment = System.Windows.HorizontalAlignment.Right}
                    columnSeries.Legend = LGD

                    e.Series = columnSeries

            End Select

            ' The tooltip bindings set no source, so they resolve against the tooltip's data
            ' context and expect it to expose Series and Item.
            Dim textBlock1 = New TextBlock()

            textBlock1.SetBinding(TextBlock.TextProperty, New System.Windows.Data.Binding("Series.Title"))

            Dim textBlock2 = New TextBlock()
            ' The ": {0}" format puts a separator before the value, so the two text blocks read as
            ' one line, for example "Actual Sales: 1,200".
            Dim xx1 = New System.Windows.Data.Binding("Item.Cell.FormattedValue")
            xx1.StringFormat = ": {0}"
            textBlock2.SetBinding(TextBlock.TextProperty, xx1)


            Dim stackPanel = New StackPanel()
            stackPanel.Orientation = System.Windows.Controls.Orientation.Horizontal
            stackPanel.Children.Add(textBlock1)
            stackPanel.Children.Add(textBlock2)

            e.Series.ToolTip = stackPanel
            seriesIndex += 1
        Catch ex As Exception
            MsgBox("Error while refreshing Pivot Chart " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the current data source to pivot its layout. If no cube has been built yet, the null
    ''' data source raises an exception that ends in the message box.
    ''' </summary>
    Private Sub PIVOT_DATA()
        Try
            XamPivotGrid1.DataSource.PivotGrid()
        Catch ex As Exception
            MsgBox("Error while pivoting data" & vbNewLine & ex.Message, vbCritical, "TORSATRA365")

        End Try

    End Sub
    ''' <summary>
    ''' Expands or collapses every hierarchy on both axes, depending on the toggle field. Only
    ''' entries that implement IFilterViewModel are touched. When collapsing, the target is a newly
    ''' created FlatLevel with no settings.
    ''' </summary>
    Private Sub ExpandCollapseAllColumnsAndRows()
        Try
            Dim oListFilters = XamPivotGrid1.DataSource.Columns.Where(Function(fvm) TypeOf fvm Is IFilterViewModel).ToList()
            Dim oListFiltersRows = XamPivotGrid1.DataSource.Rows.Where(Function(fvm) TypeOf fvm Is IFilterViewModel).ToList()
            ' The expand and collapse calls exist only on FlatDataSource. With any other source
            ' type this is Nothing, and the first loop iteration throws into the Catch.
            Dim oFlatDataSource = TryCast(XamPivotGrid1.DataSource, FlatDataSource)
            Dim level = New FlatLevel()


            ' The asynchronous calls are started without waiting for them. The toggle therefore
            ' flips and RefreshGrid runs straight away, whether or not the expand or collapse work
            ' has finished.
            For index As Integer = 0 To oListFilters.Count - 1
                Dim filterViewModel = TryCast(oListFilters(index), IFilterViewModel)
                If oAllColumnsAndRowsExpanded Then
                    oFlatDataSource.CollapseToLevelAsync(filterViewModel, level)
                Else
                    oFlatDataSource.ExpandAllLevelsAsync(filterViewModel)
                End If
            Next


            For index As Integer = 0 To oListFiltersRows.Count - 1
                Dim filterViewModel = TryCast(oListFiltersRows(index), IFilterViewModel)
                If oAllColumnsAndRowsExpanded Then
                    oFlatDataSource.CollapseToLevelAsync(filterViewModel, level)
                Else
                    oFlatDataSource.ExpandAllLevelsAsync(filterViewModel)
                End If
            Next
            ' Flipped once after both axes are handled, so columns and rows always move together
            ' in the same direction.
            oAllColumnsAndRowsExpanded = Not oAllColumnsAndRowsExpanded
            oFlatDataSource.RefreshGrid()

        Catch ex As Exception
            MsgBox("Error while expanding/collapsing all columns and rows " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub
    ''' <summary>
    ''' Maps the text of the selected value to an aggregator type and applies that aggregator only
    ''' to measures captioned "Gp Percent". If no measure has that caption, or no case matches, only
    ''' the final refresh takes effect. A SelectedValue of Nothing throws on ToString and is
    ''' reported.
    ''' </summary>
    Private Sub ComboBox1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboBox1.SelectionChanged
        Try

            ' The cases are tested in order and the first true one wins, so the order of the
            ' substring tests matters.
            Select Case True
                Case ComboBox1.SelectedValue.ToString.Contains("Sum")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Sum))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("Max")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Max))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("Min")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Min))
                        End If
                    Next
                    Exit Select
                ' "AverageOfChildren" also contains "Average", so it is excluded here. Without
                ' this exclusion it would get the plain Average aggregator and its own case
                ' further down would never be reached.
                Case ComboBox1.SelectedValue.ToString.Contains("Average") AndAlso Not ComboBox1.SelectedValue.ToString.Contains("AverageOfChildren")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Average))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("Count")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Count))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("AverageOfChildren")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.AverageOfChildren))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("None")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.None))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("Unknown")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Unknown))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("Std")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Std))
                        End If
                    Next
                    Exit Select
                Case ComboBox1.SelectedValue.ToString.Contains("Calculated")
                    For Each oValue As IMeasureViewModel In XamPivotGrid1.DataSource.Measures
                        If oValue.Caption = "Gp Percent" Then
                            XamPivotGrid1.DataSource.SetMeasureAggregator(oValue, AggregationHelper.GetDefaultAggregator(GetType(Decimal), AggregatorType.Calculated))
                        End If
                    Next
                    Exit Select
            End Select

            ' Refreshes after every selection so that a new aggregator shows up in the cell values
            ' right away.
            XamPivotGrid1.DataSource.RefreshGrid()

        Catch ex As Exception
            MsgBox("Error while ComboBox1_SelectionChanged" & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try


    End Sub
    ''' <summary>
    ''' Pivots the current grid layout through PIVOT_DATA.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        PIVOT_DATA()
    End Sub
    ''' <summary>
    ''' Wired to Btn_ExpandAllRows. Each click alternates between expanding and collapsing both
    ''' axes.
    ''' </summary>
    Private Sub Btn_CollapseAllRows_Click(sender As Object, e As RoutedEventArgs) Handles Btn_ExpandAllRows.Click
        ExpandCollapseAllColumnsAndRows()
    End Sub

    ''' <summary>
    ''' Turns a column name into the property and display name used across the cube. Underscores
    ''' become spaces and each word is proper-cased, so "MATERIAL_COST" becomes "Material Cost" and
    ''' "GP" becomes "Gp". Two column names that differ only by underscores against spaces, or by
    ''' letter case, map to the same result.
    ''' </summary>
    Function FIELD_NAMES_MAKER(ByVal oFIELD As String) As String
        FIELD_NAMES_MAKER = StrConv(oFIELD.Replace("_", " "), VbStrConv.ProperCase)
    End Function


End Class
