' Runs a PO accrual reconciliation form. It loads a package of SQL processing steps from a local
' file or the cloud and builds a SYSADM connection string for the chosen database. It then fills
' in the site, accrual account, accounting periods and ending account balance, and runs each
' step's query on demand. Choosing a database calls Starting, which runs Step_0 to Step_5 in
' order; site and date changes rerun only the steps that depend on them. State is shared through
' form fields: oPoAccrualPackageDTO, oDetailTables, oPoAccrualAccount, CstringSysadmPoAccrual and
' FormLoaded. A background worker compares package ids, and on completion downloads and saves a
' newer package.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports BMScommon.TorsatraSharedData
Imports BMScommon.Models.PoAccrual
Imports BMScommon.SqlScriptsExecutor
Imports TorroRo
Imports Infragistics.Win.UltraWinGrid

Partial Public Class FPOAccrual2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only on the "BtnRun" button column. The row's RecordsAffected and Amount cells are
    ''' passed to ExecuteQuery so it writes the step's results back into the same row that was
    ''' clicked.
    ''' </summary>
    Private Sub DGV_RULES_EXCECUTION_ClickCellButton(sender As Object, e As CellEventArgs) Handles DGV_RULES_EXECUTION.ClickCellButton
        Try
            If e.Cell.Column.Key = "BtnRun" Then
                Dim oQuery = CType(e.Cell.Row.Cells("Query").Value, String)
                Dim oStepName = CType(e.Cell.Row.Cells("Name").Value, String)
                Dim Sequence = CType(e.Cell.Row.Cells("Sequence").Value, Integer)
                ExecuteQuery(CStr(Sequence), oStepName, oQuery, e.Cell.Row.Cells("RecordsAffected"), e.Cell.Row.Cells("Amount"))
                InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
                InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)
            End If
        Catch ex As Exception
            ' A failing step is reported in a message box and is not retried; the other rows keep
            ' their values.
            MsgBox("Error while running step " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' ExecuteQuery writes step amounts into the Amount cells, which changes this grid's summary,
    ''' so the totals panel is recomputed and TbTotSteps and TbUnaccounted stay current.
    ''' </summary>
    Private Sub DGV_RULES_EXCECUTION_SummaryValueChanged(sender As Object, e As SummaryValueChangedEventArgs) Handles DGV_RULES_EXECUTION.SummaryValueChanged
        Step_5_UpdateLblPoAccrualSummary()
    End Sub

    Private Sub DGV_RESULTS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_RESULTS.AfterRowFilterChanged
        UpdateResultsRowCount()
    End Sub

    ''' <summary>
    ''' Cached step results belong to the old period, so they are cleared. The account balance is
    ''' not refetched because Step_4 reads only the end date.
    ''' </summary>
    Private Sub CMBO_START_DATE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_START_DATE.ValueChanged
        Step_0_ClearData()
        Step_5_UpdateLblPoAccrualSummary()
    End Sub

    ''' <summary>
    ''' Step_4 takes its balance date from CMBO_END_DATE, so the balance is refetched before the
    ''' summary is rebuilt.
    ''' </summary>
    Private Sub CMBO_END_DATE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_END_DATE.ValueChanged
        Step_0_ClearData()
        Step_4_GetTotalPoAccrualAccEndingPeriod()
        Step_5_UpdateLblPoAccrualSummary()
    End Sub

    ''' <summary>
    ''' A new database needs a new connection string and fresh sites, account and periods, so
    ''' everything is rebuilt through Starting.
    ''' </summary>
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Starting()
        Step_5_UpdateLblPoAccrualSummary()
    End Sub

    ''' <summary>
    ''' Order matters here: Step_2 sets oPoAccrualAccount and Step_3 rebinds the end-date list, and
    ''' Step_4 then uses both to fetch the balance.
    ''' </summary>
    Private Sub CMBO_SITE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_SITE.ValueChanged
        Step_0_ClearData()
        Step_2_GetPoAccrualAccount()
        Step_3_GetAccountingPeriods()
        Step_4_GetTotalPoAccrualAccEndingPeriod()
        Step_5_UpdateLblPoAccrualSummary()
    End Sub

    ''' <summary>
    ''' Index 0 brings the import spreadsheet in front of the summary grid; any other index brings
    ''' the summary grid in front.
    ''' </summary>
    Private Sub OP_ExcelTable_ValueChanged(sender As Object, e As EventArgs) Handles OP_ExcelTable.ValueChanged
        If OP_ExcelTable.CheckedIndex = 0 Then
            UltraSpreadsheetPoAccrualImport.BringToFront()
        Else
            DGV_RESULTS_SUMMARY.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' When unchecked, a condition hides steps whose DevStatus contains "Do not publish". When
    ''' checked, every condition on that column is cleared, so those steps show again.
    ''' </summary>
    Private Sub ChkAllowRunningDoNotDeploy_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAllowRunningDoNotDeploy.CheckedChanged
        If ChkAllowRunningDoNotDeploy.Checked = False Then
            DGV_RULES_EXECUTION.DisplayLayout.Bands(0).ColumnFilters("DevStatus").FilterConditions.Add(FilterComparisionOperator.DoesNotContain, "Do not publish")
        Else
            DGV_RULES_EXECUTION.DisplayLayout.Bands(0).ColumnFilters("DevStatus").FilterConditions.Clear()
        End If

        DGV_RULES_EXECUTION.Refresh()
    End Sub

    Private Sub DGV__AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_RESULTS.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
    End Sub

    ''' <summary>
    ''' Builds the grid caption from the friendly name in the grid's Tag plus the count of visible
    ''' non-group-by rows, for example "Results (12)".
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()
        DGV_RESULTS.Text = TryCast(DGV_RESULTS.Tag, TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName & " (" & CStr(DGV_RESULTS.Rows.FilteredInNonGroupByRowCount) & ")"
    End Sub
#Region "Background Worker Methods"

    'Check if there is a new package in the cloud 
    Private Sub Worker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Worker.DoWork
        ' Runs on the worker thread, so it only reports progress and sets the flag; the label is
        ' updated in ProgressChanged. Any exception leaves oNewPOAccrualPkgAvailable unchanged, so
        ' no update is applied.
        Try
            Worker.ReportProgress(0, "Checking for updates...")
            If LastPackageIdFromFile < oGenericPackageManager.GetLastPOPackageId() Then
                oNewPOAccrualPkgAvailable = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ProgressChanged is raised on the thread that started the worker, so the label is set here
    ''' rather than in DoWork.
    ''' </summary>
    Private Sub Worker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles Worker.ProgressChanged
        LBL_NOW_DOING.Text = e.UserState.ToString()
    End Sub

    ''' <summary>
    ''' For a newer package, the latest one (id -1) is loaded and saved to the encrypted file, the
    ''' unencrypted file and the backup folder. The flag is reset only when the save reports
    ''' success.
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        Try
            If oNewPOAccrualPkgAvailable Then
                LoadPackageFromCloud(-1)
                If oPoAccrualPackageDTO IsNot Nothing AndAlso oGenericPackageManager.SavePOAccrualPackageToFileOk(oPoAccrualPackageDTO, LocalPOAccrualPackageFileCompleteFileNameWithPath, LocalPOAccrualPackageFileCompleteFileNameWithPathNotEncrypted, AuditPackagesBackupsFolder) Then
                    LBL_NOW_DOING.Text = "PO Accrual updated to v" & CType(oPoAccrualPackageDTO.Id, String)
                    oNewPOAccrualPkgAvailable = False
                End If
            Else
                LBL_NOW_DOING.Text = "Current PO Accrual v" & CType(oPoAccrualPackageDTO.Id, String)
            End If

        Catch ex As Exception

        End Try


    End Sub

#End Region
    ''' <summary>
    ''' The result replaces the current package and is bound to the binding source so the rule grids
    ''' show its steps. "(Cl)" in the labels marks a cloud load, as "(From file)" marks a file load.
    ''' If the load call throws, the previous package stays in place.
    ''' </summary>
    Private Sub LoadPackageFromCloud(ByVal id As Integer)
        Try
            oPoAccrualPackageDTO = oGenericPackageManager.LoadPOACcrualPackageFromCloud(id)
            POAccrualProcessorBindingSource.DataSource = oPoAccrualPackageDTO


            LblPoAccrualPackageSummary.Text = "Version: " & oPoAccrualPackageDTO.Id & " - Total Tests:" & " Tests: " & oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count & " (Cl)"
            LblPoAccrualPackageSummaryExecution.Text = "Version: " & oPoAccrualPackageDTO.Id & " - Total Tests:" & " Tests: " & oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count & " (Cl)"
            SortGrids(DGV_RULES_DEFINITIONS)
            SortGrids(DGV_RULES_EXECUTION)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadPackagefromFile()
        Try
            oPoAccrualPackageDTO = New PoAccrualPackageDTO
            ' With no local file, the package is a new empty DTO with Id 1. It is not bound and
            ' the labels are left as they were.
            If Not IO.File.Exists(LocalPOAccrualPackageFileCompleteFileNameWithPath) Then
                'DO NOT put messageboxes to inform. That goes inside the Event SAVE.
                oPoAccrualPackageDTO.Id = 1
                Exit Sub
            End If

            'Still here? then load it form file then
            oPoAccrualPackageDTO = oGenericPackageManager.GenericLoadPackageFromFile(Of PoAccrualPackageDTO)(LocalPOAccrualPackageFileCompleteFileNameWithPath)
            ' Binding here is what makes DGV_RULES_DEFINITIONS and DGV_RULES_EXECUTION show the
            ' loaded steps before they are sorted.
            POAccrualProcessorBindingSource.DataSource = oPoAccrualPackageDTO

            LblPoAccrualPackageSummary.Text = "Version: " & oPoAccrualPackageDTO.Id & " - Total Tests:" & " Tests: " & oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count & " (From file)"
            LblPoAccrualPackageSummaryExecution.Text = "Version: " & oPoAccrualPackageDTO.Id & " - Total Tests:" & " Tests: " & oPoAccrualPackageDTO.PoAccrualProcessingSteps.Count & " (From file)"
            SortGrids(DGV_RULES_DEFINITIONS)
            SortGrids(DGV_RULES_EXECUTION)
        Catch ex As Exception
            MsgBox("Error while loading package from file" & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Everything should start here
    ''' </summary>
    Private Sub Starting()
        ' Results are cleared before the FormLoaded check, so even a call made during form setup
        ' resets step values. The rest needs the form's controls and connection data, so it waits
        ' until the form is loaded.
        Try
            Step_0_ClearData()

            'Now Some validations.   If the Form is not loaded do nothing
            If FormLoaded = False Then Exit Sub


            ' Every later query in this class (Step_2, ExecuteQuery) uses this string. It points
            ' at the server in SqlServerName and the database chosen in CMBO_DATABASES, with a
            ' 15-second connect timeout.
            CstringSysadmPoAccrual = "Data Source=" & SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;" &
                                   "User ID=SYSADM;Password=" & SysadmPassword & ";Connect Timeout=15"

            'Set the new connection strin in the VisualInfoAllapps 
            oVisualInfoAllApps.ConnectionStringSysadmSql = CstringSysadmPoAccrual

            'Refresh the VisualInfoAllApps. ( Not in Base User Connection) but in Sysadm 
            oVisualInfoAllApps.RefreshVisualInfo()

            'Set the oVisualInfoAllApps in oFinHelperCommons
            oFinHelperCommon.oVisualInfoAllApps = oVisualInfoAllApps

            ' Each step depends on the one before: the site list feeds the account query, the
            ' account and the rebound end date feed the balance, and the balance feeds the
            ' summary.
            Step_1_PopulateSiteList()
            Step_2_GetPoAccrualAccount()
            Step_3_GetAccountingPeriods()
            Step_4_GetTotalPoAccrualAccEndingPeriod()
            Step_5_UpdateLblPoAccrualSummary()

        Catch ex As Exception
            MsgBox("Error while starting PO Accrual " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Emptying oDetailTables makes ExecuteQuery build new tables. Resetting RecordsAffected and
    ''' Amount on every step DTO blanks those cells in the bound grid. Errors here are ignored.
    ''' </summary>
    Private Sub Step_0_ClearData()
        Try
            'Clear the datatables
            oDetailTables.Clear()
            'Clear the records Affected and Amounts cells.
            For Each s As PoAccrualProcessingStepDTO In oPoAccrualPackageDTO.PoAccrualProcessingSteps
                s.RecordsAffected = Nothing
                s.Amount = Nothing
            Next


            'Sort Grid.... again!!
            SortGrids(DGV_RULES_DEFINITIONS)
            SortGrids(DGV_RULES_EXECUTION)


            'Start with Results instead of execution. 
            DGV_RULES_EXECUTION.Rows(1).Activate()
            DGV_RULES_EXECUTION.Rows(0).Activate()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Step_1_PopulateSiteList()
        Try
            CMBO_SITE.Items.Clear()

            If oVisualInfoAllApps.DbVersion < 709 Then
                CMBO_SITE.Visible = False
                LblSite.Visible = False
                Exit Sub
            Else
                CMBO_SITE.Visible = True
                LblSite.Visible = True
            End If



            If oVisualInfoAllApps.Sites.Count > 0 Then
                For Each s As String In oVisualInfoAllApps.Sites
                    CMBO_SITE.Items.Add(s)
                Next
            End If

            'Set the first as default
            CMBO_SITE.SelectedItem = CMBO_SITE.Items(0)
        Catch ex As Exception
            MsgBox("Error while gathering sites " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub Step_2_GetPoAccrualAccount()
        Try
            Dim oSql = ""
            Dim oSqlCommand = New SqlCommand

            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim x = <s><![CDATA[

SELECT        GL_INTERFACE_ACCT.GL_ACCOUNT_ID, GL_INTERFACE_ACCT.GL_ACCOUNT_ID + ' - ' + ACCOUNT.DESCRIPTION AS [Desc]
FROM            GL_INTERFACE_ACCT INNER JOIN
                         ACCOUNT ON GL_INTERFACE_ACCT.GL_ACCOUNT_ID = ACCOUNT.ID
WHERE        (GL_INTERFACE_ACCT.INTERFACE_ID = 'PO_ACCRUAL')
GROUP BY GL_INTERFACE_ACCT.GL_ACCOUNT_ID, GL_INTERFACE_ACCT.GL_ACCOUNT_ID + ' - ' + ACCOUNT.DESCRIPTION

 ]]></s>
                oSql = x.Value
            Else
                Dim x = <s><![CDATA[

SELECT        GL_INTERFACE_ACCT.GL_ACCOUNT_ID, GL_INTERFACE_ACCT.GL_ACCOUNT_ID + ' - ' + ACCOUNT.DESCRIPTION AS [Desc]
FROM            GL_INTERFACE_ACCT INNER JOIN
                         ACCOUNT ON GL_INTERFACE_ACCT.GL_ACCOUNT_ID = ACCOUNT.ID
WHERE        (GL_INTERFACE_ACCT.INTERFACE_ID = 'PO_ACCRUAL') AND (GL_INTERFACE_ACCT.SITE_ID = @SITE_ID)
GROUP BY GL_INTERFACE_ACCT.GL_ACCOUNT_ID, GL_INTERFACE_ACCT.GL_ACCOUNT_ID + ' - ' + ACCOUNT.DESCRIPTION

 ]]></s>
                oSql = x.Value

                If String.IsNullOrWhiteSpace(CStr(CMBO_SITE.Value)) Then
                    MsgBox("Please select a Site Id", MsgBoxStyle.Information, "BMS365")
                    ' Returning here skips the summary refresh and leaves the account unchanged
                    ' until a site is chosen.
                    Exit Sub
                Else
                    oSqlCommand.Parameters.Add("@SITE_ID", SqlDbType.VarChar)
                    oSqlCommand.Parameters("@SITE_ID").Value = CMBO_SITE.Value
                End If
            End If


            oSqlCommand.CommandText = oSql
            Dim oTable = New DataTable
            GenericTableFillerSql(oTable, oSqlCommand, CstringSysadmPoAccrual, True)
            oSqlCommand = Nothing
            If oTable.Rows.Count > 0 Then
                ' Only the first returned account is used when the interface maps several.
                oPoAccrualAccount = CStr(oTable.AsEnumerable().ElementAtOrDefault(0).Item("GL_ACCOUNT_ID"))
                oPoAccrualAccountDesc = CStr(oTable.AsEnumerable().ElementAtOrDefault(0).Item("Desc"))
            End If

            Step_5_UpdateLblPoAccrualSummary()
        Catch ex As Exception
            MsgBox("Error while determining PO Accrual Account" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    ''' <summary>
    ''' The site is "" for schemas below 709 and the combo value otherwise.
    ''' </summary>
    Private Sub Step_3_GetAccountingPeriods()
        Try
            Dim oSite As String
            If oVisualInfoAllApps.DbVersion < 709 Then
                oSite = ""
            Else
                oSite = CStr(CMBO_SITE.Value)
            End If

            Dim oAccountingPeriodTable = New DataTable
            oAccountingPeriodTable = oFinHelperCommon.GetAccountingPeriods(oSite)

            If Not IsNothing(oAccountingPeriodTable) Then
                ' The same period table feeds both lists, so they hold the same period rows: the
                ' start list shows and returns BEGIN_DATE, the end list END_DATE. If Nothing comes
                ' back, both lists keep their previous source.
                CMBO_START_DATE.DataSource = oAccountingPeriodTable
                CMBO_START_DATE.DisplayMember = "BEGIN_DATE"
                CMBO_START_DATE.ValueMember = "BEGIN_DATE"

                CMBO_END_DATE.DataSource = oAccountingPeriodTable
                CMBO_END_DATE.DisplayMember = "END_DATE"
                CMBO_END_DATE.ValueMember = "END_DATE"
            End If

        Catch ex As Exception
            MsgBox("Error while getting accounting periods " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    Private Sub Step_4_GetTotalPoAccrualAccEndingPeriod()
        Try
            ' The balance is reset before the early exits, so an unloaded form or an empty end
            ' date shows 0 instead of a balance from earlier choices.
            oPoAccrualAccBalanceEndingPeriod = 0
            'If the Form is not loaded do nothing
            If FormLoaded = False Then Exit Sub
            If IsNothing(CMBO_END_DATE.Value) Then Exit Sub

            oPoAccrualAccBalanceEndingPeriod = oFinHelperCommon.GetAccountBalanceValue(oPoAccrualAccount, CType(CMBO_END_DATE.Value, Date), CType(CMBO_SITE.Value, String), oVisualInfoAllApps.SystemCurrency, oVisualInfoAllApps.ManufacturingEntityId)

        Catch ex As Exception
            MsgBox("Error while getting Total PO Accrual Acc Balance " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Worked example: balance -5000 and VisualImport_TotalPOAccrual 4200 give a sub-ledger of
    ''' -4200 and a difference of -5000 - (-4200) = -800. Step totals of -300 then leave -500
    ''' unaccounted.
    ''' </summary>
    Private Sub Step_5_UpdateLblPoAccrualSummary()
        Try
            If FormLoaded = False Then Exit Sub
            LblPoAccrualSummary.Text = "PO Accrual Account: " & oPoAccrualAccountDesc

            'Get the query sum for Total Query Amount.  If any
            If DGV_RULES_EXECUTION.DisplayLayout.Bands(0).Summaries.Exists("SumTotalAmountFromQueries") Then
                ' If the grid has no "SumTotalAmountFromQueries" summary, the step total counts as
                ' 0.
                oTotalAmountFromQueries = CType(DGV_RULES_EXECUTION.Rows.SummaryValues.Item("SumTotalAmountFromQueries").Value, Decimal)
            Else
                oTotalAmountFromQueries = 0
            End If

            ''Make the difference between the total Accrual Account Balance and the Total Computed from the Queries Data + Total in the Table
            Dim oDifference As Decimal = 0D

            oDifference = oPoAccrualAccBalanceEndingPeriod - (-(oPOAccrualHelper.VisualImport_TotalPOAccrual))


            'Update the fields in the PanelAccruralPoSummary
            TbPoAccrualAccBalanceEndingPeriod.Value = oPoAccrualAccBalanceEndingPeriod.ToString("C2")
            TbSubLedgerTotalAmnt.Value = (-(oPOAccrualHelper.VisualImport_TotalPOAccrual)).ToString("C2")
            TbDifference.Value = oDifference.ToString("C2")
            TbTotSteps.Value = oTotalAmountFromQueries.ToString("C2")
            TbUnaccounted.Value = (oDifference - oTotalAmountFromQueries).ToString("C2")
        Catch ex As Exception
            MsgBox("Error while updating PO Accrual Summary    " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Queries whose text contains "No Query Required" are skipped. Each step's rows go into a
    ''' table named "dt_" plus its sequence, which is cleared and reused on a rerun and kept in
    ''' oDetailTables until Step_0 empties it.
    ''' </summary>
    Private Sub ExecuteQuery(ByVal Sequence As String, ByVal StepName As String, ByVal oQuery As String, ByRef oRecordAffectCell As UltraGridCell, ByRef oAmountCell As UltraGridCell)
        Try
            If Not AreInitialParametersOk() Then
                Exit Sub
            End If
            If oQuery.Contains("No Query Required") Then
                Exit Sub
            End If

            LBL_NOW_DOING.Text = "Executing Step " & StepName
            LBL_NOW_DOING.Refresh()
            Dim oDetailtableName = "dt_" & Sequence

            Dim oDetailTable As DataTable

            If oDetailTables.Exists(Function(x) x.TableName = oDetailtableName) Then
                oDetailTable = oDetailTables.Find(Function(x) x.TableName = oDetailtableName)
                oDetailTable.Clear()
            Else
                oDetailTable = New DataTable
                oDetailTable.TableName = oDetailtableName
                oDetailTables.Add(oDetailTable)
            End If
            ' With CaseSensitive off, string comparisons inside this DataTable ignore case.
            oDetailTable.CaseSensitive = False


            Dim oSqlCommand = New SqlCommand

            oSqlCommand.CommandText = oQuery
            ' All four parameters are added every time, so any step query may refer to any of
            ' them. The dates come from the oStartDate and oEndDate fields.
            oSqlCommand.Parameters.Add("@START_DATE", SqlDbType.DateTime)
            oSqlCommand.Parameters.Add("@END_DATE", SqlDbType.DateTime)
            oSqlCommand.Parameters.Add("@PO_ACCRUAL_ACCOUNT_ID", SqlDbType.VarChar)
            oSqlCommand.Parameters.Add("@SITE_ID", SqlDbType.VarChar)

            oSqlCommand.Parameters("@START_DATE").Value = oStartDate
            oSqlCommand.Parameters("@END_DATE").Value = oEndDate
            oSqlCommand.Parameters("@PO_ACCRUAL_ACCOUNT_ID").Value = oPoAccrualAccount

            ' An empty site list leaves the combo without a value, and "" is sent for @SITE_ID.
            If IsNothing(CMBO_SITE.Value) Then
                oSqlCommand.Parameters("@SITE_ID").Value = ""
            Else
                oSqlCommand.Parameters("@SITE_ID").Value = CMBO_SITE.Value
            End If

            GenericTableFillerSql(oDetailTable, oSqlCommand, CstringSysadmPoAccrual, True)
            oSqlCommand = Nothing 'No longer needed.

            LBL_NOW_DOING.Text = ""
            LBL_NOW_DOING.Refresh()

            DGV_RESULTS.DataSource = oDetailTable
            ' RecordsAffected holds the number of rows the query returned, not a count of rows it
            ' changed.
            oRecordAffectCell.Value = oDetailTable.Rows.Count
            DGV_RESULTS.DisplayLayout.Bands(0).Summaries.Clear()


            'Add Summaries and values
            Dim noGroupsBand = DGV_RESULTS.DisplayLayout.Bands(0)
            ' Any column whose key contains AMOUNT or AMNT, in any case, gets a Sum summary keyed
            ' "S" plus the upper-case key, so "Cogs_Amnt" becomes "SCOGS_AMNT".
            For Each oColumn As UltraGridColumn In DGV_RESULTS.DisplayLayout.Bands(0).Columns
                If oColumn.Key.ToUpper.Contains("AMOUNT") OrElse oColumn.Key.ToUpper.Contains("AMNT") Then
                    'Always Create an sMm Summary
                    noGroupsBand.Summaries.Add("S" & oColumn.Key.ToUpper, SummaryType.Sum, noGroupsBand.Columns(oColumn.Key))
                End If
            Next

            'With all the summaries created, are we missing that column summary for the
            'COGS_AMNT?  Each row should have a value in the sum. So now, we need to enter that 
            'into the Amount of the dgv_Rules_execution
            For Each s As SummaryValue In DGV_RESULTS.Rows.SummaryValues
                If s.Key.ToUpper.Contains("AMOUNT") OrElse s.Key.ToUpper.Contains("AMNT") Then
                    oAmountCell.Value = s.Value
                End If
            Next

            ' The caption shows the step name and the visible row count, for example "Receipts
            ' (37)".
            DGV_RESULTS.Text = StepName & " (" & CStr(DGV_RESULTS.Rows.FilteredInNonGroupByRowCount) & ")"

            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
            InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)

        Catch ex As Exception
            ' The message names the step's sequence so the failing row can be found in the grid.
            MsgBox("Error while executing Rule " & Sequence & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")

        End Try
    End Sub

End Class
