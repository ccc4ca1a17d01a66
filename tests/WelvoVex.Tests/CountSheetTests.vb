Imports BMScommon

''' <summary>A physical-count sheet as FPhysicalCount2 writes it, shown and saved by UC_CountSheet2.</summary>
<Collection("App")>
Public Class CountSheetTests

    <Fact>
    Public Sub CountSheet_ShowsTheSavedLinesAndSavesEdits()
        Dim oFile = Path.Combine(TorsatraSharedData.ConfigFilesFolder, "Re-Count_PC1.cnt")
        Dim oSheet As New PhysicalCountSheet With {.PhysCountId = "PC1", .CountOrRecount = "R", .WarehouseId = "MAIN", .CountSheetFileCompleteFileNameWithPath = oFile}
        For Each oPart In {"P1", "P2"}
            oSheet.Lines.Add(New CountSheetLine With {.PhysCountId = "PC1", .LineNumber = oSheet.GetLastLineNumber() + 1, .PartId = oPart, .WarehouseId = "MAIN"})
        Next
        SharedXmlSerializerUtility.SaveToXml(Of PhysicalCountSheet)(oFile, oSheet)

        Using oForm As New Form, oWatcher As New MessageBoxWatcher
            Dim oSheetView As New UC_CountSheet2 With {.Dock = DockStyle.Fill, .oCountSheetNameWithPathAndExtension = oFile}
            oForm.Controls.Add(oSheetView)
            oForm.Show()
            oWatcher.Pump()

            Assert.Equal(2, CType(oSheetView.Controls.Find("DGV_DATA_COLLECTION", True)(0), Infragistics.Win.UltraWinGrid.UltraGrid).Rows.Count)
            Assert.Contains("Sheet Type: Re-Count - Whse: MAIN", oSheetView.Controls.Find("LblStats", True)(0).Text)
            oSheetView.oPhysicalCountSheet.Lines(1).CountQty = 7
            oSheetView.SaveChanges()
            Assert.Empty(oWatcher.Messages)
        End Using

        Dim oSaved = SharedXmlSerializerUtility.LoadFromXml(Of PhysicalCountSheet)(oFile)
        Assert.Equal({1, 2}, oSaved.Lines.Select(Function(l) l.LineNumber))
        Assert.Equal(7D, oSaved.Lines(1).CountQty)
    End Sub
End Class
