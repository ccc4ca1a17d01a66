''' <summary>
''' Holds four integer sequence values, defaulting to 100, 200, 300 and 400, one per column kind.
''' </summary>
Public Class ColumnsOrder
    Public Property CurrentYearSequence As Integer = 100
    Public Property PrevYearSequence As Integer = 200
    Public Property BudgetSequence As Integer = 300
    Public Property BudgetVarianceSequence As Integer = 400
End Class
