' A user control for pairing the active posting-level accounts of a master database with accounts
' of a second database, and for storing those pairs in a shared mapping definition. The host
' assigns oCurrentMappingDefinition and then calls UpdateUIFromMappingDefiniton. Choosing a
' database in either combo loads that database's accounts into a dataset table shown in a grid,
' and each master load writes the stored pairs onto the master rows. The user pairs two rows by
' clicking the map button on a secondary row while a master row is active.
' UpdateMappingDefinitonFromUI then checks the form and rebuilds the definition from the paired
' rows.
Option Explicit On
Option Strict On

Public Class UC_AccountMapper
    ''' <summary>
    ''' Connection string for the database chosen in the master combo. It is rebuilt on every master
    ''' load and reused for the fill that follows.
    ''' </summary>
    Dim oCSTRING_SYSADM_CONSOLIDATOR_MASTER As String
    ''' <summary>
    ''' Connection string for the database chosen in the secondary combo, rebuilt on every secondary
    ''' load.
    ''' </summary>
    Dim oCSTRING_SYSADM_CONSOLIDATOR_SECONDARY As String
    ''' <summary>
    ''' Definition shared with the host. It must be assigned before UpdateUIFromMappingDefiniton or
    ''' any account load runs, because both read it; UpdateMappingDefinitonFromUI overwrites its
    ''' fields and its AccountMappings list.
    ''' </summary>
    Public oCurrentMappingDefinition As MappingDefiniton

    ''' <summary>
    ''' Both account loaders use this object to read the selected database's version. Each loader
    ''' points it at its own connection string before refreshing, so its state reflects whichever
    ''' database was loaded last.
    ''' </summary>
    Dim oVisualInfoAllApps As BMScommon.VisualInfoAllApps

    Private Sub UC_AccountMapper_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try


            ' Must exist before either combo raises ValueChanged. A loader that runs earlier fails
            ' on the Nothing reference and shows its error box instead.
            oVisualInfoAllApps = New BMScommon.VisualInfoAllApps


            DGV_MASTER_ACCOUNTS.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1


            DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
        Catch ex As Exception
            MsgBox("Error while opening the tree builder." & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub CMBO_DATABASES_MASTER_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBO_DATABASES_MASTER.ValueChanged
        GET_ACCOUNTS_MASTER()
    End Sub

    Private Sub CMBO_DATABASES_SECONDARY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBO_DATABASES_SECONDARY.ValueChanged
        GET_ACCOUNTS_SECONDARY_ACCOUNTS()
    End Sub

    ''' <summary>
    ''' Turns the arrow keys and Enter into cell-to-cell moves that keep the grid in edit mode. It
    ''' leaves edit mode, moves, marks the key handled so the grid does not also apply its own
    ''' navigation, then enters edit mode on the new cell. Enter acts like Down, and Right and Left
    ''' follow tab order, so they run on to the next or previous row. Other keys pass through
    ''' untouched.
    ''' </summary>
    Private Sub DGV_ACCOUNT_MAPPER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV_MASTER_ACCOUNTS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Down
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case Keys.Enter
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Right
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Left
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
                DGV_MASTER_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors the master grid's key handling, acting only on DGV_MAPPED_ACCOUNTS.
    ''' </summary>
    Private Sub DGV_SECONDARY_ACCOUNTS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV_MAPPED_ACCOUNTS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Down
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case Keys.Enter
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Right
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Left
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
                DGV_MAPPED_ACCOUNTS.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        End Select
    End Sub

    ''' <summary>
    ''' Refreshes the caption count after a filter change. FilteredInNonGroupByRowCount counts data
    ''' rows that pass the current filters and leaves out group-by rows, so with 120 accounts and a
    ''' filter that keeps 15, the label ends in 15.
    ''' </summary>
    Private Sub _AfterRowFilterChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_MASTER_ACCOUNTS.AfterRowFilterChanged
        LBL_DGV_MASTER_ACCOUNTS.Text = "Master Database Posting Level Accounts (active): " & CStr(DGV_MASTER_ACCOUNTS.Rows.FilteredInNonGroupByRowCount)
        LBL_DGV_MASTER_ACCOUNTS.Refresh()
    End Sub

    ''' <summary>
    ''' Same filtered-count caption for the mapped grid.
    ''' </summary>
    Private Sub DGv_AfterRowFilterChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_MAPPED_ACCOUNTS.AfterRowFilterChanged
        LBL_DGV_MAPPED_ACCOUNTS.Text = "Mapped Database Posting Level Accounts (active): " & CStr(DGV_MAPPED_ACCOUNTS.Rows.FilteredInNonGroupByRowCount)
        LBL_DGV_MAPPED_ACCOUNTS.Refresh()
    End Sub

    ''' <summary>
    ''' Fills both combos from the comma-separated database list in settings, then shows the
    ''' definition's values. Assigning each combo's Value raises its ValueChanged event, so this
    ''' call also loads both account tables and writes the stored pairs onto the master rows;
    ''' oCurrentMappingDefinition must therefore already hold the definition.
    ''' </summary>
    Public Sub UpdateUIFromMappingDefiniton()
        Try
            ' Split keeps any spaces around names, so a list "DB1, DB2" gives the entries "DB1"
            ' and " DB2".
            CMBO_DATABASES_MASTER.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(CChar(","))
            CMBO_DATABASES_SECONDARY.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(CChar(","))

            CMBO_DATABASES_MASTER.Value = oCurrentMappingDefinition.MasterDB
            CMBO_DATABASES_SECONDARY.Value = oCurrentMappingDefinition.MappedDB

            TB_SEC_ENTITY_ID.Text = oCurrentMappingDefinition.MappedEntityId
            TB_SEC_CURRENCY_ID.Text = oCurrentMappingDefinition.MappedCurrencyId
            TB_SEC_FRIENDLY_NAME.Text = oCurrentMappingDefinition.MappedFriendlyName

            Chk_Disabled.Checked = oCurrentMappingDefinition.IsDisabled

        Catch ex As Exception
            MsgBox("Error while updating UI from mapping definition " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the form and, only if every check passes, rebuilds the definition from the master
    ''' rows marked as mapped. IsMappingWellDefined is cleared first and set again only at the very
    ''' end, so any early exit or caught exception leaves it False for the caller to test.
    ''' </summary>
    Public Sub UpdateMappingDefinitonFromUI()
        Try
            oCurrentMappingDefinition.IsMappingWellDefined = False
            ' Commits a pending grid edit into ACCOUNT_MASTER so the DataView below sees the
            ' latest pair values.
            Me.ACCOUNT_MASTERBindingSource.EndEdit()

            If Me.DsConsolidatorAux.ACCOUNT_MASTER.Count = 0 Then
                MsgBox("Nothing to save.", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If

            ' Only rows whose IsMapped column is true become mappings; for example, 300 master
            ' rows with 12 mapped produce 12 AccountMapping entries.
            Dim oDv As New DataView(Me.DsConsolidatorAux.ACCOUNT_MASTER)
            oDv.RowFilter = "IsMapped = true"

            If oDv.Count = 0 Then
                MsgBox("There are no accounts mapped to save...", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If

            ' The checks run in order: the two database choices first, then currency id, entity id
            ' and friendly name. The first failure shows its message and returns with the
            ' definition untouched.
            If IsNothing(CMBO_DATABASES_MASTER.Value) Then
                MsgBox("Please define a master database and try again.", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If

            If IsNothing(CMBO_DATABASES_SECONDARY.Value) Then
                MsgBox("Please define a mapped database and try again.", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If

            If TB_SEC_CURRENCY_ID.Text = "" Then
                MsgBox("Please define a mapped database currency id and try again.", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If


            If TB_SEC_ENTITY_ID.Text = "" Then
                MsgBox("Please define a mapped database Entity Id and try again.", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If

            If TB_SEC_FRIENDLY_NAME.Text = "" Then
                MsgBox("Please define a mapped database Friendly name and try again.", MsgBoxStyle.Information, "TELVENEX")
                Exit Sub
            End If


            ' The list is cleared only after every check succeeds, so a rejected save keeps the
            ' previous mappings. An exception inside the loop below leaves the list partly
            ' rebuilt, with the flag still False.
            oCurrentMappingDefinition.AccountMappings.Clear()
            oCurrentMappingDefinition.MasterDB = CStr(CMBO_DATABASES_MASTER.Value)
            oCurrentMappingDefinition.MappedDB = CStr(CMBO_DATABASES_SECONDARY.Value)
            oCurrentMappingDefinition.MappedEntityId = CStr(TB_SEC_ENTITY_ID.Value)
            oCurrentMappingDefinition.MappedCurrencyId = CStr(TB_SEC_CURRENCY_ID.Value)

            ' The exchange rate is set to one on every save; no control here edits it.
            oCurrentMappingDefinition.MappedExchangeRate = Decimal.One
            oCurrentMappingDefinition.MappedFriendlyName = CStr(TB_SEC_FRIENDLY_NAME.Value)

            oCurrentMappingDefinition.IsDisabled = CBool(Chk_Disabled.Checked)

            For i = 0 To oDv.Count - 1
                Dim oAccountMappings As New AccountMapping
                ' MappedAccountId starts as the master ID and is replaced by MAPPED_ACCOUNT_ID
                ' whenever that column is not null.
                oAccountMappings.MappedAccountId = oDv(i)("ID").ToString
                If Not IsDBNull(oDv(i)("ID")) Then oAccountMappings.MasterAccountId = CStr(oDv(i)("ID"))
                If Not IsDBNull(oDv(i)("MAPPED_ACCOUNT_ID")) Then oAccountMappings.MappedAccountId = CStr(oDv(i)("MAPPED_ACCOUNT_ID"))
                If Not IsDBNull(oDv(i)("MAPPED_ACC_DESC")) Then oAccountMappings.MappedAccountDescription = CStr(oDv(i)("MAPPED_ACC_DESC"))

                oCurrentMappingDefinition.AccountMappings.Add(oAccountMappings)

            Next

            oCurrentMappingDefinition.IsMappingWellDefined = True
        Catch ex As Exception
            MsgBox("Error while verifying account mappings " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the active posting-level accounts of the master database into ACCOUNT_MASTER, then
    ''' writes the stored pairs onto them through MAP_ACCOUNTS. A reload discards pairs made in the
    ''' grid but not yet saved to the definition.
    ''' </summary>
    Private Sub GET_ACCOUNTS_MASTER()
        Dim Sql As String

        Try
            ' Only a Nothing text stops here. An empty text goes on to build a connection string
            ' with an empty catalog name.
            If CMBO_DATABASES_MASTER.Text Is Nothing Then
                Exit Sub
            End If

            ' SQL login string made from the server name and password in application settings,
            ' with the selected database as catalog and a 15-second connect timeout.
            oCSTRING_SYSADM_CONSOLIDATOR_MASTER = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES_MASTER.Text & _
               ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"

            ' DbVersion must come from this database, so the shared info object is repointed and
            ' refreshed before the check.
            oVisualInfoAllApps.ConnectionStringSysadmSql = oCSTRING_SYSADM_CONSOLIDATOR_MASTER
            oVisualInfoAllApps.RefreshVisualInfo()

            ' The query runs only when DbVersion is below 709. Otherwise a message is shown, and
            ' the table and grid keep their earlier rows.
            If oVisualInfoAllApps.DbVersion < 709 Then
                ' An XML literal with a CDATA section holds the multi-line SQL verbatim, and
                ' .Value returns its text. The query keeps active posting accounts
                ' (SUMMARY_ACCOUNT = 'N') sorted by ID and maps the type letter to a word, such as
                ' 'A' to 'Asset', with '-' for any other code; the map button compares these
                ' words.
                Dim oXElem As XElement = <s><![CDATA[

SELECT     ID, ISNULL(DESCRIPTION, '') AS DESCRIPTION,
                      CASE account.type WHEN 'A' THEN 'Asset' WHEN 'L' THEN 'Liability' WHEN 'Q' THEN 'Equity' WHEN 'R' THEN 'Revenue' WHEN 'E' THEN 'Expense' ELSE '-' END AS Type_Desc,
                       SUMMARY_ACCOUNT, ISNULL(PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, CURRENCY_ID, ACTIVE_FLAG
FROM         ACCOUNT
WHERE     (SUMMARY_ACCOUNT = 'N') AND (ACTIVE_FLAG = 'Y')
ORDER BY ID
 ]]></s>
                Sql = oXElem.Value

            Else
                MsgBox("Consolidation is compatible with Visual 7.0 or earlier." & vbCrLf & "Please contact TELVENEX.", MsgBoxStyle.Information, "eBoard")

                Exit Sub
            End If

            Dim MyCommand As New SqlClient.SqlCommand
            MyCommand.CommandText = Sql
            ' Cleared first so the fill replaces the previous database's rows rather than adding
            ' to them.
            Me.DsConsolidatorAux.ACCOUNT_MASTER.Clear()
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(Me.DsConsolidatorAux.ACCOUNT_MASTER, MyCommand, oCSTRING_SYSADM_CONSOLIDATOR_MASTER, True)
            MyCommand = Nothing

            ' Pairs from the definition are written onto the freshly loaded rows before the count
            ' label is set.
            MAP_ACCOUNTS()
            LBL_DGV_MASTER_ACCOUNTS.Text = "Master Database Posting Level Accounts (active): " & CStr(DGV_MASTER_ACCOUNTS.Rows.FilteredInNonGroupByRowCount)
            LBL_DGV_MASTER_ACCOUNTS.Refresh()
        Catch ex As Exception
            MsgBox("Error while loading Master Accounts and mapping definitions." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub


    ''' <summary>
    ''' Secondary counterpart of GET_ACCOUNTS_MASTER, with the same version check and query, filling
    ''' ACCOUNT_SECONDARY. It does not call MAP_ACCOUNTS, which writes only to master rows.
    ''' </summary>
    Private Sub GET_ACCOUNTS_SECONDARY_ACCOUNTS()
        Dim Sql As String

        Try
            If CMBO_DATABASES_SECONDARY.Text Is Nothing Then
                Exit Sub
            End If


            oCSTRING_SYSADM_CONSOLIDATOR_SECONDARY = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES_SECONDARY.Text & _
                ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"


            ' After this reassignment, the shared info object describes the secondary database
            ' until the next master load.
            oVisualInfoAllApps.ConnectionStringSysadmSql = oCSTRING_SYSADM_CONSOLIDATOR_SECONDARY
            oVisualInfoAllApps.RefreshVisualInfo()

            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim oXElem As XElement = <s><![CDATA[

SELECT     ID, ISNULL(DESCRIPTION, '') AS DESCRIPTION,
                      CASE account.type WHEN 'A' THEN 'Asset' WHEN 'L' THEN 'Liability' WHEN 'Q' THEN 'Equity' WHEN 'R' THEN 'Revenue' WHEN 'E' THEN 'Expense' ELSE '-' END AS Type_Desc,
                       SUMMARY_ACCOUNT, ISNULL(PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, CURRENCY_ID, ACTIVE_FLAG
FROM         ACCOUNT
WHERE     (SUMMARY_ACCOUNT = 'N') AND (ACTIVE_FLAG = 'Y')
ORDER BY ID

 ]]></s>
                Sql = oXElem.Value

            Else
                MsgBox("Consolidation is compatible with Visual 7.0 or earlier." & vbCrLf & "Please contact TELVENEX.", MsgBoxStyle.Information, Nothing)

                Exit Sub
            End If

            Dim MyCommand As New SqlClient.SqlCommand
            MyCommand.CommandText = Sql
            Me.DsConsolidatorAux.ACCOUNT_SECONDARY.Clear()
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(Me.DsConsolidatorAux.ACCOUNT_SECONDARY, MyCommand, oCSTRING_SYSADM_CONSOLIDATOR_SECONDARY, True)
            MyCommand = Nothing

            LBL_DGV_MAPPED_ACCOUNTS.Text = "Mapped Database Posting Level Accounts (active): " & CStr(DGV_MAPPED_ACCOUNTS.Rows.FilteredInNonGroupByRowCount)
            LBL_DGV_MAPPED_ACCOUNTS.Refresh()
        Catch ex As Exception
            MsgBox("Error while changing databases" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Writes each stored pair onto the master row with the same ID. It does nothing when no master
    ''' rows are loaded or the definition has no pairs. A pair whose master ID is not among the
    ''' loaded rows is skipped without notice.
    ''' </summary>
    Private Sub MAP_ACCOUNTS()
        Try
            If Me.DsConsolidatorAux.ACCOUNT_MASTER.Count = 0 Then
                Exit Sub
            End If

            If oCurrentMappingDefinition.AccountMappings.Count = 0 Then
                Exit Sub
            End If

            Dim oDv As New DataView(Me.DsConsolidatorAux.ACCOUNT_MASTER)
            Dim strFilter As String
            For i = 0 To oCurrentMappingDefinition.AccountMappings.Count - 1
                strFilter = oCurrentMappingDefinition.AccountMappings(i).MasterAccountId
                ' Single quotes are doubled so the ID forms a valid filter literal: an ID of AB'1
                ' becomes ID = 'AB''1'. Only the first matching row is updated.
                oDv.RowFilter = "ID = '" & Replace(strFilter, "'", "''") & "'"

                If oDv.Count > 0 Then
                    oDv(0)("MAPPED_ACCOUNT_ID") = oCurrentMappingDefinition.AccountMappings(i).MappedAccountId
                    oDv(0)("MAPPED_ACC_DESC") = oCurrentMappingDefinition.AccountMappings(i).MappedAccountDescription
                End If
            Next

        Catch ex As Exception
            MsgBox("Error while loading consolidation account map " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try

    End Sub


    ''' <summary>
    ''' Reloads the master accounts for the current combo text, discarding unsaved pairs in the
    ''' grid.
    ''' </summary>
    Private Sub BtnRefreshMasterAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRefreshMasterAccounts.Click
        GET_ACCOUNTS_MASTER()

    End Sub

    ''' <summary>
    ''' Reloads the secondary accounts for the current combo text.
    ''' </summary>
    Private Sub BtnLoadCOASelectedDB_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLoadCOASelectedDB.Click
        GET_ACCOUNTS_SECONDARY_ACCOUNTS()
    End Sub

    ''' <summary>
    ''' Pairs the clicked secondary row with the active master row. Only the BtnMapAccount column
    ''' acts, a master row must be active, and both rows must have the same Type_Desc, so an 'Asset'
    ''' master cannot take an 'Expense' secondary. On success, the secondary ID and description
    ''' overwrite any earlier pair on that master row.
    ''' </summary>
    Private Sub DGV_SECONDARY_ACCOUNTS_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_MAPPED_ACCOUNTS.ClickCellButton
        Try
            If e.Cell.Column.Key = "BtnMapAccount" Then
                Dim strAccount As String = CStr(e.Cell.Row.Cells("ID").Value)
                Dim strDESCRIPTION As String = CStr(e.Cell.Row.Cells("DESCRIPTION").Value)
                Dim strType As String = CStr(e.Cell.Row.Cells("Type_Desc").Value)
                Dim strTypeMaster As String

                If DGV_MASTER_ACCOUNTS.ActiveRow Is Nothing Then
                    MsgBox("Please select a row in the Master Accounts grid and try again", MsgBoxStyle.Information, "TELVENEX")
                    Exit Sub
                End If

                strTypeMaster = CStr(DGV_MASTER_ACCOUNTS.ActiveRow.Cells("Type_Desc").Value)

                If strType <> strTypeMaster Then
                    MsgBox("Please type of account you are trying to map are not the same." & vbCrLf & "Mater Account type: " & strTypeMaster & vbCrLf & "Secondary Account type: " & strType, MsgBoxStyle.Information, "TELVENEX")
                    Exit Sub
                End If

                DGV_MASTER_ACCOUNTS.ActiveRow.Cells("MAPPED_ACCOUNT_ID").Value = strAccount
                DGV_MASTER_ACCOUNTS.ActiveRow.Cells("MAPPED_ACC_DESC").Value = strDESCRIPTION
            End If
        Catch ex As Exception
            MsgBox("Error while mapping accounts " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every column filter on the master grid's top band, then sets the count label
    ''' directly.
    ''' </summary>
    Private Sub BtnClearMainGridFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClearMainGridFilter.Click
        DGV_MASTER_ACCOUNTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        LBL_DGV_MASTER_ACCOUNTS.Text = "Master Database Posting Level Accounts (active): " & CStr(DGV_MASTER_ACCOUNTS.Rows.FilteredInNonGroupByRowCount)
        LBL_DGV_MASTER_ACCOUNTS.Refresh()
    End Sub

    ''' <summary>
    ''' Clears every column filter on the mapped grid's top band, then sets its count label
    ''' directly.
    ''' </summary>
    Private Sub BtnClearSecondaryGridFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClearSecondaryGridFilter.Click
        DGV_MAPPED_ACCOUNTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        LBL_DGV_MAPPED_ACCOUNTS.Text = "Mapped Database Posting Level Accounts (active): " & CStr(DGV_MAPPED_ACCOUNTS.Rows.FilteredInNonGroupByRowCount)
        LBL_DGV_MAPPED_ACCOUNTS.Refresh()
    End Sub
End Class
