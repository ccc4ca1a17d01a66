' Handles the PO accrual form's validation, step execution, Excel import and button actions.
' AreInitialParametersOk stores oStartDate and oEndDate, and RunAllSteps must get past it before
' it clears oDetailTables and passes each rule row to ExecuteQuery. CaptureChangesInTexBoxes and
' ApplyValuesToRichTextBoxes move Query, Explanation and InternalNotes between the active
' definition row and the editors, in opposite directions. The import fills PO_ACCRUAL_FROM_VISUAL
' by matching sheet headers to column names, then hands it to oPOAccrualHelper and steps 4 and 5.
' Saving bumps the package Id, then writes the package to file and posts it to the cloud.
Imports System.IO
Imports BMScommon.Models.PoAccrual
Imports BMSCommon
Imports BravoBex
Imports TorroRo
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.RichText
Imports Infragistics.Documents.RichText.Html
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSpreadsheet
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class FPOAccrual2
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ' do simple parameter verification before gettingg into preocess
    Private Function AreInitialParametersOk() As Boolean
        ' Each failed check shows a message, focuses the combo at fault and returns False. Any
        ' exception also returns False, so callers only go on when this returns True.
        Try

            If IsNothing(CMBO_START_DATE.Value) Then
                MsgBox("Please enter a start date.", MsgBoxStyle.Exclamation, "BMS365")
                CMBO_START_DATE.Focus()
                Return False
            End If

            If IsNothing(CMBO_END_DATE.Value) Then
                MsgBox("Please enter an End date.", MsgBoxStyle.Exclamation, "BMS365")
                CMBO_END_DATE.Focus()
                Return False
            End If

            ' Both fields are set before the order check below, so they keep the new values even
            ' when that check rejects them.
            oStartDate = CMBO_START_DATE.Value
            oEndDate = CMBO_END_DATE.Value

            ' The comparison is strict, so equal start and end dates pass as a one-day range.
            If CDate(oEndDate) < CDate(oStartDate) Then
                MsgBox("The End Date is earlier than the Start Date.", MsgBoxStyle.Exclamation, "BMS365")
                CMBO_END_DATE.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("Error while verifying initial parameters " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passing False to SortedColumns.Add sorts ascending. If there is no Sequence column, the old
    ''' sort is still cleared and the grid is left unsorted.
    ''' </summary>
    Private Sub SortGrids(oGrid As UltraGrid)

        oGrid.DisplayLayout.Bands(0).SortedColumns.Clear()

        If oGrid.DisplayLayout.Bands(0).Columns.Exists("Sequence") Then
            oGrid.DisplayLayout.Bands(0).SortedColumns.Add("Sequence", False)
        End If

    End Sub

    ''' <summary>
    ''' The results caption becomes the active rule's name plus the number of rows left after
    ''' filtering, not counting group-by rows, for example "Freight (12)". With no active row, the
    ''' caption stays as it was.
    ''' </summary>
    Private Sub UpdateResultsRowCount()
        ' change name
        If Not IsNothing(DGV_RULES_EXECUTION.ActiveRow) Then
            Dim oName As String = DGV_RULES_EXECUTION.ActiveRow.Cells("Name").Value
            DGV_RESULTS.Text = oName & " (" & DGV_RESULTS.Rows.FilteredInNonGroupByRowCount & ")"
        End If

    End Sub


    Private Sub RunAllSteps()
        Try
            If Not AreInitialParametersOk() Then
                Exit Sub
            End If
            ' Cleared before the loop so detail tables from an earlier run are not mixed with this
            ' one.
            oDetailTables.Clear()

            Dim oQueryText As String
            Dim oRuleName As String
            Dim oSequence As Integer
            For Each oRow As UltraGridRow In DGV_RULES_EXECUTION.Rows
                ' Activating each row first makes DGV_RULES_EXECUTION.ActiveRow point at the rule
                ' being run, so code that reads the active row, such as UpdateResultsRowCount,
                ' sees this rule.
                oRow.Activate()

                oQueryText = oRow.Cells("Query").Value

                oRuleName = oRow.Cells("Name").Value
                oSequence = oRow.Cells("Sequence").Value
                ' Rules whose DevStatus contains "Do not publish" are skipped. Any exception ends
                ' the whole loop through the outer handler, so the rows after it are not run.
                If Not oRow.Cells("DevStatus").Value.ToString.Contains("Do not publish") Then
                    ' The RecordsAffected and Amount cells themselves are passed, not their
                    ' values.
                    ExecuteQuery(oSequence, oRuleName, oQueryText, oRow.Cells("RecordsAffected"), oRow.Cells("Amount"))
                End If

            Next


        Catch ex As Exception
            MsgBox("Error while running all steps " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editors back into the active definition row: the SQL editor as plain text, the
    ''' two rich text editors as HTML. It does nothing when no row is active.
    ''' </summary>
    Private Sub CaptureChangesInTexBoxes()
        Try
            If IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then
                Exit Sub
            End If

            If Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then
                Dim oMemoryStream As New MemoryStream
                UC_SqlEditor1.xamSyntaxEditor1.Document.Save(oMemoryStream)
                ' Save leaves the stream position at the end, so without this reset ReadToEnd
                ' would return an empty string.
                oMemoryStream.Position = 0
                Dim oSr As New StreamReader(oMemoryStream)
                DGV_RULES_DEFINITIONS.ActiveRow.Cells("Query").Value = oSr.ReadToEnd()
            End If

            If Not IsNothing(UC_TextEditorExplanation.XamRichTextEditor1.Document) Then
                Dim oMemoryStream As New MemoryStream
                UC_TextEditorExplanation.XamRichTextEditor1.Document.SaveToHtml(oMemoryStream)
                oMemoryStream.Position = 0
                Dim oSr As New StreamReader(oMemoryStream)
                DGV_RULES_DEFINITIONS.ActiveRow.Cells("Explanation").Value = oSr.ReadToEnd()
            End If

            If Not IsNothing(UC_TextEditorInternalNotes.XamRichTextEditor1.Document) Then
                Dim oMemoryStream As New MemoryStream
                UC_TextEditorInternalNotes.XamRichTextEditor1.Document.SaveToHtml(oMemoryStream)
                oMemoryStream.Position = 0
                Dim oSr As New StreamReader(oMemoryStream)
                DGV_RULES_DEFINITIONS.ActiveRow.Cells("InternalNotes").Value = oSr.ReadToEnd()
            End If

        Catch ex As Exception
            MsgBox("Error while capturing changes." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the active definition row into the editors, the reverse of CaptureChangesInTexBoxes.
    ''' If no row is active, the first line throws and the catch shows the message.
    ''' </summary>
    Private Sub ApplyValuesToRichTextBoxes()
        Try

            ' make sql editor empty when initializing
            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow.Cells("Query").Value) Then
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(DGV_RULES_DEFINITIONS.ActiveRow.Cells("Query").Value)
            Else
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText("")
            End If


            ' A fresh document is made for each field, so a null cell leaves the editor empty
            ' rather than showing the previous row's text.
            Dim oRichTextDocument As New RichTextDocument

            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow.Cells("Explanation").Value) Then
                Dim oText As String = DGV_RULES_DEFINITIONS.ActiveRow.Cells("Explanation").Value
                '' adding to html 
                Dim oByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(oText.ToCharArray)
                Dim oMemoryStream As MemoryStream = New MemoryStream(oByteArray)
                oRichTextDocument.LoadFromHtml(oMemoryStream)
            End If

            UC_TextEditorExplanation.XamRichTextEditor1.Document = oRichTextDocument


            Dim oRichTextDocument2 As New RichTextDocument

            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow.Cells("InternalNotes").Value) Then
                Dim oText As String = DGV_RULES_DEFINITIONS.ActiveRow.Cells("InternalNotes").Value
                '' adding to html 
                Dim oByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(oText.ToCharArray)
                Dim oMemoryStream As MemoryStream = New MemoryStream(oByteArray)
                oRichTextDocument2.LoadFromHtml(oMemoryStream)

            End If

            UC_TextEditorInternalNotes.XamRichTextEditor1.Document = oRichTextDocument2


        Catch ex As Exception
            MsgBox("Error while applying changes to rich textboxes." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub ImportPOAccrualFromVisual()
        Try
            ' sets dialog and takes result

            Dim oDialog As New OpenFileDialog()
            ' The pattern *.xls* matches .xls, .xlsx and .xlsm files. Cancelling the dialog exits
            ' before the table is touched.
            oDialog.Filter = "*.xlxs Files|*.xls*"
            Dim oWorkBook1 As New Workbook
            If oDialog.ShowDialog() = DialogResult.OK Then
                oFileName = oDialog.FileName
                If oFileName.Length > 0 Then
                    oWorkBook1 = Workbook.Load(oFileName)
                    UltraSpreadsheetPoAccrualImport.Workbook = oWorkBook1
                End If
            Else
                Exit Sub
            End If


            Dim oDt As DataTable = DsPoAccrual.PO_ACCRUAL_FROM_VISUAL
            ' Cleared so a new import replaces the earlier rows instead of adding to them.
            oDt.Clear()

            ' 1 represents the row where the data starts 
            Dim oRowIndex As Integer = 1

            ' Row 0 of the first worksheet holds the headers, and data starts at row index 1.
            Dim oUltraXlsCell As WorksheetCell = oWorkBook1.Worksheets(0).Rows(oRowIndex).Cells(0)
            Dim oNewRow As DsPoAccrual.PO_ACCRUAL_FROM_VISUALRow

            ' when there's no value in the cell, we exit the loop
            Do While Not IsNothing(oUltraXlsCell.Value)
                oNewRow = DsPoAccrual.PO_ACCRUAL_FROM_VISUAL.NewRow

                ' stroes the excel row number for reporting reasons
                oNewRow.EXCEL_LINE = oRowIndex


                For Each oColumn As DataColumn In DsPoAccrual.PO_ACCRUAL_FROM_VISUAL.Columns
                    ' Only header cells 0 to 40 (41 columns, A to AO) are checked. The match
                    ' ignores case and trims the header but not the column name.
                    For t = 0 To 40
                        ' oUltraXlsCell is reused for header lookups, so it is set back to column
                        ' A of the next row before the loop test.
                        oUltraXlsCell = oWorkBook1.Worksheets(0).Rows(0).Cells(t)
                        If Not IsNothing(oUltraXlsCell.Value) AndAlso oUltraXlsCell.Value.ToString.ToUpper.Trim = oColumn.ColumnName.ToUpper Then
                            ' this makes a match on the excel header vs the datatable header
                            ' gets the cell from the current line in excel
                            oUltraXlsCell = oWorkBook1.Worksheets(0).Rows(oRowIndex).Cells(t)
                            If Not IsNothing(oUltraXlsCell.Value) Then
                                'sets the cell value in the data table
                                If oColumn.ColumnName.ToUpper = "RECEIVED_DATE" Then
                                    ' The "-00.00.00.000000" suffix is removed before CDate. A
                                    ' value without that suffix goes to CDate unchanged.
                                    oNewRow.Item(oColumn) = CDate(oUltraXlsCell.Value.ToString.Replace("-00.00.00.000000", ""))
                                Else
                                    ' Other columns take the raw cell value. A value the column
                                    ' type rejects throws and ends the import, but rows already
                                    ' added stay in the table.
                                    oNewRow.Item(oColumn) = oUltraXlsCell.Value
                                End If

                            End If
                        End If
                    Next
                Next

                DsPoAccrual.PO_ACCRUAL_FROM_VISUAL.Rows.Add(oNewRow)

                oRowIndex += 1

                oUltraXlsCell = oWorkBook1.Worksheets(0).Rows(oRowIndex).Cells(0)
            Loop

            ' applies default format to datagridview
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS_SUMMARY, True)

            ' Only reached when every row was read without an exception. The filled table is
            ' handed on before steps 4 and 5 run.
            oPOAccrualHelper.GetInfoFromImportFromVisual(DsPoAccrual.PO_ACCRUAL_FROM_VISUAL)

            ' if everything is ok
            Step_4_GetTotalPoAccrualAccEndingPeriod()
            Step_5_UpdateLblPoAccrualSummary()

        Catch ex As Exception
            MsgBox("Error while importing PO Accrual from Visual." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

#End Region

#Region "Events"
    Private Sub BtnLoadFromFile_Click(sender As Object, e As EventArgs) Handles BtnLoadFromFile.Click

        LoadPackagefromFile()
    End Sub

    Private Sub BtnRefreshFromClould_Click(sender As Object, e As EventArgs) Handles BtnRefreshFromClould.Click
        Try
            Dim oPackageId As Integer
            ' A blank package id is passed as -1. Non-numeric text makes CInt throw, which the
            ' catch reports.
            If String.IsNullOrWhiteSpace(TbPackageId.Text) Then
                oPackageId = -1
            Else
                oPackageId = CInt(TbPackageId.Text)
            End If
            LoadPackageFromCloud(oPackageId)
        Catch ex As Exception
            MsgBox("Error while refreshing from cloud. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Async Sub BtnSaveRules_Click(sender As Object, e As EventArgs) Handles BtnSaveRules.Click

        Try

            ' 9999 marks "no active row".
            Dim oRowIndex As Integer = 9999

            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then
                oRowIndex = DGV_RULES_DEFINITIONS.ActiveRow.Index
            End If


            ' Activating a neighbouring row and then the original one moves the grid off the
            ' edited row, which commits its pending edits. For example, active row 3 activates 2
            ' then 3, and active row 0 activates 1 then 0. With no active row, or fewer than two
            ' rows, UpdateData commits directly instead.
            If oRowIndex = 9999 OrElse DGV_RULES_DEFINITIONS.Rows.Count < 2 Then
                DGV_RULES_DEFINITIONS.UpdateData()
            ElseIf oRowIndex = 0 Then
                DGV_RULES_DEFINITIONS.Rows(1).Activated = True
                DGV_RULES_DEFINITIONS.Rows(0).Activated = True
            Else
                DGV_RULES_DEFINITIONS.Rows(oRowIndex - 1).Activated = True
                DGV_RULES_DEFINITIONS.Rows(oRowIndex).Activated = True
            End If


            oPoAccrualPackageDTO.LastUpdated = Now()
            ' The Id works as the version number shown in the labels below, so a package at 14 is
            ' saved as 15.
            oPoAccrualPackageDTO.Id += 1

            For Each oStep As PoAccrualProcessingStepDTO In oPoAccrualPackageDTO.PoAccrualProcessingSteps
                ' resets affected records and amount
                oStep.RecordsAffected = 0
                oStep.Validate()

                ' Dates before 1500, such as an unset Date value, are treated as never stamped and
                ' get the current time.
                If oStep.LastModified < CDate("1/1/1500") Then
                    oStep.LastModified = Now()
                End If
            Next


            ' A file save failure is only reported. The cloud post is still tried, and the labels
            ' are updated whatever either save returns.
            If Not oGenericPackageManager.SavePOAccrualPackageToFileOk(oPoAccrualPackageDTO, LocalPOAccrualPackageFileCompleteFileNameWithPath, LocalPOAccrualPackageFileCompleteFileNameWithPathNotEncrypted, BMScommon.TorsatraSharedData.AuditPackagesBackupsFolder) Then
                MsgBox("There was a problem saving the package to file.", MsgBoxStyle.Information, "BMS365")
            End If

            If Await oGenericPackageManager.PostDataAsJsonFromBodyHttpClientAsync(oPoAccrualPackageDTO) Then
                MsgBox("Package saved.", MsgBoxStyle.Information, "BMS365")
            Else
                MsgBox("There was a problem saving the package to the cloud.", MsgBoxStyle.Information, "BMS365")
            End If

            LblPoAccrualPackageSummary.Text = "Version: " & oPoAccrualPackageDTO.Id & " - Total Tests: Tests: " & oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count & " (Just saved)"
            LblPoAccrualPackageSummaryExecution.Text = "Version: " & oPoAccrualPackageDTO.Id & " - Total Tests: Tests: " & oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count & " (Just saved)"
        Catch ex As Exception
            MsgBox("Error while saving changes " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try


    End Sub

    Private Sub BtnAddNewRule_Click(sender As Object, e As EventArgs) Handles BtnAddNewRule.Click
        DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).AddNew()
    End Sub

    Private Sub BtnExportSteps_Click(sender As Object, e As EventArgs) Handles BtnExportSteps.Click
        InfraWinHelper.ExcelExporterCommon(DGV_RULES_DEFINITIONS, "", False, False)
    End Sub

    Private Sub ultraToolbarsManagerPoAccrual_ToolClick(sender As Object, e As ToolClickEventArgs) Handles ultraToolbarsManagerPoAccrual.ToolClick
        Select Case e.Tool.Key
            Case "Export Details"
                InfraWinHelper.ExcelExporterCommon(DGV_RESULTS, "", False, False)

            Case "RunAll"
                ' The Reconciliation tab is selected before the steps run, so the results grid is
                ' visible while they execute.
                MainTabControl.Tabs.Item("Reconciliation").Selected = True
                RunAllSteps()

            Case "Remove Filters"

                DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_RULES_EXECUTION.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_RESULTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                ' Recounted because clearing filters changes how many results rows are filtered
                ' in.
                UpdateResultsRowCount()
            Case "Import PO Accrual"
                MainTabControl.Tabs.Item("PO Accrual Import from Visual").Selected = True
                ImportPOAccrualFromVisual()
            Case "Reconciliation Steps"
                Dim oDialog As New FPOAccrualReconciliationStepsCheatSheet
                If oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count > 0 Then
                    ' Find returns Nothing when no step has Sequence 0, and the dialog is then
                    ' shown without setting TextToDisplay.
                    If Not IsNothing(oPoAccrualPackageDTO.PoAccrualProcessingSteps.Find(Function(oStep) oStep.Sequence = 0)) Then
                        oDialog.TextToDisplay = oPoAccrualPackageDTO.PoAccrualProcessingSteps.Find(Function(oStep) oStep.Sequence = 0).Explanation
                    End If
                End If

                oDialog.ShowDialog()

        End Select
    End Sub

#End Region


End Class
