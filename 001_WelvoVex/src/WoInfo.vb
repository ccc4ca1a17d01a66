''' <summary>
''' Plain data holder with no validation; strings start as Nothing and Short fields as zero.
''' </summary>
Public Class WoInfo
    Public BaseId As String
    Public LotId As String
    Public SplitId As String
    Public SubId As String
    Public OperationNo As Short
    Public PieceNo As Short
    Public SubordWoSubId As String
    Public Comments As String
End Class
