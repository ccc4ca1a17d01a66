' Edits named calculated fields kept in the DsFormulas dataset and applies them as formulas to a
' target control. On load and after each accepted formula, the rows go with that control to
' InfraWinHelper. The editor button in a row ensures the target UltraGrid's first band has a
' column named after that row, then opens the Infragistics formula builder on it. Accepted
' formulas are committed, saved as XML and reapplied.
Imports Infragistics.Win.CalcEngine
Imports Infragistics.Win.UltraWinCalcManager.FormulaBuilder
Imports Infragistics.Win.UltraWinGrid

Public Class FFormulaBuilder
    Public Property CalculatedFieldsFolderPath As String
    Public Property ControlToApplyFormulas As Control

    Private Sub FFormulaBuilder_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            ' The grid is formatted even when no target control is set; only applying the fields
            ' depends on it.
            Call InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_CALC_FIELDS, True)
            'load the calculated fields in all the controls
            If Not IsNothing(ControlToApplyFormulas) Then Call InfraWinHelper.AddCalculatedFieldsToControlCommon(ControlToApplyFormulas, Me.DsFormulas)
        Catch ex As Exception
            MsgBox("Error while loading calculated fields editor " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub


    Private Sub ShowFormulaBuilderDialog(formulaProvider As IFormulaProvider)
        Try
            Dim formulaBuilderDialog As FormulaBuilderDialog =
                    New FormulaBuilderDialog(formulaProvider, True)
            formulaBuilderDialog.StartPosition = FormStartPosition.CenterScreen

            ' Cancel leaves the column, text box and saved file unchanged.
            If formulaBuilderDialog.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub

            formulaProvider.Formula = formulaBuilderDialog.Formula
            TB_FORMULA.Text = formulaBuilderDialog.Formula
            ' Commits pending edits on the bound row into the table before SaveChanges writes it
            ' out.
            FormulasBindingSource.EndEdit()
            Call SaveChanges()
            Call InfraWinHelper.AddCalculatedFieldsToControlCommon(ControlToApplyFormulas, Me.DsFormulas)
        Catch ex As Exception
            MsgBox("Error while starting formula builder " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try


    End Sub

    Private Sub SaveChanges()
        Try
            ' The whole Formulas table is written each time, to a file path the helper derives
            ' from the target control.
            Me.DsFormulas.Formulas.WriteXml(InfraWinHelper.CompletePathToCalculatedFieldsFileCommon(ControlToApplyFormulas))
            MsgBox("Changes Saved!", MsgBoxStyle.Information, "BMS365")
        Catch ex As Exception
            MsgBox("Error while trying to save calculated fields. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub BtnAddCalculatedField_Click(sender As Object, e As EventArgs) Handles BtnAddCalculatedField.Click
        Try
            'Add a new calculated field
            Dim cf As DsFormulas.FormulasRow = Me.DsFormulas.Formulas.NewRow
            ' The placeholder name is meant to be overwritten in the grid, since the row's name
            ' becomes the target grid column's key.
            cf.FormulaName = "Enter Calculated Field name here"
            cf.FormulaExpression = ""
            Me.DsFormulas.Formulas.Rows.Add(cf)
        Catch ex As Exception
            MsgBox("Error while adding a new formula. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Call SaveChanges()
    End Sub


    Private Sub DGV_CALC_FIELDS_ClickCellButton(sender As Object, e As CellEventArgs) Handles DGV_CALC_FIELDS.ClickCellButton
        Try
            'Check if the button clicked is the formula editor button
            If e.Cell.Column.Key = "BtnFormulaEditor" Then
                ' Formulas can only be edited when the target is an UltraGrid and a row is active;
                ' otherwise the click does nothing.
                Dim SrcGrid As UltraGrid = TryCast(ControlToApplyFormulas, UltraGrid)
                If Not SrcGrid Is Nothing AndAlso Not IsNothing(DGV_CALC_FIELDS.DisplayLayout.ActiveRow) Then
                    Dim ColName As String = CType(DGV_CALC_FIELDS.DisplayLayout.ActiveRow.Cells("FormulaName").Value, String)
                    'Check if the column already exists and create it if necessary
                    If Not SrcGrid.DisplayLayout.Bands(0).Columns.Exists(ColName) Then SrcGrid.DisplayLayout.Bands(0).Columns.Add(ColName)
                    'show the formula editor with the existing formula
                    ShowFormulaBuilderDialog(SrcGrid.DisplayLayout.Bands(0).Columns(DGV_CALC_FIELDS.DisplayLayout.ActiveRow.Cells("FormulaName").Value))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while opening formula editor. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

End Class
