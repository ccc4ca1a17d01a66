Imports System.IO
Imports BMScommon
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

Partial Public Class TorroRoTests

	<Fact>
	Public Sub SmartView_SavedWithAFilter_ComesBackFilteredFromTheGridsSmartViewCombo()
		Dim oGrid As UltraGrid = NewGrid()
		oGrid.DisplayLayout.Bands(0).ColumnFilters("NAME").FilterConditions.Add(FilterComparisionOperator.Equals, "B")
		' The grid's "Save Smart View" menu opens this form.
		Using oSave As New FSmartViewsCommon With {.oLOAD_or_SAVE = "Save", .oDGV = oGrid}
			oSave.Show()
			oSave.Controls.OfType(Of TextBox)().Single().Text = "Only B"
			oSave.Controls.OfType(Of Button)().Single().PerformClick()
		End Using
		oGrid.FindForm().Dispose()

		Dim oNewGrid As UltraGrid = NewGrid()
		oNewGrid.TorsatraAddMagicToDgv()
		Dim oCombo = DirectCast(oNewGrid.FindForm().Controls.Find("ComboSmartViews", True).Single(), UltraComboEditor)
		oCombo.SelectedIndex = 0

		Assert.Equal({"B"}, oNewGrid.Rows.Cast(Of UltraGridRow)().Select(Function(r) CStr(r.Cells("NAME").Value)).ToArray())
		oNewGrid.FindForm().Dispose()
	End Sub
End Class
