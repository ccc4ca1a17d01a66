''' <summary>
''' Aggregator of the pivot's "GP %" measure: the gross profit of the items in a cell as a share of
''' their sales, (Sales Amount - Cost) / Sales Amount, or 0 when they have no sales. The item
''' properties are the ones UC_Pivot.BuildDataSourceFromDataTable generates from the columns.
''' </summary>
Public Class CustomMeasureAggregatorGpPercent
    Implements Infragistics.Olap.IAggregator

    Public Function Evaluate(ByVal items As IEnumerable) As Object
        Dim oSales As Decimal = 0
        Dim oCost As Decimal = 0
        For Each oItem In items
            oSales += CDec(oItem.GetType().GetProperty("Sales Amount").GetValue(oItem, Nothing))
            oCost += CDec(oItem.GetType().GetProperty("Cost").GetValue(oItem, Nothing))
        Next
        If oSales = 0 Then Return 0D
        Return (oSales - oCost) / oSales
    End Function
End Class
