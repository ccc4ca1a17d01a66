Imports System.ComponentModel
Imports System.Data.SqlClient
Imports BravoBex.LogicExtender
Imports Infragistics.Win.UltraWinGrid

Namespace LogicExtender
    ''' <summary>
    ''' The logic extender of the grids: each extended query runs once per row of the grid's table,
    ''' with the row's LookUpColumnName columns as its parameters, and the columns of its first
    ''' result row are added to that row. AddInfoWithLogicExtenderCommon may run on a worker thread;
    ''' Format_DGV_AfterLogicExtender then formats the added columns on the grid.
    ''' </summary>
    Public Module LogicExtenderHelper

        ''' <summary>
        ''' For each grid, the queries last run for it and the names of the columns each returned.
        ''' </summary>
        Private ReadOnly oAddedColumnsByGrid As New Dictionary(Of UltraGrid, List(Of KeyValuePair(Of ExtendedQuery, List(Of String))))

        Public Sub AddInfoWithLogicExtenderCommon(oExtendedQueries As IEnumerable(Of ExtendedQuery), dt As DataTable, oDGV As UltraGrid, Cstring As String, oBGW As BackgroundWorker, oProgress As IProgress(Of ProgressMsgWithPercentage))
            Try
                dt.CaseSensitive = False
                Dim oAddedColumns As New List(Of KeyValuePair(Of ExtendedQuery, List(Of String)))
                SyncLock oAddedColumnsByGrid
                    oAddedColumnsByGrid(oDGV) = oAddedColumns
                End SyncLock

                For Each oQuery In oExtendedQueries.OrderBy(Function(s) s.StartingColumnPosition)
                    Dim arrFilters() As String = oQuery.LookUpColumnName.Split(","c).Select(Function(f) f.Trim()).ToArray()

                    Using oSqlConnection As New SqlConnection(Cstring)
                        Dim oSqlCommand As New SqlCommand(oQuery.Query, oSqlConnection)
                        Dim dt2 As New DataTable

                        ' A first run with empty parameters gives the columns the query returns.
                        For Each sVariable As String In arrFilters
                            oSqlCommand.Parameters.AddWithValue("@" & sVariable, DBNull.Value)
                        Next
                        Using oDa As New SqlDataAdapter(oSqlCommand)
                            oDa.Fill(dt2)
                        End Using

                        Dim oColumnNames As New List(Of String)
                        For Each dc2 As DataColumn In dt2.Columns
                            oColumnNames.Add(dc2.ColumnName)
                            If Not dt.Columns.Contains(dc2.ColumnName) Then
                                dt.Columns.Add(New DataColumn(dc2.ColumnName, dc2.DataType) With {.Caption = dc2.Caption, .AllowDBNull = True})
                            End If
                        Next
                        oAddedColumns.Add(New KeyValuePair(Of ExtendedQuery, List(Of String))(oQuery, oColumnNames))

                        Dim oRowCount As Integer = dt.Rows.Count
                        Dim counter = 1
                        For Each oRow As DataRow In dt.Rows
                            dt2.Clear()
                            For Each sVariable As String In arrFilters
                                oSqlCommand.Parameters("@" & sVariable).Value = oRow(sVariable)
                            Next
                            Using oDa As New SqlDataAdapter(oSqlCommand)
                                oDa.Fill(dt2)
                            End Using

                            If dt2.Rows.Count > 0 Then
                                For Each oColumn As DataColumn In dt2.Columns
                                    oRow(oColumn.ColumnName) = dt2(0)(oColumn)
                                Next
                            End If

                            If Not IsNothing(oBGW) Then
                                oBGW.ReportProgress((counter / oRowCount) * 100, "Running Logic Extender. Row " & counter & " of " & oRowCount)
                            End If
                            If Not IsNothing(oProgress) Then
                                oProgress.Report(New ProgressMsgWithPercentage With {.Msg = "Running Logic Extender. Row " & counter & " of " & oRowCount, .Percentage = (counter / oRowCount) * 100})
                            End If
                            counter += 1
                        Next
                    End Using
                Next
            Catch ex As Exception
                MsgBox("Error while running logic extender" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End Try
        End Sub

        ''' <summary>
        ''' Places the columns that the last AddInfoWithLogicExtenderCommon added to this grid from
        ''' each query's StartingColumnPosition on, read-only, with the query's caption, background
        ''' and field format.
        ''' </summary>
        Public Sub Format_DGV_AfterLogicExtender(oDGV As UltraGrid)
            Try
                Dim oAddedColumns As List(Of KeyValuePair(Of ExtendedQuery, List(Of String))) = Nothing
                SyncLock oAddedColumnsByGrid
                    If Not oAddedColumnsByGrid.TryGetValue(oDGV, oAddedColumns) Then Exit Sub
                End SyncLock

                For Each oPair In oAddedColumns
                    Dim oQuery As ExtendedQuery = oPair.Key
                    Dim oPosition As Integer = oQuery.StartingColumnPosition
                    For Each sColumnName As String In oPair.Value
                        If Not oDGV.DisplayLayout.Bands(0).Columns.Exists(sColumnName) Then Continue For
                        Dim oColumn As UltraGridColumn = oDGV.DisplayLayout.Bands(0).Columns(sColumnName)
                        oColumn.Header.VisiblePosition = oPosition
                        oPosition += 1
                        oColumn.CellActivation = Activation.NoEdit
                        If Not String.IsNullOrEmpty(oQuery.Caption) Then oColumn.Header.Caption = oQuery.Caption
                        oColumn.CellAppearance.BackColor = oQuery.BackGroundColor
                        If oColumn.DataType Is GetType(Integer) OrElse oColumn.DataType Is GetType(Decimal) Then
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        End If
                        Select Case oQuery.FieldFormat
                            Case BravoBex.Settings_eBoard.FieldFormat.CurrencyValue_TwoDecimals : oColumn.Format = "C2"
                            Case BravoBex.Settings_eBoard.FieldFormat.NumericValue_zeroDecimal, BravoBex.Settings_eBoard.FieldFormat.Integer : oColumn.Format = "N0"
                            Case BravoBex.Settings_eBoard.FieldFormat.NumericValue_OneDecimal : oColumn.Format = "N1"
                            Case BravoBex.Settings_eBoard.FieldFormat.NumericValue_TwoDecimals : oColumn.Format = "N2"
                            Case BravoBex.Settings_eBoard.FieldFormat.NumericValue_ThreeDecimals : oColumn.Format = "N3"
                            Case BravoBex.Settings_eBoard.FieldFormat.percent : oColumn.Format = "P0"
                        End Select
                    Next
                Next
            Catch ex As Exception
                MsgBox("Error while adding formatting from logic extender" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End Try
        End Sub

    End Module
End Namespace
