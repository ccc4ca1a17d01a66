''' <summary>
''' One month of one tree line as the FinBoard chart shows it (UC_CustomTree.RefreshChart): the
''' month label, the actual, prior-year and budget amounts and their running totals.
''' </summary>
Public Class DataPointFinBoard
    Public Property AccountDesc As String
    Public Property PeriodStr As String
    Public Property Actual As Decimal
    Public Property ActualAccumulated As Decimal
    Public Property PrevYearActual As Decimal
    Public Property PrevYearAccumulated As Decimal
    Public Property Budget As Decimal
    Public Property BudgetAccumulated As Decimal
End Class
