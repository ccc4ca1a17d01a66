''' <summary>
''' Per-grid settings; both flags start False.
''' </summary>
Public Class TorsatraUltraGridTagObject
    Public Property SortGroupByRowsBySummaryField As Boolean = False
    Public Property UpdateRowCountLabelMethodAction As Object
    Public Property UseNewLogicExtenderForGrids As Boolean = False
    ''' <summary>
    ''' Each instance builds its own query set, so grids never share one by default.
    ''' </summary>
    Public Property ExtendedQueriesForThisGrid As BravoBex.LogicExtender.ExtendedQueriesForGrid = New BravoBex.LogicExtender.ExtendedQueriesForGrid
    Public Property GridFriendlyAndDescriptiveName As String 'used for reporting and dashboards to describe the context of a grid
End Class
