' Sets up the general ledger form, switches between databases and starts a data refresh. Load
' creates the shared helpers, fills the database list and formats the three grids. Shown sets
' oFormAfterShown and calls STARTING, which builds the SYSADM connection string, reads the
' database info, fills the period, entity and currency lists, and picks a site tree or an entity
' combo based on database version 709 and the site count. Each filter change clears the loaded
' DsGL data. REFRESH_DATA checks the dates and the site selection, then runs Worker behind a modal
' progress form.
Imports TorroRo
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip
Imports BMScommon.SqlScriptsExecutor
Imports System.Data.SqlClient
Imports System.Xml.Linq


Partial Public Class FGeneralLedger
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Declared WithEvents so the form can handle its events; REFRESH_DATA creates a new one for
   ''' each run and shows it modally while Worker runs.
   ''' </summary>
   Private WithEvents m_Progress As FProgress


   ''' <summary>
   ''' Creates the helpers and the site list that STARTING and TreeEntitySites_AfterCheck use, so it
   ''' must run before Shown calls STARTING.
   ''' </summary>
   Private Sub FGeneralLedger_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try

         oVisualInfoAllApps = New BMScommon.VisualInfoAllApps
         oFinBoardHelper = New FinBoardHelper
         SelectedSitesList = New List(Of String)
         GeneralLedgerProcessor = New GeneralLedgerProcessor

         ' The database names are one comma-separated setting and the first entry is the default.
         ' Here it is not trimmed, while Shown trims it, so "DB1, DB2" lists "DB1" and " DB2".
         CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
         CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)

         ' A True reset flag skips loading the saved details layout once; clearing it afterwards
         ' means the next opening loads the saved layout again.
         If oRESET_GRID_LAYOUTS_FGeneralLedger = False Then
            InfraWinHelper.LoadGridLayoutCommon(DGV_DETAILS_GL)
         End If
         oRESET_GRID_LAYOUTS_FGeneralLedger = False
         ControlBox = False
         MaximizeBox = False
         MinimizeBox = False

         Format_DGV_and_Summaries_Common(DGV_ACCOUNT_SUMMARY, True)
         Format_DGV_and_Summaries_Common(DGV_BATCHES, True)
         Format_DGV_and_Summaries_Common(DGV_DETAILS_GL, True)

         ' The four columns comparing batches with detail totals are visible only while the match
         ' checkbox is ticked; CHK_MATCH_BATCH_WITH_DET_TOT_CheckedChanged applies the same rule.
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DETAILS_DEBIT_TOTAL").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DETAILS_CREDIT_TOTAL").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DIFF_DEBIT").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DIFF_CREDIT").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked

          ShowMultiLineRef()
          Disable_Enable_DrillDownDetails()
      Catch ex As Exception
         MsgBox("Error while opening General Ledger " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
      End Try
   End Sub

   ''' <summary>
   ''' The two ValueChanged events raised here do not call STARTING while oFormAfterShown is still
   ''' False, so STARTING runs once, at the end, for the trimmed first database.
   ''' </summary>
   Private Sub FGeneralLedger_Shown(sender As Object, e As EventArgs) Handles Me.Shown

      CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
      CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0).Trim
      oFormAfterShown = True
      STARTING()

   End Sub

   ''' <summary>
   ''' Saves the settings and the details grid layout that Load restores; a failure is reported and
   ''' does not stop the form from closing.
   ''' </summary>
   Private Sub FGeneralLedger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      Try
         My.Settings.Save()
         InfraWinHelper.SaveGridLayoutCommon(DGV_DETAILS_GL)
      Catch ex As Exception
         MsgBox("Error while closing General Ledger " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
      End Try
   End Sub

   ''' <summary>
   ''' The account summary grid is shown as two bands: the top band keeps one header fixed, and the
   ''' child band repeats its header at each break. Bands(1) needs the bound data to supply a child
   ''' band.
   ''' </summary>
   Private Sub DGV_ACCOUNT_SUMMARY_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DGV_ACCOUNT_SUMMARY.InitializeLayout

      e.Layout.Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerRowIsland
      e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
      e.Layout.Bands(1).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.RepeatOnBreak

   End Sub

   ''' <summary>
   ''' After the form is shown, a new database discards the loaded results and reruns STARTING,
   ''' which rebuilds the connection string and every list for that database.
   ''' </summary>
   Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
      If oFormAfterShown = True Then
         CLEAR_DATA()
         STARTING()
      End If
   End Sub

   ''' <summary>
   ''' Changing the dates, account filter, entity, currency or a site check clears the results, so
   ''' the grids stop showing data for other criteria until REFRESH_DATA runs again.
   ''' </summary>
   Private Sub CONTROLS_VALUE_CHANGED(sender As Object, e As EventArgs) Handles CMBO_START_DATE.ValueChanged, CMBO_END_DATE.ValueChanged, TbAccountFilter.TextChanged, CMBO_ENTITY.ValueChanged, CMBO_CURRENCY.ValueChanged, TreeEntitySites.AfterCheck
      If oFormAfterShown = True Then
         CLEAR_DATA()
      End If
   End Sub

   Private Sub CHK_MULTI_LINE_REF_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_MULTI_LINE_REF.CheckedChanged
      ShowMultiLineRef()
      My.Settings.Save()
   End Sub

   ''' <summary>
   ''' The designer binds Checked to a setting, so this also fires while the form loads; the split
   ''' runs only once the form is shown and no worker is busy.
   ''' </summary>
   Private Sub CHK_SPLIT_REF_INTO_COLUMNS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SPLIT_REF_INTO_COLUMNS.CheckedChanged
      If Not oFormAfterShown OrElse Worker.IsBusy OrElse BGW_SplitColumns.IsBusy Then Exit Sub
      SplitColumnsMainCaller()
      My.Settings.Save()
   End Sub

   ''' <summary>
   ''' One handler for all three grids, so the row counts follow each filter change.
   ''' </summary>
   Private Sub DGV_ACCOUNT_SUMMARY_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_ACCOUNT_SUMMARY.AfterRowFilterChanged, DGV_BATCHES.AfterRowFilterChanged, DGV_DETAILS_GL.AfterRowFilterChanged
      UpdateRowsCount()
   End Sub

   ''' <summary>
   ''' Wired to the drill-down checkbox and only reapplies Disable_Enable_DrillDownDetails.
   ''' </summary>
   Private Sub CHK_REVERSE_SIGN_NEG_CREDIT_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DISABLE_DRILLDOWN_IN_SUMMARY.CheckedChanged
      Disable_Enable_DrillDownDetails()
   End Sub

   ''' <summary>
   ''' Runs on every check change, including those STARTING makes while it restores the saved sites,
   ''' because it does not test oFormAfterShown. Only nodes two levels below the root are read as
   ''' sites; checked nodes at other levels are ignored.
   ''' </summary>
   Private Sub TreeEntitySites_AfterCheck(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles TreeEntitySites.AfterCheck


      CLEAR_DATA()
      SelectedSitesList.Clear()
      SelectedSitesStringForInClauseSqlGeneralLedger = ""


      Dim RootNodesEnumer = TreeEntitySites.Nodes(0).Nodes.GetEnumerator
      While RootNodesEnumer.MoveNext
         Dim AreaNodesEnumer As NodeEnumerator = RootNodesEnumer.Current.Nodes.GetEnumerator
         While AreaNodesEnumer.MoveNext
            Dim oArea As UltraTreeNode = AreaNodesEnumer.Current

            If oArea.CheckedState = CheckState.Checked Then
               SelectedSitesList.Add(oArea.Text)
            End If

         End While
      End While


      If SelectedSitesList.Count > 0 Then
         Dim bu As New StringBuilder
         For Each lev In SelectedSitesList
            bu.Append("'" & lev & "',")
         Next
         ' The list is quoted for a SQL IN clause. Sites S1 and S2 build "'S1','S2'," and the
         ' trailing comma is removed, giving "'S1','S2'". With no sites checked the string stays
         ' empty, which REFRESH_DATA rejects for version 709 and later.
         SelectedSitesStringForInClauseSqlGeneralLedger = bu.ToString.Remove(bu.Length - 1, 1)
      End If
      ' The drop-down shows S1,S2 without quotes, and the quoted form is saved so STARTING can
      ' restore the selection.
      DropDownEntitiesSites.Text = SelectedSitesStringForInClauseSqlGeneralLedger.Replace("'", "")
      My.Settings.LastSelectedSitesGeneralLedger = SelectedSitesStringForInClauseSqlGeneralLedger
      My.Settings.Save()

   End Sub

   Private Sub CHK_MATCH_BATCH_WITH_DET_TOT_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_MATCH_BATCH_WITH_DET_TOT.CheckedChanged

      Try

         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DETAILS_DEBIT_TOTAL").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DETAILS_CREDIT_TOTAL").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DIFF_DEBIT").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked
         Me.DGV_BATCHES.DisplayLayout.Bands(0).Columns("DIFF_CREDIT").Hidden = Not CHK_MATCH_BATCH_WITH_DET_TOT.Checked

      Catch ex As Exception
         'keep it quiet
      End Try

   End Sub

   ''' <summary>
   ''' Must run after Load, because it uses oVisualInfoAllApps and oFinBoardHelper. Any later change
   ''' of database reruns it.
   ''' </summary>
   Private Sub STARTING()

      Try

         If IsNothing(CMBO_DATABASES.Text) Then Exit Sub
         ' This connection string is passed to both helpers and used by every query in this form,
         ' so it has to be built before anything below runs.
         CstringSysadmFGeneralLedger = "Data Source=" & _
                 AppSettings.MainAppSettings.SqlServerName & _
                 ";Initial Catalog=" & _
                 CMBO_DATABASES.Text & _
                 ";Persist Security Info=True;User ID=SYSADM;Password=" & _
                 AppSettings.MainAppSettingsNotInGrid.SysadmPassword & _
                 ";Connect Timeout=15"

         oVisualInfoAllApps.ConnectionStringSysadmSql = CstringSysadmFGeneralLedger
         ' RefreshVisualInfo supplies DbVersion and Sites, which every version and site check
         ' below reads.
         oVisualInfoAllApps.RefreshVisualInfo()
         oFinBoardHelper.Cstring = CstringSysadmFGeneralLedger
         LoadStaticDataAndFillCombos()

         ' A database with more than one site needs module 11. For example, with three sites and
         ' the module off, a message is shown and the method exits before the tree and the SITE_ID
         ' column are updated.
         If oVisualInfoAllApps.Sites.Count > 1 AndAlso MODULE_11_ACTIVE = False Then
            MsgBox("The current activation key doesn't support multi-site databases." & vbCrLf & "Total number of sites: " & oVisualInfoAllApps.Sites.Count, MsgBoxStyle.Information)
            Exit Sub
         End If

         'Load entities
         Me.TreeEntitySites.Nodes.Clear()
         ' Version 709 and later with sites use the site tree, as the period and currency queries
         ' and the SITE_ID column do.
         If oVisualInfoAllApps.DbVersion >= 709 AndAlso oVisualInfoAllApps.Sites.Count > 0 Then

            ' Rebuilds the tree from the helper's root node. When there is only one site, the root
            ' is checked.
            oFinBoardHelper.RefreshEntitySiteTree()
            Me.TreeEntitySites.Nodes.Add(oFinBoardHelper.EntitySiteRootNde)

            Me.LblEntityOrSites.Text = "Sites:"
            If oVisualInfoAllApps.Sites.Count = 1 Then
               Me.TreeEntitySites.Nodes(0).CheckedState = CheckState.Checked
            End If

            Dim treeNode As UltraTreeNode
            treeNode = Me.TreeEntitySites.Nodes(0)
            ' The saved "'S1','S2'" becomes S1 and S2. Each name is compared with every visible
            ' node, starting from the root, and each match is checked. The split array is built
            ' once, before the loop runs.
            For Each tNode As String In My.Settings.LastSelectedSitesGeneralLedger.Replace("'", "").Split(",")
               treeNode = Me.TreeEntitySites.Nodes(0)
               Do
                  If treeNode.Text = tNode Then treeNode.CheckedState = CheckState.Checked
                  treeNode = treeNode.NextVisibleNode
               Loop Until IsNothing(treeNode)
            Next

            ' Sites replace the entity combo, so the label and the visible picker are swapped
            ' together.
            Me.CMBO_ENTITY.Visible = False
            Me.DropDownEntitiesSites.Visible = True
            Me.DropDownEntitiesSites.BringToFront()

         Else

            Me.LblEntityOrSites.Text = "Entity:"
            Me.CMBO_ENTITY.Visible = True
            Me.CMBO_ENTITY.BringToFront()
            Me.DropDownEntitiesSites.Visible = False

         End If


         ' Only version 709 and later databases have the SITE_ID detail column, so it is hidden
         ' for older ones.
         If oVisualInfoAllApps.DbVersion < 709 Then
            DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
         Else
            DGV_DETAILS_GL.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
         End If


      Catch ex As Exception
         MsgBox("Error while changing databases" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
      End Try

   End Sub

   ''' <summary>
   ''' Empties every table of DsGL and refreshes the row counts. Every filter change and each
   ''' refresh call it.
   ''' </summary>
   Private Sub CLEAR_DATA()

      Me.DsGL.Clear()
      UpdateRowsCount()

   End Sub

   ''' <summary>
   ''' Fills the period, entity and currency lists, choosing each query by DbVersion, so it needs
   ''' RefreshVisualInfo to have run first.
   ''' </summary>
   Private Sub LoadStaticDataAndFillCombos()

      Try

         Me.DsCombos.Clear()

         Dim oSql As String
         If oVisualInfoAllApps.DbVersion < 709 Then
            oSql = <s><![CDATA[

SELECT ACCT_YEAR, ACCT_PERIOD, STATUS AS oSTATUS, BEGIN_DATE, END_DATE
FROM  ACCOUNT_PERIOD
ORDER BY ACCT_YEAR DESC, ACCT_PERIOD DESC

 ]]></s>.Value
         Else
            ' For version 709 and later, periods are stored per site, so only the periods of the
            ' one active site chosen by TOP (1) are listed.
            oSql = <s><![CDATA[

SELECT     ACCOUNT_PERIOD.ACCT_YEAR, ACCOUNT_PERIOD.ACCT_PERIOD, ACCOUNT_PERIOD.STATUS AS oSTATUS, ACCOUNT_PERIOD.BEGIN_DATE,
                      ACCOUNT_PERIOD.END_DATE
FROM         ACCOUNT_PERIOD INNER JOIN
                          (SELECT     TOP (1) ID AS SITE_ID, ENTITY_ID
                            FROM          SITE
                            WHERE      (STATUS = 'A')) AS Aux ON ACCOUNT_PERIOD.SITE_ID = Aux.SITE_ID
ORDER BY ACCOUNT_PERIOD.ACCT_YEAR DESC, ACCOUNT_PERIOD.ACCT_PERIOD DESC

 ]]></s>.Value
         End If
         Dim oCmd As New SqlCommand

            oCmd.CommandText = oSql
            GenericTableFillerSql(Me.DsCombos.ACCOUNT_PERIOD, oCmd, CstringSysadmFGeneralLedger, True)
         oCmd = Nothing


         If oVisualInfoAllApps.DbVersion < 709 Then
            oSql = <s><![CDATA[

SELECT        ID AS ENTITY_ID
FROM            ENTITY
ORDER BY ENTITY_ID

 ]]></s>.Value
         Else
            oSql = <s><![CDATA[

SELECT     ID as ENTITY_ID
FROM         ACCOUNTING_ENTITY
WHERE     (STATUS = 'A')
ORDER BY ID

 ]]></s>.Value
         End If

            oCmd = New SqlCommand
            oCmd.CommandText = oSql
            GenericTableFillerSql(Me.DsCombos.T_COMBO_ENTITY, oCmd, CstringSysadmFGeneralLedger, True)
         oCmd = Nothing
         ' Selects the first entity, by ID, as the default.
         If Me.DsCombos.T_COMBO_ENTITY.Rows.Count > 0 Then Me.CMBO_ENTITY.Value = Me.DsCombos.T_COMBO_ENTITY(0).ENTITY_ID


         If oVisualInfoAllApps.DbVersion < 709 Then
            oSql = <s><![CDATA[

SELECT        ID AS CURRENCY_ID
FROM            CURRENCY
WHERE        (TRACKING_CURRENCY = 'Y')
ORDER BY CURRENCY_ID

 ]]></s>.Value
         Else
            ' Several entities can track the same currency, so GROUP BY lists each tracked
            ' currency once.
            oSql = <s><![CDATA[

                SELECT     CURRENCY_ID
FROM         CURRENCY_ENTITY
WHERE     (TRACKING_CURRENCY = 'Y')
GROUP BY CURRENCY_ID
ORDER BY CURRENCY_ID

 ]]></s>.Value
         End If

            oCmd = New SqlCommand
            oCmd.CommandText = oSql
            GenericTableFillerSql(Me.DsCombos.T_COMBO_CURRENCY, oCmd, CstringSysadmFGeneralLedger, True)
         oCmd = Nothing
         If Me.DsCombos.T_COMBO_CURRENCY.Rows.Count > 0 Then

            Dim Setted As Boolean = False
            ' Restores the last currency if a combo item has the same text as the saved setting.
            ' If the saved value is, say, "USD" and USD is not in the list, the first CURRENCY_ID
            ' is used.
            For Each ValueListItem In Me.CMBO_CURRENCY.Items
               If ValueListItem.ToString = My.Settings.LastSelectedCurrGeneralLedger Then
                  Me.CMBO_CURRENCY.Value = ValueListItem.ToString
                  Setted = True
                  Exit For
               End If
            Next

            If Setted = False Then
               Me.CMBO_CURRENCY.Value = Me.DsCombos.T_COMBO_CURRENCY(0).CURRENCY_ID
            End If

         End If

      Catch ex As Exception
         MsgBox("Error while gathering static data from Visual." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
      End Try

   End Sub

   ''' <summary>
   ''' Checks the inputs in order and exits at the first failure, focusing the control at fault.
   ''' Results are cleared even when the check fails.
   ''' </summary>
   Private Sub REFRESH_DATA()

      Try

         CLEAR_DATA()
         If CMBO_CURRENCY.Text.Length = 0 Then CMBO_CURRENCY.Text = ""
         If CMBO_ENTITY.Text.Length = 0 Then CMBO_ENTITY.Text = ""

         If IsNothing(CMBO_START_DATE.Value) Then
            MsgBox("Enter a Start Date", MsgBoxStyle.Information, "BMS365")
            CMBO_START_DATE.Focus()
            Exit Sub
         End If

         If IsNothing(CMBO_END_DATE.Value) Then
            MsgBox("Enter End Date", MsgBoxStyle.Information, "BMS365")
            CMBO_END_DATE.Focus()
            Exit Sub
         End If

         ' Equal start and end dates pass, so a one-day range is allowed.
         If (CMBO_END_DATE.Value < CMBO_START_DATE.Value) Then
            MsgBox("The Start Date can't be greater tha the End Date", MsgBoxStyle.Information, "BMS365")
            CMBO_START_DATE.Focus()
            Exit Sub
         End If

         ' Version 709 and later databases need at least one checked site, because the site list
         ' is used as a SQL IN clause.
         If oVisualInfoAllApps.DbVersion >= 709 And SelectedSitesStringForInClauseSqlGeneralLedger = "" Then
            MsgBox("Please select at least 1 Site Id", MsgBoxStyle.Information, "BMS365")
            TreeEntitySites.Focus()
            Exit Sub
         End If

         ' This turns off the list-change events of all three binding sources before the worker
         ' starts, so the bound grids are not notified while the tables fill.
         ACCOUNT_SUMMARYBindingSource.RaiseListChangedEvents = False
         BATCHESBindingSource.RaiseListChangedEvents = False
         DETAILSBindingSource.RaiseListChangedEvents = False
         Worker.RunWorkerAsync()
         ' Worker starts first, so it runs while ShowDialog blocks this method until the progress
         ' form closes.
         m_Progress = New FProgress : m_Progress.ShowDialog()

      Catch ex As Exception
         MsgBox("Error while refreshing data." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
      End Try

   End Sub

End Class
