' Holds one count sheet's header fields and its lines, and reports the highest line number,
' returning 0 when there are none.
Imports System.ComponentModel

Public Class PhysicalCountSheet
    Public Property PhysCountId As String
    Public Property CountSheetFileCompleteFileNameWithPath As String
    Public Property PathToPhotoFolder As String
    Public Property UserId As String
    Public Property WarehouseId As String
    Public Property CountOrRecount As String
    Public Property CreatedDate As DateTime
    Public Property LastUpdatedDate As DateTime

    ''' <summary>
    ''' BindingList raises change notifications, so bound controls see added or removed lines.
    ''' </summary>
    Public Property Lines As BindingList(Of CountSheetLine) = New BindingList(Of CountSheetLine)()
    Public Function GetLastLineNumber() As Integer
        Try
            If Lines.Count = 0 Then Return 0
            Dim l As List(Of CountSheetLine) = Lines.ToList()
            ' Uses the maximum, not the last line, so numbers 1, 3, 2 give 3.
            Return l.Max(Function(x) x.LineNumber)
        Catch ex As Exception
            ' A failure shows a message and returns 0, the same result as an empty sheet.
            MsgBox("Error while getting last line # " & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "TORSATRA365")
            Return 0
        End Try
    End Function
End Class
