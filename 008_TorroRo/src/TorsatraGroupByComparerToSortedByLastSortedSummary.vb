' Orders the group-by rows of an UltraGrid by the summary value of the column most recently added
' to band 0's sort, instead of by group text. The grid is passed in at construction and read again
' on every comparison, so the order follows the sort state at the moment the grid sorts. Rows fall
' back to an ordinal comparison of their descriptions when that column is not sorted or the first
' row has no summaries.
Imports Infragistics.Win.UltraWinGrid

Public Class TorsatraGroupByComparerToSortedByLastSortedSummary
    Implements IComparer
    Private _grid As UltraGrid

    Public Sub New(ByVal grid As UltraGrid)
        _grid = grid
    End Sub

    ''' <summary>
    ''' Both arguments must be group-by rows, since TryCast gives Nothing for any other object.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim rows1 As Infragistics.Win.UltraWinGrid.UltraGridGroupByRow = TryCast(x, Infragistics.Win.UltraWinGrid.UltraGridGroupByRow)
        Dim rows2 As Infragistics.Win.UltraWinGrid.UltraGridGroupByRow = TryCast(y, Infragistics.Win.UltraWinGrid.UltraGridGroupByRow)
        Dim colKey As String = ""
        ' The last entry in SortedColumns is taken as the active sort criterion.
        Dim s = _grid.DisplayLayout.Bands(0).SortedColumns
        If s.Count > 0 Then
            colKey = s(s.Count - 1).Key
        End If

        Dim currentSortCriteria As Infragistics.Win.UltraWinGrid.UltraGridColumn = _grid.DisplayLayout.Bands(0).Columns(colKey)
        If Not _grid.DisplayLayout.Bands(0).SortedColumns.Contains(currentSortCriteria) Then
            Return String.Compare(rows1.Description, rows2.Description, StringComparison.Ordinal)
        End If
        If rows1.Rows.SummaryValues.Count = 0 Then
            Return String.Compare(rows1.Description, rows2.Description, StringComparison.Ordinal)
        End If
        ' Each row starts from its first summary, so when no summary is bound to the sort column,
        ' the first summary decides the order.
        Dim summaryValue1 As Infragistics.Win.UltraWinGrid.SummaryValue = rows1.Rows.SummaryValues(0)
        Dim summaryValue2 As Infragistics.Win.UltraWinGrid.SummaryValue = rows2.Rows.SummaryValues(0)
        For Each s1 As Infragistics.Win.UltraWinGrid.SummaryValue In rows1.Rows.SummaryValues
            If s1.SummarySettings.SourceColumn.Key = colKey Then
                summaryValue1 = s1
                Exit For
            End If
        Next
        For Each s2 As Infragistics.Win.UltraWinGrid.SummaryValue In rows2.Rows.SummaryValues
            If s2.SummarySettings.SourceColumn.Key = colKey Then
                summaryValue2 = s2
                Exit For
            End If
        Next
        ' Values pass through their text form, so a summary that is null or not numeric in the
        ' current culture makes Double.Parse throw.
        Dim row1_sortValue As Double = Double.Parse(summaryValue1.Value.ToString())
        Dim row2_sortValue As Double = Double.Parse(summaryValue2.Value.ToString())
        ' Descending order swaps the operands: totals 5 and 9 give -1 when ascending and 1 when
        ' descending.
        If currentSortCriteria.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
            Return row1_sortValue.CompareTo(row2_sortValue)
        Else
            Return row2_sortValue.CompareTo(row1_sortValue)
        End If
    End Function
End Class
