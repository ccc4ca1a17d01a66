' Drives the board's selection panel and its startup load. Changing the database runs Starting,
' which builds the connection string, refreshes database info and accounts, fills the year, entity
' and currency combos and the accounting periods, then sets up either the entity combo or the site
' tree. Every other selection change goes through CLEAR_ALL_EXCEPT_COMBOS, which empties every
' report tree and resets the consolidation-ready flags. Handlers do nothing until
' oAllControlsLoaded is True. The chosen currency and sites are saved in My.Settings and restored
' on the next load. UpdatePropertiesWithUserSelectionOnSpecificTree copies the current selections
' onto one tree before it is shown.
Imports BMScommon
Imports System
Imports System.Data.SqlClient
Imports BravoBex.AppSettings
Imports TORSATRAFinHelperCommon
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinCalcManager
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows
Imports System.Windows.Media
Imports Infragistics.Win.Misc
Imports System.Xml.Linq
Imports Infragistics.Win.UltraWinListView
Imports Reveal.Sdk
Imports QuaveTra
Imports System.Data
Imports System.Threading
Imports Infragistics.Win.UltraWinLabel
Imports BrariTra
Imports TorroRo

Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the chosen currency so that LoadStaticDataAndFillCombos can select it again next time.
    ''' The empty Catch lets the form close even when saving fails.
    ''' </summary>
    Private Sub FFinBoard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            My.Settings.LastSelectedCurrFinBoard = CMBO_CURRENCY.Value
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Changing the database triggers a full reload through Starting. The oAllControlsLoaded guard
    ''' stops value assignments made while the form is being built from starting that reload.
    ''' </summary>
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        If oAllControlsLoaded = True Then
            Starting()
        End If
    End Sub

    ''' <summary>
    ''' CHK_SHOW_BUDGET.CheckedChanged is also handled by CONTROLS_VALUE_CHANGED_2, so both handlers
    ''' run when it changes. This one refreshes the budget list because entity, year or currency can
    ''' change which budgets exist.
    ''' </summary>
    Private Sub CONTROLS_VALUE_CHANGED(sender As Object, e As EventArgs) Handles CMBO_YEAR.ValueChanged, CMBO_ENTITY.ValueChanged, CMBO_CURRENCY.ValueChanged, CHK_SHOW_BUDGET.CheckedChanged

        If oAllControlsLoaded = True Then

            CLEAR_ALL_EXCEPT_COMBOS()

            If CHK_SHOW_BUDGET.Checked = True Then
                LOAD_BUDGET_TYPES()
            End If

            If CHK_SHOW_CONSOLIDATION.Checked = True Then    '' To update tree when any control above changes
                CONSOLIDATION_PREPARE_TREE_STEP1()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies module activation and control dependencies before the results are cleared.
    ''' Consolidation and vertical analysis are locked off when their module flags are False. The
    ''' budget combo follows its checkbox. Budget display and "accounts with activity only" cannot
    ''' both be on.
    ''' </summary>
    Private Sub CONTROLS_VALUE_CHANGED_2(sender As Object, e As EventArgs) Handles CMBO_DIVISOR.ValueChanged, CHK_SHOW_VERTICAL_ANALYSIS.CheckedChanged, CHK_SHOW_CONSOLIDATION.CheckedChanged, CHK_ACC_WITH_ACTIVITY_ONLY.CheckedChanged, CHK_SHOW_PREV_YEAR.CheckedChanged, CHK_SHOW_BUDGET.CheckedChanged,
            CMBO_BUDGET.ValueChanged, CMBO_CURRENT_MONTH.ValueChanged

        If oAllControlsLoaded = True Then

            If MODULE_3_ACTIVE = False Then
                CHK_SHOW_CONSOLIDATION.Checked = False
                CHK_SHOW_CONSOLIDATION.Enabled = False
            End If

            If MODULE_4_ACTIVE = False Then
                CHK_SHOW_VERTICAL_ANALYSIS.Checked = False
                CHK_SHOW_VERTICAL_ANALYSIS.Enabled = False
            End If

            CLEAR_ALL_EXCEPT_COMBOS()

            CMBO_BUDGET.Enabled = CHK_SHOW_BUDGET.Checked

            If CHK_SHOW_BUDGET.Checked = True Then
                CHK_ACC_WITH_ACTIVITY_ONLY.Checked = False
                CHK_ACC_WITH_ACTIVITY_ONLY.Enabled = False
            Else
                CHK_ACC_WITH_ACTIVITY_ONLY.Enabled = True
            End If

            If CHK_SHOW_CONSOLIDATION.Checked = True Then    '' To update tree when any control above changes
                CONSOLIDATION_PREPARE_TREE_STEP1()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Applies the grid-line setting to every tab tagged "CUSTOM_TREE". Each such tab is expected
    ''' to hold a UC_CustomTree control named "oUC_Tree1".
    ''' </summary>
    Private Sub CHK_SHOW_GRID_LINES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SHOW_GRID_LINES.CheckedChanged
        Dim TabEnum As UltraTabsCollection.TabEnumerator
        TabEnum = TAB_CONTROL.Tabs.GetEnumerator
        Do While TabEnum.MoveNext
            Dim oNewTab = TabEnum.Current
            If oNewTab.Tag = "CUSTOM_TREE" Then
                Dim CurrentAbsoluteTree As UC_CustomTree = TryCast(oNewTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree)
                CurrentAbsoluteTree.CUSTOM_TREE.ShowGridLines = CHK_SHOW_GRID_LINES.Checked
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Keeps the tree's ShowCharts property and the visibility of its chart panel in step, so a
    ''' hidden panel never keeps showing a stale chart.
    ''' </summary>
    Private Sub CHK_SHOW_CHARTS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SHOW_CHARTS.CheckedChanged

        Dim TabEnum As UltraTabsCollection.TabEnumerator
        TabEnum = TAB_CONTROL.Tabs.GetEnumerator
        Do While TabEnum.MoveNext
            Dim oNewTab = TabEnum.Current
            If oNewTab.Tag = "CUSTOM_TREE" Then

                Dim CurrentAbsoluteTree As UC_CustomTree = TryCast(oNewTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree)
                CurrentAbsoluteTree.CUSTOM_TREE.ShowCharts = CHK_SHOW_CHARTS.Checked
                CurrentAbsoluteTree.PanelChart.Visible = CHK_SHOW_CHARTS.Checked

            End If

        Loop
    End Sub

    ''' <summary>
    ''' "12 Months" forces the cut-off month to 12 and locks the month combo. The other two options
    ''' leave the combo free for the user to choose.
    ''' </summary>
    Private Sub OP_PERIODS_ValueChanged(sender As Object, e As EventArgs) Handles OP_PERIODS.ValueChanged
        CLEAR_ALL_EXCEPT_COMBOS()
        Select Case OP_PERIODS.Value
            Case "12 Months"
                CMBO_CURRENT_MONTH.Enabled = False
                CMBO_CURRENT_MONTH.Value = 12
            Case "Last 3 Months"
                CMBO_CURRENT_MONTH.Enabled = True
            Case "Select Month"
                CMBO_CURRENT_MONTH.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the site selection from scratch on every check change. The list is cleared, then
    ''' every node two levels below the root (root, then group, then site) is scanned, and the text
    ''' of each checked one is added.
    ''' </summary>
    Private Sub TreeEntitySites_AfterCheck(sender As Object, e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles TreeEntitySites.AfterCheck

#Region "Aux Code"


        CLEAR_ALL_EXCEPT_COMBOS()

        SelectedSitesList.Clear()
        ' The string is blanked here, and DetectSelectedSites rebuilds it only when at least one
        ' site is checked. Unchecking every site therefore saves and displays an empty selection.
        SelectedSitesStringForInClauseSqlFinBoard = ""

        Dim enq As Infragistics.Win.UltraWinTree.NodeEnumerator
        enq = TreeEntitySites.Nodes(0).Nodes.GetEnumerator
        Do While enq.MoveNext
            Dim enq_nodes As Infragistics.Win.UltraWinTree.NodeEnumerator
            enq_nodes = enq.Current.Nodes.GetEnumerator
            Do While enq_nodes.MoveNext
                Dim CurrentNode As UltraTreeNode
                CurrentNode = enq_nodes.Current
                If CurrentNode.CheckedState = CheckState.Checked Then
                    SelectedSitesList.Add(CurrentNode.Text)
                End If
            Loop
        Loop

#End Region

        DetectSelectedSites()

    End Sub

    ''' <summary>
    ''' Trial balance trees have no budget, so the budget controls are disabled on those tabs. Tabs
    ''' without a UC_CustomTree end in the empty Catch and leave the controls as they were.
    ''' </summary>
    Private Sub TAB_CONTROL_ActiveTabChanged(sender As Object, e As ActiveTabChangedEventArgs) Handles TAB_CONTROL.ActiveTabChanged
        Try
            Dim CurrentAbsoluteTree As UC_CustomTree = TryCast(TAB_CONTROL.ActiveTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree)

            If CurrentAbsoluteTree.CUSTOM_TREE.TreeType = MyTree.TreeTypeEnum.TrialBalanceTree Then
                CHK_SHOW_BUDGET.Enabled = False
                CMBO_BUDGET.Enabled = False
            Else
                CHK_SHOW_BUDGET.Enabled = True
                CMBO_BUDGET.Enabled = CHK_SHOW_BUDGET.Checked
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the label makes every column in each custom tree's root column set visible
    ''' again, across all "CUSTOM_TREE" tabs.
    ''' </summary>
    Private Sub LBL_SHOW_ALL_COLS_DoubleClick(sender As Object, e As EventArgs) Handles LBL_SHOW_ALL_COLS.DoubleClick
        Dim TabEnum As UltraTabsCollection.TabEnumerator
        TabEnum = TAB_CONTROL.Tabs.GetEnumerator
        Do While TabEnum.MoveNext
            Dim oNewTab = TabEnum.Current
            If oNewTab.Tag = "CUSTOM_TREE" Then

                Dim CurrentAbsoluteTree As UC_CustomTree = TryCast(oNewTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree)

                For Each col As UltraTreeNodeColumn In CurrentAbsoluteTree.CUSTOM_TREE.ColumnSettings.RootColumnSet.Columns
                    col.Visible = True
                Next

            End If
        Loop
    End Sub

    ''' <summary>
    ''' Full reload for the selected database. The order matters: the connection string comes first,
    ''' then database info, then accounts, combos, the site tree, ratios and the reports list. Later
    ''' steps read oCONEXSTRING_SYSADM_FB and oVisualInfoAllApps.
    ''' </summary>
    Private Sub Starting()
        Try
            LBL_NOW_DOING.Text = "Loading initial data...."
            LBL_NOW_DOING.Refresh()

            CLEAR_ALL_EXCEPT_COMBOS()
            ' The catalog is the database name chosen in CMBO_DATABASES, and the server and
            ' password come from the application settings.
            oCONEXSTRING_SYSADM_FB = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"

            oVisualInfoAllApps.ConnectionStringSysadmSql = oCONEXSTRING_SYSADM_FB
            oVisualInfoAllApps.RefreshVisualInfo()

            ' Databases with more than one site need MODULE_11_ACTIVE. Without it the load stops
            ' here, after the trees were already cleared, so nothing from the new database is
            ' shown.
            If oVisualInfoAllApps.Sites.Count > 1 AndAlso MODULE_11_ACTIVE = False Then
                MsgBox("The current activation key doesn't support multi-site databases." & vbCrLf & "Total number of sites: " & oVisualInfoAllApps.Sites.Count, vbInformation)
                Exit Sub
            End If

            ' Consolidation data prepared for the previous database must not be reused, so both
            ' ready flags drop until consolidation is prepared again.
            oReadyForVisualConsolidation = False
            oReadyForExcelConsolidation = False

            oFinBoardHelper.Cstring = oCONEXSTRING_SYSADM_FB

            oFinBoardHelper.RefreshAccounts("%")

            LoadStaticDataAndFillCombos()

            TreeEntitySites.Nodes.Clear()

            ' Version 709 or later with at least one site uses the checkable site tree instead of
            ' the entity combo. Otherwise the entity combo is shown.
            If oVisualInfoAllApps.DbVersion >= 709 AndAlso oVisualInfoAllApps.Sites.Count > 0 Then
                oFinBoardHelper.RefreshEntitySiteTree()    ''  Fills all entity/sites nodes inside EntitySiteRootNde
                TreeEntitySites.Nodes.Add(oFinBoardHelper.EntitySiteRootNde)
                LblEntityOrSites.Text = "Sites:"
                ' With only one site, the root node is checked automatically so the user does not
                ' have to choose.
                If oVisualInfoAllApps.Sites.Count = 1 Then
                    TreeEntitySites.Nodes(0).CheckedState = CheckState.Checked
                End If
                SelectedSitesStringForInClauseSqlFinBoard = My.Settings.LastSelectedSitesFinBoard
                Dim auxNoteEs As Infragistics.Win.UltraWinTree.UltraTreeNode = TreeEntitySites.Nodes(0)
                ' Restores the saved selection. For example, a saved value of 'S1','S2' becomes S1
                ' and S2 once the quotes are removed and the text is split. The split array is
                ' built once, so the AfterCheck handler rewriting the setting while nodes are
                ' checked does not change this loop.
                For Each [site] As String In My.Settings.LastSelectedSitesFinBoard.Replace("'", "").Split(",")
                    auxNoteEs = TreeEntitySites.Nodes(0)
                    ' Walks the tree with NextVisibleNode, so only nodes not hidden under a
                    ' collapsed parent are compared with each saved site name.
                    Do
                        If auxNoteEs.Text = [site] Then
                            auxNoteEs.CheckedState = CheckState.Checked
                        End If
                        auxNoteEs = auxNoteEs.NextVisibleNode
                    Loop Until IsNothing(auxNoteEs)
                Next

                CMBO_ENTITY.Visible = False
                DropDownEntitiesSites.Visible = True
                DropDownEntitiesSites.BringToFront()
            Else
                LblEntityOrSites.Text = "Entity:"
                CMBO_ENTITY.Visible = True
                CMBO_ENTITY.BringToFront()
                DropDownEntitiesSites.Visible = False
            End If

            AddAccountsToFinancialRatiosFormulaEditor()
            LoadFinancialRatios()

            ShowReportsList(CMBO_DATABASES.Value)

            If IsNothing(CMBO_DATABASES.SelectedIndex) = True Then
                Exit Sub

            Else
                ' Re-applies the 12-month lock, because the month combo was rebuilt by
                ' LoadStaticDataAndFillCombos.
                If OP_PERIODS.Value = "12 Months" Then
                    CMBO_CURRENT_MONTH.Enabled = False
                    CMBO_CURRENT_MONTH.Value = 12
                End If

                LBL_NOW_DOING.Text = ""
                LBL_NOW_DOING.Refresh()
            End If

            ' Rebuilds the consolidation tree against the new database when consolidation is
            ' switched on.
            If CHK_SHOW_CONSOLIDATION.Checked = True Then
                CONSOLIDATION_PREPARE_TREE_STEP1()
            End If

        Catch ex As Exception
            MsgBox("Error while changing databases" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Common reset used by nearly every selection handler. DataSet.Clear empties every table in
    ''' DsAccountBalances, including ACCOUNT_PERIOD. Every custom tree tab loses its nodes and
    ''' chart, and both consolidation-ready flags are reset.
    ''' </summary>
    Private Sub CLEAR_ALL_EXCEPT_COMBOS()

        Try
            DsAccountBalances.Clear()
            Dim TabEnum As UltraTabsCollection.TabEnumerator
            TabEnum = TAB_CONTROL.Tabs.GetEnumerator

            Do While TabEnum.MoveNext
                Dim oNewTab = TabEnum.Current
                If oNewTab.Tag = "CUSTOM_TREE" Then

                    Dim CurrentAbsoluteTree As UC_CustomTree = TryCast(oNewTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree)

                    CurrentAbsoluteTree.CUSTOM_TREE.Nodes.Clear()
                    CurrentAbsoluteTree.ClearChart()

                End If

            Loop
            oReadyForVisualConsolidation = False
            oReadyForExcelConsolidation = False

        Catch ex As Exception
            MsgBox("Error while clearing data" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Turns SelectedSitesList into a quoted, comma-separated string for use in an SQL IN clause.
    ''' The string is shown without quotes in the dropdown and saved to My.Settings for Starting to
    ''' restore. Nothing happens before oAllControlsLoaded is True.
    ''' </summary>
    Private Sub DetectSelectedSites()
        If oAllControlsLoaded = True Then

            If SelectedSitesList.Count > 0 Then
                Dim sbSites As New System.Text.StringBuilder
                For Each [site] As String In SelectedSitesList
                    sbSites.Append("'" + [site] + "',")
                Next
                SelectedSitesStringForInClauseSqlFinBoard = sbSites.ToString.Remove(sbSites.Length - 1, 1)      '' e.g. 'SITE01','SITE02'
            End If

            DropDownEntitiesSites.Text = SelectedSitesStringForInClauseSqlFinBoard.Replace("'", "")
            My.Settings.LastSelectedSitesFinBoard = SelectedSitesStringForInClauseSqlFinBoard
            My.Settings.Save()

            ' Budgets depend on the chosen sites, so the budget list is reloaded while budgets are
            ' shown.
            If CHK_SHOW_BUDGET.Checked = True Then   '' Refresh the budget combo
                LOAD_BUDGET_TYPES()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the year, entity and currency combos, each from a query chosen by database version.
    ''' The first row becomes the default selection. Because years are sorted descending, row 0 of
    ''' the year table is the latest year. Afterwards the period table and the month combo are
    ''' rebuilt.
    ''' </summary>
    Private Sub LoadStaticDataAndFillCombos()

        Try
            DsCombos.T_COMBO_YEAR.Clear()
            DsCombos.T_COMBO_ENTITY.Clear()
            DsCombos.T_COMBO_CURRENCY.Clear()

            Dim CommandText As String

            If oVisualInfoAllApps.DbVersion < 709 Then

                CommandText = <s><![CDATA[

SELECT        ACCT_YEAR
FROM            ACCOUNT_PERIOD
GROUP BY ACCT_YEAR
ORDER BY ACCT_YEAR DESC

 ]]></s>.Value

            Else

                CommandText = <s><![CDATA[

SELECT        ACCT_YEAR
FROM            ACCOUNT_PERIOD
GROUP BY ACCT_YEAR
ORDER BY ACCT_YEAR DESC

 ]]></s>.Value

            End If
            Dim selectcmd1 As SqlCommand = New SqlCommand()
            selectcmd1.CommandText = CommandText
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsCombos.T_COMBO_YEAR, selectcmd1, oCONEXSTRING_SYSADM_FB, True)
            selectcmd1 = Nothing
            If DsCombos.T_COMBO_YEAR.Rows.Count > 0 Then
                CMBO_YEAR.Value = DsCombos.T_COMBO_YEAR(0).ACCT_YEAR
            End If

            If oVisualInfoAllApps.DbVersion < 709 Then
                CommandText = <s><![CDATA[

SELECT        ID AS ENTITY_ID
FROM            ENTITY
ORDER BY ENTITY_ID

 ]]></s>.Value
            Else
                ' From version 709 onward, entities are read from ACCOUNTING_ENTITY, and only
                ' those with STATUS 'A' are listed.
                CommandText = <s><![CDATA[

SELECT     ID as ENTITY_ID
FROM         ACCOUNTING_ENTITY
WHERE     (STATUS = 'A')
ORDER BY ID

 ]]></s>.Value
            End If

            Dim selectcmd2 As SqlCommand = New SqlCommand()
            selectcmd2.CommandText = CommandText
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsCombos.T_COMBO_ENTITY, selectcmd2, oCONEXSTRING_SYSADM_FB, True)
            selectcmd2 = Nothing
            If DsCombos.T_COMBO_ENTITY.Rows.Count > 0 Then
                CMBO_ENTITY.Value = DsCombos.T_COMBO_ENTITY(0).ENTITY_ID
            End If

            If oVisualInfoAllApps.DbVersion < 709 Then
                CommandText = <s><![CDATA[

SELECT        ID AS CURRENCY_ID
FROM            CURRENCY
WHERE        (TRACKING_CURRENCY = 'Y')
ORDER BY CURRENCY_ID

 ]]></s>.Value
            Else
                ' GROUP BY returns each tracking currency once, even when several entities use it.
                CommandText = <s><![CDATA[

                SELECT     CURRENCY_ID
FROM         CURRENCY_ENTITY
WHERE     (TRACKING_CURRENCY = 'Y')
GROUP BY CURRENCY_ID
ORDER BY CURRENCY_ID

 ]]></s>.Value
            End If

            Dim selectcmd3 As SqlCommand = New SqlCommand()
            selectcmd3.CommandText = CommandText
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsCombos.T_COMBO_CURRENCY, selectcmd3, oCONEXSTRING_SYSADM_FB, True)
            selectcmd3 = Nothing
            If DsCombos.T_COMBO_CURRENCY.Rows.Count > 0 Then

                Dim AuxFoundCurr As Boolean = False
                ' The saved currency is looked up among the combo's items. If it is not found, the
                ' first currency row is used.
                For Each itemhere In CMBO_CURRENCY.Items
                    If itemhere.ToString = My.Settings.LastSelectedCurrFinBoard Then
                        CMBO_CURRENCY.Value = itemhere.ToString
                        AuxFoundCurr = True
                        Exit For
                    End If
                Next

                If AuxFoundCurr = False Then
                    CMBO_CURRENCY.Value = DsCombos.T_COMBO_CURRENCY(0).CURRENCY_ID
                End If

            End If

            RefreshAccountPeriodsAux()      '' needs to be after setting CMBO_YEAR.Value, otherwise a series of events (load periods and cut off month) fires in a different order

            ' The DataView is refiltered once per period number, from 1 to 12. Periods with no row
            ' are skipped, so the combo lists only the periods that exist for the year.
            Dim OneView As DataView = New DataView(DsAccountBalances.ACCOUNT_PERIOD)

            If DsAccountBalances.ACCOUNT_PERIOD.Count > 0 Then

                Dim FirstMonth As Date
                Dim MonthCaption As String
                CMBO_CURRENT_MONTH.Items.Clear()

                For counter = 1 To 12
                    OneView.RowFilter = "ACCT_PERIOD ='" & counter.ToString & "'"
                    If OneView.Count > 0 Then
                        ' Each combo item's value is the period number, and its caption is the
                        ' month name of that period's END_DATE. For example, period 3 ending in
                        ' March appears as "March" with value 3.
                        FirstMonth = OneView.Item(0)("END_DATE").ToString
                        MonthCaption = FirstMonth.ToString("MMMM")
                        CMBO_CURRENT_MONTH.Items.Add(counter, MonthCaption)
                    End If
                Next

                ' Preselects the period whose end-month name equals the current month's name. Both
                ' names come from the current culture. If several periods match, the last one
                ' wins, and if none match the value stays unchanged.
                For counter = 1 To 12
                    OneView.RowFilter = "ACCT_PERIOD ='" & counter.ToString & "'"
                    If OneView.Count > 0 Then
                        FirstMonth = OneView.Item(0)("END_DATE").ToString
                        MonthCaption = FirstMonth.ToString("MMMM")
                        If MonthName(Now.Month) = MonthCaption Then
                            CMBO_CURRENT_MONTH.Value = counter
                        End If
                    End If
                Next

                ' "12 Months" overrides the month chosen above.
                If OP_PERIODS.Value = "12 Months" Then
                    CMBO_CURRENT_MONTH.Value = 12
                End If

            End If

        Catch ex As Exception
            MsgBox("Error while gathering static data from Visual." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the periods of the year in CMBO_YEAR into DsAccountBalances.ACCOUNT_PERIOD. The year
    ''' is passed as an Int parameter. Non-numeric year text makes CInt throw, which ends in the
    ''' error message below with the table left empty.
    ''' </summary>
    Private Sub RefreshAccountPeriodsAux()
        'updating datatable "Account periods" from Visual's database, to filter by date when calculating balances for Income statement and Cash Flow Reports

        Try
            DsAccountBalances.ACCOUNT_PERIOD.Clear()
            Dim CommandText As String

            If oVisualInfoAllApps.DbVersion < 709 Then
                CommandText = <s><![CDATA[
                             SELECT        ACCT_YEAR, ACCT_PERIOD, STATUS, BEGIN_DATE, END_DATE
FROM            ACCOUNT_PERIOD
WHERE        (ACCT_YEAR = @oACCT_YEAR)
ORDER BY ACCT_YEAR, ACCT_PERIOD

 ]]></s>.Value
            Else
                ' From version 709 onward, periods are stored per site. The join to the TOP (1)
                ' active site limits the rows to a single site's periods.
                CommandText = <s><![CDATA[
--Select periods

SELECT     ACCOUNT_PERIOD.ACCT_YEAR, ACCOUNT_PERIOD.ACCT_PERIOD, ACCOUNT_PERIOD.STATUS, ACCOUNT_PERIOD.BEGIN_DATE,
                      ACCOUNT_PERIOD.END_DATE
FROM         ACCOUNT_PERIOD INNER JOIN
                          (SELECT     TOP (1) ID AS SITE_ID, ENTITY_ID
                            FROM          SITE
                            WHERE      (STATUS = 'A')) AS Aux ON ACCOUNT_PERIOD.SITE_ID = Aux.SITE_ID
WHERE     (ACCOUNT_PERIOD.ACCT_YEAR = @oACCT_YEAR)
ORDER BY ACCOUNT_PERIOD.ACCT_YEAR, ACCOUNT_PERIOD.ACCT_PERIOD

 ]]></s>.Value


            End If

            Dim selectcmd As SqlCommand = New SqlCommand()
            selectcmd.CommandText = CommandText
            selectcmd.Parameters.Add("@oACCT_YEAR", SqlDbType.Int)
            selectcmd.Parameters("@oACCT_YEAR").Value = CInt(CMBO_YEAR.Text)
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsAccountBalances.ACCOUNT_PERIOD, selectcmd, oCONEXSTRING_SYSADM_FB, True)
            selectcmd = Nothing

        Catch ex As Exception
            MsgBox("Error while refreshing accounting periods." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Copies every current selection onto one tree and then lets the tree apply them. The
    ''' consolidation flags come from the ready state, which CLEAR_ALL_EXCEPT_COMBOS resets on every
    ''' change.
    ''' </summary>
    Private Sub UpdatePropertiesWithUserSelectionOnSpecificTree(ByVal oTree As MyTree)
        Try
            oTree.Company_Name = oVisualInfoAllApps.CompanyName
            oTree.Year = CMBO_YEAR.Value
            oTree.EntityId = CMBO_ENTITY.Value
            oTree.CurrencyId = CMBO_CURRENCY.Value
            oTree.ShowBudget = CHK_SHOW_BUDGET.Checked
            oTree.ShownPeriods = OP_PERIODS.Value
            oTree.CutOffMonth = CMBO_CURRENT_MONTH.Value
            oTree.CutOffMonthCaption = CMBO_CURRENT_MONTH.Text
            oTree.ShowCharts = CHK_SHOW_CHARTS.Checked

            If oTree.oTorsatraFinancialReport.ReportId = "IS" Or oTree.oTorsatraFinancialReport.ReportId = "BS" Or oTree.oTorsatraFinancialReport.ReportId = "TB" Then '' these reports have no vertical analysis option
                oTree.EnableVerticalAnalysis = False
            Else
                oTree.EnableVerticalAnalysis = CHK_SHOW_VERTICAL_ANALYSIS.Checked
            End If

            oTree.EnableVisualConsolidation = oReadyForVisualConsolidation
            oTree.EnableExcelConsolidation = oReadyForExcelConsolidation
            oTree.ShowGridLines = CHK_SHOW_GRID_LINES.Checked

            oTree.DecimalPlaces = oDECIMAL_PLACES

            If oTree.TreeType = MyTree.TreeTypeEnum.TrialBalanceTree Then
                oTree.ShowPriorYearBalances = False      '' prior year balances make no sense on the trial balance report
            Else
                oTree.ShowPriorYearBalances = CHK_SHOW_PREV_YEAR.Checked      '' when Budget is True, Prior year is ignored
            End If

            ' Runs last so that column visibility reflects all of the properties set above.
            oTree.ShowHideColumnns()

        Catch ex As Exception
            MsgBox("Error while updating Reports with user selections " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
