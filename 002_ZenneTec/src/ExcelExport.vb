Imports Infragistics.Documents.Excel

''' <summary>
''' Exports what the gross-profit pivot grid shows to an xlsx file: one column per pivot data
''' column (its header in the first row) and one row per pivot data row.
''' </summary>
Public Class ExcelExport
    Public Property oPIVOT_GRID As Infragistics.Controls.Grids.XamPivotGrid

    Public Sub ExportToExcel()
        Try
            Dim sFile As String
            Using oSaveDia As New SaveFileDialog With {.Filter = "Excel Files|*.xlsx", .AddExtension = True, .FileName = "Gross Profit Pivot"}
                If oSaveDia.ShowDialog() <> DialogResult.OK Then Exit Sub
                sFile = oSaveDia.FileName
            End Using

            Dim oWorkbook As New Workbook
            Dim oSheet As Worksheet = oWorkbook.Worksheets.Add("Pivot")
            For c As Integer = 0 To oPIVOT_GRID.DataColumns.Count - 1
                oSheet.Rows(0).Cells(c).Value = oPIVOT_GRID.DataColumns(c).HeaderText
                oSheet.Rows(0).Cells(c).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
            Next
            If Not IsNothing(oPIVOT_GRID.DataSource?.Result) Then
                For r As Integer = 0 To oPIVOT_GRID.DataRows.Count - 1
                    For c As Integer = 0 To oPIVOT_GRID.DataColumns.Count - 1
                        Dim oCell = oPIVOT_GRID.DataSource.Result.Cells(r, c)
                        If Not IsNothing(oCell) Then oSheet.Rows(r + 1).Cells(c).Value = oCell.Value
                    Next
                Next
            End If
            oWorkbook.Save(sFile)

            If MsgBox("Export finished." & vbCrLf & "Do you want to open the file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TORSATRA365") = MsgBoxResult.Yes Then
                Process.Start(sFile)
            End If
        Catch ex As Exception
            MsgBox("Error while exporting to Excel" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
