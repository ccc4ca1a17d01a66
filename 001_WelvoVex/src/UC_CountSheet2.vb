' Loads a physical count sheet from an XML file, binds its lines to an Infragistics grid for
' editing, and writes the edited sheet back to the same file. On load, if no sheet was supplied,
' the control creates one that holds only the file path. LoadCountSheet then replaces it with the
' sheet read from disk, formats the grid and fills the stats label. SaveChanges stamps the update
' time, serializes the sheet and refreshes the stats and formatting. Each step shows its own error
' message box instead of raising the error.
Imports TorroRo

Public Class UC_CountSheet2

    Public Property oPhysicalCountSheet As PhysicalCountSheet
    Public Property oCountSheetNameWithPathAndExtension As String

    Private Sub UC_CountSheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If oPhysicalCountSheet Is Nothing Then
            oPhysicalCountSheet = New PhysicalCountSheet
            ' When no sheet is supplied, the path property must be set before the control loads,
            ' because LoadCountSheet reads the file path from this object.
            oPhysicalCountSheet.CountSheetFileCompleteFileNameWithPath = oCountSheetNameWithPathAndExtension
        End If
        ' A sheet passed in is still reloaded from its file, so any unsaved changes made to that
        ' object are replaced.
        LoadCountSheet()
    End Sub

    Private Sub DGV_DATA_COLLECTION_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_DATA_COLLECTION.AfterCellUpdate
        ' The highlight is set on the cell itself, and ApplyFormatToGrid only sets column
        ' appearances, so edited cells stay blue and bold after a save.
        e.Cell.Appearance.ForeColor = Color.Blue
        e.Cell.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub

    Private Sub LoadCountSheet()
        Try
            oPhysicalCountSheet = BMScommon.SharedXmlSerializerUtility.LoadFromXml(Of PhysicalCountSheet)(oPhysicalCountSheet.CountSheetFileCompleteFileNameWithPath)
            ' Rebinding to the new Lines comes after deserialization because the old object has
            ' just been discarded.
            LinesBindingSource.DataSource = oPhysicalCountSheet.Lines
            ToolStripDataCollectionFile.Text = "Count Sheet file path: " & oPhysicalCountSheet.CountSheetFileCompleteFileNameWithPath
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_DATA_COLLECTION, True)
            ' Formatting runs after binding because the grid's columns come from the bound data.
            ApplyFormatToGrid()
            UpdateStats()
        Catch ex As Exception
            MsgBox("Error while loading count sheet " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Public Sub SaveChanges()
        Try
            ' The timestamp is set before serializing so that the file records it; if the save
            ' then fails, the in-memory date has still changed.
            oPhysicalCountSheet.LastUpdatedDate = Date.Now
            BMScommon.SharedXmlSerializerUtility.SaveToXml(Of PhysicalCountSheet)(oPhysicalCountSheet.CountSheetFileCompleteFileNameWithPath, oPhysicalCountSheet)
            UpdateStats()
            ApplyFormatToGrid()
            DGV_DATA_COLLECTION.Refresh()
        Catch ex As Exception
            MsgBox("Error while saving changes in Count Sheet " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub ApplyFormatToGrid()
        Dim NeedtoCheckNumeric As Boolean = True
        Try

            For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In DGV_DATA_COLLECTION.DisplayLayout.Bands(0).Columns
                ' Editable columns are shown in lime so that the user can tell which fields may be
                ' changed.
                If Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit Then
                    Column.CellAppearance.BackColor = Color.Lime
                End If
            Next

            For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In DGV_DATA_COLLECTION.DisplayLayout.Bands(0).Columns
                Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' The flag is always True, so this right-aligns any column whose type name
                ' contains DEC or INT. For example, System.Decimal and System.Int32 go right, and
                ' System.String stays left.
                If NeedtoCheckNumeric = ((Column.DataType.ToString.ToUpper.Contains("DEC")) Or (Column.DataType.ToString.ToUpper.Contains("INT"))) Then
                    Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                End If
            Next
            DGV_DATA_COLLECTION.Refresh()
        Catch ex As Exception
            MsgBox("Error while formatting grid " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub UpdateStats()
        Try
            Dim CountOrRecount As String
            ' Any value other than "C", including Nothing, is shown as a re-count.
            If oPhysicalCountSheet.CountOrRecount = "C" Then
                CountOrRecount = "Count"
            Else
                CountOrRecount = "Re-Count"
            End If
            LblStats.Text = "Sheet Type: " & CountOrRecount & " - Whse: " & oPhysicalCountSheet.WarehouseId & "  -  Created: " & oPhysicalCountSheet.CreatedDate & " - Last Update: " & oPhysicalCountSheet.LastUpdatedDate & " - Total Lines: " & oPhysicalCountSheet.Lines.Count
            ' The caption counts only the rows that pass the filter. If a filter leaves 30 of 120
            ' lines, it shows "Count Sheet (30)" while the label still reports 120 total lines.
            Me.DGV_DATA_COLLECTION.Text = CountOrRecount & " Sheet (" & DGV_DATA_COLLECTION.Rows.FilteredInNonGroupByRowCount & ")"
        Catch ex As Exception
            MsgBox("Error while updating stats " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnSaveChanges_Click(sender As Object, e As EventArgs) Handles BtnSaveChanges.Click
        SaveChanges()
    End Sub

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_DATA_COLLECTION, "", False, False)
    End Sub

    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' The grid is placed in the shared PUBLIC_GENERIC_DGV variable before previewing, so
            ' other code reading that variable sees this grid.
            PUBLIC_GENERIC_DGV = DGV_DATA_COLLECTION
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox("Error while printing tags" + vbNewLine + ex.Message)
        End Try
    End Sub
End Class
