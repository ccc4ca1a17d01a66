' The control edits one mapping definition: it loads the definition's settings into form fields
' and a spreadsheet, lets the user browse active posting-level accounts from a chosen master
' database, and writes the fields and workbook back. The caller sets oCurrentMappingDefinition,
' then calls UpdateUIFromMappingDefinitonAndLoadExcelFile to fill the UI, and later calls
' UpdateMappingDefinitonFromUIAndSaveExcelFile and checks IsMappingWellDefined. A change of
' database in the combo runs GET_ACCOUNTS_MASTER, which builds a connection string, refreshes
' oVisualInfoAllApps and refills ACCOUNT_MASTER. The account-count label is recomputed after each
' load, filter change and filter clear.
Imports Infragistics
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Public Class UC_ExcelMapper
    ''' <summary>
    ''' Connection string built by the last GET_ACCOUNTS_MASTER call and reused for the account
    ''' fill.
    ''' </summary>
    Dim oCSTRING_SYSADM_CONSOLIDATOR_MASTER As String
    Dim oVisualInfoAllApps As BMScommon.VisualInfoAllApps
    ''' <summary>
    ''' Must be set before either Update method runs, since both read and write it without a null
    ''' check.
    ''' </summary>
    Public oCurrentMappingDefinition As MappingDefiniton
    Private Sub UC_AccountMapper_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' GET_ACCOUNTS_MASTER uses this object, so the combo value should only change after
            ' Load has run.
            oVisualInfoAllApps = New BMScommon.VisualInfoAllApps

        Catch ex As Exception
            MsgBox("Error while opening the tree builder." + vbCrLf + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking selects a single cell, drag extends the selection, row selectors are shown, and
    ''' selected cells are painted red.
    ''' </summary>
    Private Sub DGV_MASTER_ACCOUNTS_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DGV_MASTER_ACCOUNTS.InitializeLayout
        e.Layout.Override.FilterUIProvider = UltraGridFilterUIProvider1
        e.Layout.Bands(0).Override.SelectTypeCell = SelectType.SingleAutoDrag
        e.Layout.Override.CellClickAction = CellClickAction.CellSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.SelectedCellAppearance.BackColor = Color.Red
    End Sub
    Private Sub CMBO_DATABASES_MASTER_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES_MASTER.ValueChanged
        GET_ACCOUNTS_MASTER()
    End Sub
    ''' <summary>
    ''' Each handled key leaves edit mode, moves, and marks the event handled so the grid does not
    ''' also move on its own, then edits the new cell; Enter acts like Down, and Left/Right follow
    ''' tab order.
    ''' </summary>
    Private Sub DGV_MASTER_ACCOUNTS_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV_MASTER_ACCOUNTS.KeyDown
        Select Case e.KeyValue
            Case 38 ' Up arrow
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case 40 ' Down arrow
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case 13  ' Enter key
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case 39 ' Right arrow
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case 37 ' Left arrow
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(UltraGridAction.EnterEditMode, False, False)
        End Select
    End Sub
    Private Sub DGV_MASTER_ACCOUNTS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_MASTER_ACCOUNTS.AfterRowFilterChanged
        ' FilteredInNonGroupByRowCount counts rows that pass the filters and leaves out group-by
        ' rows; Refresh repaints the label at once.
        LBL_DGV_MASTER_ACCOUNTS.Text = "Posting Level Accounts (active): " & DGV_MASTER_ACCOUNTS.Rows.FilteredInNonGroupByRowCount
        LBL_DGV_MASTER_ACCOUNTS.Refresh()
    End Sub
    ''' <summary>
    ''' Any mouse button press opens the path with the shell's default handler; the existence check
    ''' turns a missing file into an information message rather than an exception.
    ''' </summary>
    Private Sub TB_EXCEL_FILE_COMPLETE_NAME_MouseDown(sender As Object, e As MouseEventArgs) Handles TB_EXCEL_FILE_COMPLETE_NAME.MouseDown
        Try
            If My.Computer.FileSystem.FileExists(Me.TB_EXCEL_FILE_COMPLETE_NAME.Text) = False Then
                MsgBox("The Mapping Excel file cannot be found...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            Dim argument As String = Me.TB_EXCEL_FILE_COMPLETE_NAME.Text
            System.Diagnostics.Process.Start(argument)
        Catch ex As Exception
            MsgBox("Error while trying to open excel file " + vbCrLf + ex.Message, vbCritical, "TORSATRA365")

        End Try
    End Sub

    Public Sub UpdateUIFromMappingDefinitonAndLoadExcelFile()
        Try
            ' The list comes from a comma-separated setting, so "DB1,DB2" gives two entries; Split
            ' does not trim, so "DB1, DB2" yields " DB2".
            Me.CMBO_DATABASES_MASTER.DataSource = (AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(New Char() {","c}))
            ' Assigning Value can raise ValueChanged, which reloads the master accounts for this
            ' database.
            Me.CMBO_DATABASES_MASTER.Value = Me.oCurrentMappingDefinition.MasterDB
            Me.TB_SEC_FRIENDLY_NAME.Text = Me.oCurrentMappingDefinition.MappedFriendlyName
            Me.TB_EXCEL_FILE_COMPLETE_NAME.Text = Me.oCurrentMappingDefinition.ExcelFileName
            Me.Chk_Disabled.Checked = Me.oCurrentMappingDefinition.IsDisabled
            'Load Excel file 
            If (IsNothing(Me.oCurrentMappingDefinition.ExcelFileName) = False AndAlso My.Computer.FileSystem.FileExists(Me.oCurrentMappingDefinition.ExcelFileName)) Then
                ' A saved workbook is loaded only when a path is set and the file exists;
                ' otherwise the embedded template gives a new definition its starting sheet.
                Me.UltraSpreadsheet1.Workbook = Workbook.Load(Me.oCurrentMappingDefinition.ExcelFileName)
            Else
                ' Load the embedded resource
                Dim stream As System.IO.Stream = Nothing
                ' The name must match the resource exactly; when it does not,
                ' GetManifestResourceStream returns Nothing.
                stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenneTec.ExcelMappingTemplate.xlsx")
                Try
                    Me.UltraSpreadsheet1.Workbook = Workbook.Load(stream)
                Finally
                    ' Finally disposes the stream whether or not Load succeeds.
                    If stream IsNot Nothing Then stream.Dispose()
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error while updating UI from Excel mapping definition." + vbCrLf + ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    Public Sub UpdateMappingDefinitonFromUIAndSaveExcelFile()
        Try
            ' Cleared first so any early exit or exception leaves the definition marked not well
            ' defined; it becomes True only after the save succeeds.
            oCurrentMappingDefinition.IsMappingWellDefined = False
            If IsNothing(Me.CMBO_DATABASES_MASTER.Value) Then
                MsgBox("Please define a master database and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            If Me.TB_SEC_FRIENDLY_NAME.Text = "" Then
                MsgBox("Please define a mapped database Friendly name and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            oCurrentMappingDefinition.MasterDB = Me.CMBO_DATABASES_MASTER.Value
            ' The exchange rate is reset to 1 on every save, whatever it held before.
            oCurrentMappingDefinition.MappedExchangeRate = 1
            oCurrentMappingDefinition.MappedFriendlyName = Me.TB_SEC_FRIENDLY_NAME.Value
            oCurrentMappingDefinition.IsDisabled = Me.Chk_Disabled.Checked

            ' The target folder is created on demand so the save below does not fail on a missing
            ' directory.
            If My.Computer.FileSystem.DirectoryExists(oCONSOLIDATION_EXCEL_FILES) = False Then
                My.Computer.FileSystem.CreateDirectory(oCONSOLIDATION_EXCEL_FILES)
            End If
            ' The file name comes from the friendly name, e.g. folder C:\Maps and name "Branch A"
            ' give C:\Maps\Branch A.xlsx; nothing here removes a file saved under an earlier name.
            Me.TB_EXCEL_FILE_COMPLETE_NAME.Text = oCONSOLIDATION_EXCEL_FILES & "\" & oCurrentMappingDefinition.MappedFriendlyName & ".xlsx"
            oCurrentMappingDefinition.ExcelFileName = Me.TB_EXCEL_FILE_COMPLETE_NAME.Text
            'Save spreadsheet file-
            Me.UltraSpreadsheet1.Workbook.Save(oCurrentMappingDefinition.ExcelFileName)
            oCurrentMappingDefinition.IsMappingWellDefined = True
        Catch ex As Exception
            MsgBox("Error while verifying Excel mapping. " + vbCrLf + ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub GET_ACCOUNTS_MASTER()
        Try
            If Me.CMBO_DATABASES_MASTER.Text Is Nothing Then
                Exit Sub
            End If
            ' SQL authentication against the configured server, with the selected combo text as
            ' catalog and a 15-second connect timeout.
            oCSTRING_SYSADM_CONSOLIDATOR_MASTER = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & _
                ";Initial Catalog=" & Me.CMBO_DATABASES_MASTER.Text & _
                ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & _
                ";Connect Timeout=15"

            ' The connection string is assigned before RefreshVisualInfo, and DbVersion is read
            ' only after that refresh.
            oVisualInfoAllApps.ConnectionStringSysadmSql = oCSTRING_SYSADM_CONSOLIDATOR_MASTER
            oVisualInfoAllApps.RefreshVisualInfo()
            Dim oQuery As String
            If oVisualInfoAllApps.DbVersion < 709 Then
                ' Selects active, non-summary accounts ordered by ID, turning type letters into
                ' words (A Asset, L Liability, Q Equity, R Revenue, E Expense, others '-') and
                ' null descriptions or parents into empty strings; the CDATA literal keeps the
                ' multi-line SQL verbatim.
                oQuery = <s><![CDATA[

SELECT     ID, ISNULL(DESCRIPTION, '') AS DESCRIPTION,
                      CASE account.type WHEN 'A' THEN 'Asset' WHEN 'L' THEN 'Liability' WHEN 'Q' THEN 'Equity' WHEN 'R' THEN 'Revenue' WHEN 'E' THEN 'Expense' ELSE '-' END AS Type_Desc,
                       SUMMARY_ACCOUNT, ISNULL(PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, CURRENCY_ID, ACTIVE_FLAG
FROM         ACCOUNT
WHERE     (SUMMARY_ACCOUNT = 'N') AND (ACTIVE_FLAG = 'Y')
ORDER BY ID
 ]]></s>.Value
            Else
                oQuery = <s><![CDATA[

 ]]></s>.Value
            End If


            ' Adding Primary accounts-----
            Dim oCommandLocalPrimary As New SqlClient.SqlCommand
            oCommandLocalPrimary.CommandText = oQuery
            ' Clearing first makes a reload or a database change replace the rows rather than
            ' append to them.
            Me.DsConsolidatorAux.ACCOUNT_MASTER.Clear()
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(Me.DsConsolidatorAux.ACCOUNT_MASTER, oCommandLocalPrimary, oCSTRING_SYSADM_CONSOLIDATOR_MASTER, True)
            oCommandLocalPrimary = Nothing

            ' The count is recomputed after the fill so the label matches the new rows.
            LBL_DGV_MASTER_ACCOUNTS.Text = "Posting Level Accounts (active): " & DGV_MASTER_ACCOUNTS.Rows.FilteredInNonGroupByRowCount
            LBL_DGV_MASTER_ACCOUNTS.Refresh()

        Catch ex As Exception
            MsgBox("Error while loading Master Accounts and mapping definitions." + vbCrLf + ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub CopySelectedRows()
        Try
            If DGV_MASTER_ACCOUNTS.Selected.Rows.Count = 0 Then
                Exit Sub
            End If
            Dim oEnumerator As RowEnumerator = DGV_MASTER_ACCOUNTS.Selected.Rows.GetEnumerator
            Do While oEnumerator.MoveNext
                Dim oRow As UltraGridRow = oEnumerator.Current
                Dim oAccountMasterId As String = oRow.Cells("ID").Value
                Dim oAccountMasterDesc As String = oRow.Cells("DESCRIPTION").Value

            Loop
        Catch ex As Exception
            MsgBox("Error while copying selected rows " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnRefreshMasterAccounts_Click(sender As Object, e As EventArgs) Handles BtnRefreshMasterAccounts.Click
        GET_ACCOUNTS_MASTER()
    End Sub
    Private Sub BtnClearMasterGridFilter_Click(sender As Object, e As EventArgs) Handles BtnClearMasterGridFilter.Click
        ' Removes every column filter on the first band; the label is then recomputed here so the
        ' count shows all rows again.
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        LBL_DGV_MASTER_ACCOUNTS.Text = "Posting Level Accounts (active): " & DGV_MASTER_ACCOUNTS.Rows.FilteredInNonGroupByRowCount
        LBL_DGV_MASTER_ACCOUNTS.Refresh()
    End Sub

    ''' <summary>
    ''' Reloads from disk and drops unsaved spreadsheet edits; unlike the UI load method, it does
    ''' nothing when the file is missing and falls back to no template.
    ''' </summary>
    Private Sub BtnRefreshExcel_Click(sender As Object, e As EventArgs) Handles BtnRefreshExcel.Click
        Try
            'Load Excel file 
            If (IsNothing(Me.oCurrentMappingDefinition.ExcelFileName) = False AndAlso My.Computer.FileSystem.FileExists(Me.oCurrentMappingDefinition.ExcelFileName)) Then
                Me.UltraSpreadsheet1.Workbook = Workbook.Load(Me.oCurrentMappingDefinition.ExcelFileName)
            End If
        Catch ex As Exception
            MsgBox("Error while refreshing Excel file." + vbCrLf + ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub


    Private Sub BtnCopySelected_Click(sender As Object, e As EventArgs)
        CopySelectedRows()
    End Sub

End Class
