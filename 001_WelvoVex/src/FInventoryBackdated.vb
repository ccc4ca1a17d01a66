' Drives a window for backdated inventory valuation. Loading restores and formats three grids,
' sets date and tab defaults, then calls STARTING to fill the connection, posting dates and site
' list; only after that are last time's checked sites restored. The site list and its CSV are
' shared between the site box handler, which builds them, and the close handler, which saves the
' CSV for the next load. Each filter change (database, site, reconciliation or detail boxes) first
' calls ClearData, so results shown were computed under the current settings.
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Runtime.Remoting.Metadata.W3cXsd2001
Imports System.Windows.Forms.Design
Imports WelvoVex.FInventoryBackdated.ClassInvBalByGL
Imports BravoBex
Imports Infragistics.Win
Imports Infragistics.Win.AppStyling
Imports Infragistics.Win.AppStyling.Runtime
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSpreadsheet.Design
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Reporting.Design

Partial Public Class FInventoryBackdated

    Private MAXDATE As DateTime

    Private oDIVISOR_FOR_GAUGE_VALUE As Decimal = 1
    Private oDATABASE_INV_GREEN_MAX As Decimal
    Private oDATABASE_INV_YELLOW_MAX As Decimal
    Private oDATABASE_INV_RED_MAX As Decimal

    Private oPRIVATE_CSTRING_SYSADM As String = ""
    Private oPRIVATE_COSTING_METHOD As String = "A"
    Private oDB_VERSION As Integer = 0
    Private oATTEMPT_NUMBER As Integer = 0

    Private ALL_CONTROLS_LOADED As Boolean = False

    Private oRECONCILE_WITH_INV_BAL As Boolean = False

    Private oBDI_VisualInfoAllApps As BMScommon.VisualInfoAllApps

    Dim oTimerStart As DateTime
    ''' <summary>
    ''' Set only at the end of Load, after STARTING and the site restore, so it stays False if
    ''' anything in Load throws.
    ''' </summary>
    Dim oControlsLoaded As Boolean = False

    ''' <summary>
    ''' Built by CMBO_SITE_ValueChanged; its CSV form is saved on close and read back through
    ''' SplitSiteList on the next load.
    ''' </summary>
    Dim oSelectedSites As List(Of String) = New List(Of String)
    Dim oSelectedSitesCSV As String = ""

    Private FreezeGridColumns As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FInventoryBackdated_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.WindowState = FormWindowState.Maximized
            Me.DsInventory.CaseSensitive = False

            ' Saved layouts are applied unless a reset was requested; the flag is then cleared so
            ' a reset affects this one opening only.
            If oRESET_GRID_LAYOUTS_FInventoryBackdated = False Then
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(Me.DGV_INVENTORY)
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(Me.DGV_INV_BALANCE_BY_GL)
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(Me.DGV_INV_EVOLUTION)
            End If
            oRESET_GRID_LAYOUTS_FInventoryBackdated = False

            ' Only the main inventory grid is given UpdateGridRowCountLabelAction as a callback.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_INVENTORY, True, AddressOf UpdateGridRowCountLabelAction)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_INV_BALANCE_BY_GL, True)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_INV_EVOLUTION, True)

            DGV_INVENTORY.DisplayLayout.Override.FilterUIProvider = Me.UltraGridFilterUIProvider1
            DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.FilterUIProvider = Me.UltraGridFilterUIProvider1

            ' These defaults match what CHK_RECONCILE_WITH_INV_BAL_CheckedChanged sets for an
            ' unchecked box: date picker in use, posting dates and the GL balance tab off.
            Me.DT_PICKER.Value = Now.Date
            Me.CMBO_POSTING_DATES.Enabled = False
            Me.TAB_CONTROL.Tabs("INV_BAL_BY_GL").Enabled = False

            EnableDisableChartsAndStats()
            HideShowGlBalancesOtherPostingDate()
            ' Runs the handler by hand so dependent controls match the checkbox's state before
            ' STARTING fills the site list.
            ChkSelectMultipleSites_CheckedChanged(ChkSelectMultipleSites, EventArgs.Empty)

            STARTING()

            ' The site list is filled by STARTING, so the sites checked last time are checked
            ' again only now.
            If ChkSelectMultipleSites.Checked Then
                Dim oLastSites As List(Of String) = SplitSiteList(My.Settings.LastSelectedSiteIdsCSV)
                For Each oItem As Infragistics.Win.ValueListItem In CMBO_SITE.Items
                    If oLastSites.Contains(CStr(oItem.DataValue)) Then oItem.CheckState = CheckState.Checked
                Next
                ' Calling the handler by hand rebuilds oSelectedSites and its CSV from the
                ' restored checks.
                CMBO_SITE_ValueChanged(CMBO_SITE, EventArgs.Empty)
            End If

            oControlsLoaded = True
            SHOW_HIDE_COLUMNS_BASED_ON_FIFO_SETTING()
        Catch ex As Exception
            ' Any failure during loading is reported in one message and the form still opens.
            MsgBox("Error while opening the inventory window" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub FInventoryBackdated_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This only requests cancellation; the form keeps closing without waiting for the workers.
        If Me.BGW_INV_VALUATION.IsBusy Then Me.BGW_INV_VALUATION.CancelAsync()
        If Me.BGW_VALUE_BY_WHS.IsBusy Then Me.BGW_VALUE_BY_WHS.CancelAsync()

        ' With several sites checked the value is a list, so only a single site is kept here.
        If Not ChkSelectMultipleSites.Checked Then My.Settings.LastSelectedSiteId = CStr(Me.CMBO_SITE.Value)
        ' The CSV is saved in single-site mode too, so it holds whatever selection the site box
        ' last produced.
        My.Settings.LastSelectedSiteIdsCSV = oSelectedSitesCSV
        My.Settings.Save()
        ' Saved here so LoadGridLayoutCommon can restore them on the next opening.
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(Me.DGV_INVENTORY)
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(Me.DGV_INV_BALANCE_BY_GL)
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(Me.DGV_INV_EVOLUTION)
    End Sub

    ''' <summary>
    ''' A database change clears the old dates and data, then STARTING rebuilds the connection,
    ''' posting dates, summaries, site list and costing settings for the new database.
    ''' </summary>
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Me.CMBO_POSTING_DATES.Clear()
        ClearData()
        STARTING()
    End Sub

    ''' <summary>
    ''' Keeps the chosen sites for the valuation: the checked sites with multiple-site selection,
    ''' else the one site. The CSV form is what SplitSiteList reads back.
    ''' </summary>
    Private Sub CMBO_SITE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_SITE.ValueChanged
        ' Results are cleared first because they belong to the previous site choice.
        ClearData()
        If ChkSelectMultipleSites.Checked Then
            ' For example, two checked sites add two entries, which ConvertListOfStringToCsv turns
            ' into one string.
            For Each oItem As Infragistics.Win.ValueListItem In CMBO_SITE.CheckedItems
                oSelectedSites.Add(CStr(oItem.DataValue))
            Next
        ElseIf CMBO_SITE.Value IsNot Nothing Then
            oSelectedSites.Add(CStr(CMBO_SITE.Value))
        End If
        oSelectedSitesCSV = ConvertListOfStringToCsv(oSelectedSites)
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub CHK_RECONCILE_WITH_INV_BAL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_RECONCILE_WITH_INV_BAL.CheckedChanged
        Try
            ' One checkbox switches reconciliation mode: posting dates replace the date picker,
            ' and the balance labels, GL tab and InventoryBalance and Difference columns are shown
            ' only while it is checked.
            ClearData()
            oRECONCILE_WITH_INV_BAL = CHK_RECONCILE_WITH_INV_BAL.Checked
            CMBO_POSTING_DATES.Enabled = CHK_RECONCILE_WITH_INV_BAL.Checked
            DT_PICKER.Enabled = Not CHK_RECONCILE_WITH_INV_BAL.Checked
            Lbl_Tot_Inventory_balance.Visible = CHK_RECONCILE_WITH_INV_BAL.Checked
            Lbl_Difference.Visible = CHK_RECONCILE_WITH_INV_BAL.Checked
            LabInvBalSysCur.Visible = CHK_RECONCILE_WITH_INV_BAL.Checked
            LalDifference.Visible = CHK_RECONCILE_WITH_INV_BAL.Checked

            Me.TAB_CONTROL.Tabs("INV_BAL_BY_GL").Enabled = CHK_RECONCILE_WITH_INV_BAL.Checked

            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("InventoryBalance").Hidden = Not CHK_RECONCILE_WITH_INV_BAL.Checked
            Me.DGV_INVENTORY.DisplayLayout.Bands(0).Columns("Difference").Hidden = Not CHK_RECONCILE_WITH_INV_BAL.Checked
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The fill mode follows the warehouse and location boxes, so shown results are cleared.
    ''' </summary>
    Private Sub CHK_SHOW_WHS_DETAIL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SHOW_WHS_DETAIL.CheckedChanged, CHK_SHOW_LOC_DETAILS.CheckedChanged
        ClearData()
        ' Location detail is available only with warehouse detail on; unchecking warehouse
        ' disables the location box but keeps its check state.
        CHK_SHOW_LOC_DETAILS.Enabled = CHK_SHOW_WHS_DETAIL.Checked
        SHOW_HIDE_COLUMNS_BASED_ON_FIFO_SETTING()
    End Sub
End Class
