' Plain data holder for one counted entry whose attributes are read by annotation-based validation
' and display code, where only the count id is marked required.
Imports System.ComponentModel.DataAnnotations
Public Class CountSheetLine
    <Required(ErrorMessage:="Physical Count id is required")>
    Public Property PhysCountId As String
    Public Property TagNumber As Integer
    Public Property LineNumber As Integer
    <Display(Name:="Warehouse Id")>
    Public Property WarehouseId As String
    Public Property LocationId As String
    ''' <summary>
    ''' These strings start empty and the quantity starts at zero, but the other strings stay
    ''' Nothing until assigned.
    ''' </summary>
    Public Property PartId As String = ""
    Public Property PartDesc As String = ""
    Public Property TraceId As String = ""
    Public Property CountQty As Decimal = 0
    <Display(Name:="User Id")>
    Public Property CountUserId As String = ""
    Public Property CountTime As Date
    Public Property UpdatedToTag As String
    Public Property PhotoFileNameWithExt As String
    Public Property Comments As String = ""
End Class
