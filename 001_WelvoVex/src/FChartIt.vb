''' <summary>
''' Shows the quick chart of a grid's groups: the callers set UC_QuickChartForGrids1.dt2 (Name and
''' Value columns) and the window's title before ShowDialog.
''' </summary>
Public Class FChartIt

End Class
