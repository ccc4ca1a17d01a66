Imports System.IO
Imports System.Reflection
Imports Infragistics.Win.UltraWinCalcManager.FormulaBuilder
Imports Infragistics.Win.UltraWinGrid
Imports TorroRo
Imports Xunit

Partial Public Class TorroRoTests

	<Fact>
	Public Sub CalculatedField_BuiltFromTheGridsMenu_IsSavedAndTheColumnShowsItsValues()
		Dim oGrid As UltraGrid = NewGrid()
		oGrid.FindForm().Show()
		InfraWinHelper.Format_DGV_and_Summaries_Common(oGrid, True)
		Dim bStarted As Boolean = False
		Using oTimer As New Timer With {.Interval = 100}
			' Adds a field named TOTAL in the builder, opens its formula editor and accepts a formula there.
			AddHandler oTimer.Tick, Sub()
										Dim oDialog = Application.OpenForms.OfType(Of FormulaBuilderDialog)().FirstOrDefault()
										Dim oBuilder = Application.OpenForms.OfType(Of FFormulaBuilder)().FirstOrDefault()
										If oDialog IsNot Nothing Then
											oDialog.Controls.OfType(Of TextBox)().Single().Text = "[AMOUNT] * [QTY]"
											oDialog.DialogResult = DialogResult.OK
										ElseIf oBuilder IsNot Nothing AndAlso Not bStarted Then
											bStarted = True
											DirectCast(oBuilder.Controls.Find("BtnAddCalculatedField", True).Single(), Button).PerformClick()
											Dim oFields = DirectCast(oBuilder.Controls.Find("DGV_CALC_FIELDS", True).Single(), UltraGrid)
											oFields.Rows(0).Cells("FormulaName").Value = "TOTAL"
											oFields.Rows(0).Cells("DataType").Value = "Decimal"
											oFields.ActiveCell = oFields.Rows(0).Cells("FormulaName")
											' The button's handler opens the formula editor; it runs once this tick is done.
											oBuilder.BeginInvoke(Sub()
																	 GetType(FFormulaBuilder).GetMethod("DGV_CALC_FIELDS_ClickCellButton", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oBuilder, {oFields, New CellEventArgs(oFields.Rows(0).Cells("BtnFormulaEditor"))})
																	 oBuilder.Close()
																 End Sub)
										End If
									End Sub
			oTimer.Start()
			Dim texts As List(Of String) = AnswerMessageBoxes(Sub() oGrid.ContextMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Calculated fields").PerformClick(), DialogResult.OK)

			Assert.Equal({"Changes Saved!"}, texts)
		End Using

		Assert.Contains("<FormulaExpression>[AMOUNT] * [QTY]</FormulaExpression>", File.ReadAllText(InfraWinHelper.CompletePathToCalculatedFieldsFileCommon(oGrid)))
		Assert.Equal({3703.5D, 100D}, oGrid.Rows.Select(Function(r) CDec(r.Cells("TOTAL").Value)).ToArray())
		oGrid.FindForm().Dispose()
	End Sub
End Class
