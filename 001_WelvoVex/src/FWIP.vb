' A work-in-progress analysis form with two grids, one per work order and one with balances by GL
' account, each with a drill-down dialog. On load it restores saved grid layouts (unless the
' global reset flag is set), formats both grids and calls Starting. Starting builds the connection
' string from the selected database, loads the posting dates, reads the database version and fills
' the site list. Every change to the criteria controls calls ClearAll. On closing, the form saves
' the selected site and both grid layouts.
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports TorroRo

Partial Public Class FWIP
    Inherits System.Windows.Forms.Form

    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape

    ''' <summary>
    ''' Connection string built in Starting from the selected database; every query here and both
    ''' drill-down dialogs use it.
    ''' </summary>
    Dim oCSTRING_WIP_SYSADM As String = ""
    Private WithEvents m_Progress As FProgress

    ''' <summary>
    ''' Filled by GetVisualVersion in Starting and stays 0 until then; the GL drill-down compares it
    ''' with 709 to decide whether to pass the site.
    ''' </summary>
    Dim oDB_VERSION As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FWIP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.WindowState = FormWindowState.Maximized
            Me.DsWIP.CaseSensitive = False

            ' The global reset flag skips loading saved layouts for this one opening only, because
            ' it is set back to False straight after.
            If oRESET_GRID_LAYOUTS_FWIP = False Then
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(Me.DGV_WIP)
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(Me.DGV_WIP_BALANCE_BY_GL)
            End If
            oRESET_GRID_LAYOUTS_FWIP = False

            ' Runs after the layouts are loaded, so the common formatting is applied on top of the
            ' restored layout.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_WIP, True)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_WIP_BALANCE_BY_GL, True)

            Me.WindowState = FormWindowState.Maximized

            ' The posting-date list only applies when reconciling, so it starts disabled and the
            ' date picker starts on today.
            Me.CMBO_POSTING_DATES.Enabled = False
            Me.DT_PICKER.Value = Now.Date

            Me.TAB_CONTROL.Tabs("WIP_BAL_BY_GL").Enabled = False

            DGV_WIP.DisplayLayout.Override.FilterUIProvider = Me.UltraGridFilterUIProvider1 'MODIF 20130115

            DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.FilterUIProvider = Me.UltraGridFilterUIProvider1 'MODIF 20130115

            Me.DGV_WIP.DisplayLayout.Override.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive
            Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.SortComparisonType = Infragistics.Win.UltraWinGrid.SortComparisonType.CaseInsensitive

            ' Starting must run after the grids are set up because it reads the database combo and
            ' fills the site list bound to DGV_WIP.
            HideShowColumns()
            Starting()
        Catch ex As Exception
            MsgBox("Error while calculating WIP" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub FWIP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' CancelAsync only requests cancellation, so the worker stops only if it checks for a
        ' pending cancel.
        If Me.BGW_CALC_WIP.IsBusy = True Then
            Me.BGW_CALC_WIP.CancelAsync()
        End If

        ' The group is removed before the layout is saved below, so the saved layout never
        ' contains it.
        If Me.DGV_WIP.DisplayLayout.Bands(0).Groups.Exists("GrpEst") = True Then
            Me.DGV_WIP.DisplayLayout.Bands(0).Groups.Remove("GrpEst")
        End If
        My.Settings.LastSelectedSiteId = CStr(Me.CMBO_SITE.Value)
        My.Settings.Save()
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(Me.DGV_WIP)
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(Me.DGV_WIP_BALANCE_BY_GL)
    End Sub

    ''' <summary>
    ''' A new database makes the old posting dates and work order filter meaningless, so they are
    ''' cleared before Starting rebuilds the connection and lists.
    ''' </summary>
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Me.CMBO_POSTING_DATES.Clear()
        Me.TB_WO.Clear()
        ClearAll()
        Starting()
    End Sub

    Private Sub CMBO_SITE_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_SITE.ValueChanged
        Me.TB_WO.Clear()
        ' After the data set is cleared, the label shows the grid's new, emptied row count.
        Me.DsWIP.Clear()
        LBL_ROWS.Text = "Rows: " & Me.DGV_WIP.Rows.FilteredInNonGroupByRowCount
        LBL_ROWS.Refresh()
    End Sub

    Private Sub OP_WO_STATUS_ValueChanged(sender As Object, e As EventArgs)
        ClearAll()
    End Sub

    Private Sub CHK_RECONCILE_WITH_WIP_BAL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_RECONCILE_WITH_WIP_BAL.CheckedChanged
        Try
            ClearAll()
            ' In reconcile mode the cutoff comes from the posting-date list instead of the picker,
            ' and the balance labels and GL tab are shown.
            CMBO_POSTING_DATES.Enabled = CHK_RECONCILE_WITH_WIP_BAL.Checked
            DT_PICKER.Enabled = Not CHK_RECONCILE_WITH_WIP_BAL.Checked
            Lbl_Tot_WIP_balance.Visible = CHK_RECONCILE_WITH_WIP_BAL.Checked
            Lbl_Difference.Visible = CHK_RECONCILE_WITH_WIP_BAL.Checked
            LabWIPBalSysCur.Visible = CHK_RECONCILE_WITH_WIP_BAL.Checked
            LalDifference.Visible = CHK_RECONCILE_WITH_WIP_BAL.Checked

            Me.TAB_CONTROL.Tabs("WIP_BAL_BY_GL").Enabled = CHK_RECONCILE_WITH_WIP_BAL.Checked

            ' Setting CHK_OPEN_ORDERS_ONLY to False fires its handler, which turns DT_PICKER back
            ' on, so it is disabled again right after.
            If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                If CHK_OPEN_ORDERS_ONLY.Checked = True Then
                    CHK_OPEN_ORDERS_ONLY.Checked = False
                    DT_PICKER.Enabled = False
                End If
            End If
            ' The "WIP Balances" column group is visible only while reconciling.
            Me.DGV_WIP.DisplayLayout.Bands(0).Groups("WIP Balances").Hidden = CHK_RECONCILE_WITH_WIP_BAL.Checked = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CHK_OPEN_ORDERS_ONLY_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_OPEN_ORDERS_ONLY.CheckedChanged
        ClearAll()

        ' Open orders ignores any cutoff, so the date, posting-date and work order filters are all
        ' disabled.
        CMBO_POSTING_DATES.Enabled = Not CHK_OPEN_ORDERS_ONLY.Checked
        DT_PICKER.Enabled = Not CHK_OPEN_ORDERS_ONLY.Checked
        TB_WO.Enabled = Not CHK_OPEN_ORDERS_ONLY.Checked

        If CHK_OPEN_ORDERS_ONLY.Checked = True Then
            ' Unchecking reconcile fires its handler, which re-enables DT_PICKER, so the next line
            ' disables it again.
            If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                CHK_RECONCILE_WITH_WIP_BAL.Checked = False
                DT_PICKER.Enabled = False
            End If

        End If
    End Sub
    Private Sub DT_PICKER_ValueChanged(sender As Object, e As EventArgs) Handles DT_PICKER.ValueChanged
        ClearAll()
    End Sub

    Private Sub CMBO_POSTING_DATES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_POSTING_DATES.ValueChanged
        ClearAll()
    End Sub

    Private Sub TB_WO_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_WO.ValueChanged
        ClearAll()
    End Sub

    Private Sub DGV_WIP_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_WIP.ClickCell
        Try
            Select Case e.Cell.Column.Key
                Case "WIP_TOTAL_COST"
                    Dim oBaseId As String = ""
                    Dim oLotId As String = ""
                    Dim oSplitId As String = ""
                    Dim oDatePosting As Date

                    ' The cutoff comes from the same control the query used: the posting-date list
                    ' when reconciling, else the picker.
                    If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                        oDatePosting = CDate(CMBO_POSTING_DATES.Value)
                    Else
                        oDatePosting = CDate(DT_PICKER.Value)
                    End If
                    ' Moves the cutoff to the last second of the chosen day; a day D at midnight
                    ' becomes D 23:59:59, so that whole day is included.
                    oDatePosting = oDatePosting.AddDays(1).AddSeconds(-1)

                    ' With open orders only, a far-future date is used so no transaction falls
                    ' after the cutoff.
                    If CHK_OPEN_ORDERS_ONLY.Checked = True Then
                        oDatePosting = CDate("01/01/2050") 'simulate fictional / far date, e.g.2050
                    End If

                    ' Single quotes in BASE_ID are doubled before the value is passed to the
                    ' details dialog.
                    oBaseId = Me.DGV_WIP.DisplayLayout.ActiveRow.Cells("BASE_ID").Value.ToString.Replace("'", "''")
                    oLotId = CStr(Me.DGV_WIP.DisplayLayout.ActiveRow.Cells("LOT_ID").Value)
                    oSplitId = CStr(Me.DGV_WIP.DisplayLayout.ActiveRow.Cells("SPLIT_ID").Value)

                    ' The connection string must be set before REFRESH_TRX_DETAILS loads the data;
                    ' the dialog is then shown modally.
                    Dim oFWIP_Details As FWIP_Details = New FWIP_Details()
                    oFWIP_Details.oCSTRING_SYSADM_WIP_DETAILS = oCSTRING_WIP_SYSADM
                    oFWIP_Details.REFRESH_TRX_DETAILS(oBaseId, oLotId, oSplitId, oDatePosting)
                    oFWIP_Details.ShowDialog()

            End Select
        Catch ex As Exception
            MsgBox("Error while trying to drill-down to WIP details." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    Private Sub DGV_WIP_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_WIP.AfterRowFilterChanged
        ' Counts only rows that pass the filter and are not group-by rows.
        LBL_ROWS.Text = "Rows: " & Me.DGV_WIP.Rows.FilteredInNonGroupByRowCount
        LBL_ROWS.Refresh()
    End Sub

    Private Sub DGV_WIP_SummaryValueChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.SummaryValueChangedEventArgs) Handles DGV_WIP.SummaryValueChanged
        Try
            ' The three summary keys must exist on the grid; any error while reading them is
            ' ignored and the labels keep their old text.
            Lbl_Tot_WIP.Text = String.Format("{0:C}", Me.DGV_WIP.Rows.SummaryValues("WIP_SUMMARY").Value)
            Lbl_Tot_WIP_balance.Text = String.Format("{0:C}", Me.DGV_WIP.Rows.SummaryValues("WIP_BAL_SUMMARY").Value)
            Lbl_Difference.Text = String.Format("{0:C}", Me.DGV_WIP.Rows.SummaryValues("DIFF_SUMMARY").Value)
        Catch ex As Exception
        End Try
    End Sub


    Private Sub DGV_WIP_BALANCE_BY_GL_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_WIP_BALANCE_BY_GL.ClickCell
        Try
            Select Case e.Cell.Column.Key
                ' Only the Total cell drills down, to the GL transactions of that row's account up
                ' to the global oMAXDATE.
                Case "Total"
                    Dim oFWIP_GLtransDetails As New FWIP_GLtransDetails()
                    oFWIP_GLtransDetails.oCSTRING_SYSADM_WIP_GL_TRANS_DETAILS = oCSTRING_WIP_SYSADM
                    oFWIP_GLtransDetails.oWIP_GL_ACCOUNT = CStr(e.Cell.Row.Cells("Account").Value)
                    oFWIP_GLtransDetails.oWIP_POSTING_DATE = oMAXDATE

                    ' For database versions below 709 an empty site id is passed; from 709 on, the
                    ' selected site is used.
                    If oDB_VERSION < 709 Then
                        oFWIP_GLtransDetails.oSITE_ID = ""
                    Else
                        oFWIP_GLtransDetails.oSITE_ID = CStr(Me.CMBO_SITE.Value)
                    End If

                    oFWIP_GLtransDetails.ShowDialog()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TAB_CONTROL_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles TAB_CONTROL.ActiveTabChanged
        ' Export and refresh are turned off on the "WIP Evolution" tab and turned back on for
        ' every other tab.
        If Me.TAB_CONTROL.ActiveTab.Key = "WIP Evolution" Then
            Me.Btn_export_to_excel.Enabled = False

            Me.Btn_Refresh.Enabled = False
        Else
            Me.Btn_export_to_excel.Enabled = True

            Me.Btn_Refresh.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both checkboxes, so toggling either one re-applies column visibility.
    ''' </summary>
    Private Sub ChkShowSplitInfo_CheckedChanged(sender As Object, e As EventArgs) Handles ChkShowSplitInfo.CheckedChanged, CHK_GET_CO_INFO.CheckedChanged
        HideShowColumns()
    End Sub

    Private Sub Starting()
        Try
            ClearAll()

            Me.Text = "WIP Analysis \ " & Me.CMBO_DATABASES.Text
            ' Built from the global server name and the database chosen in the combo, with a 20
            ' second connect timeout.
            oCSTRING_WIP_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & Me.CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20"

            oBDI_VisualInfoAllApps = New BMScommon.VisualInfoAllApps()
            oBDI_VisualInfoAllApps.ConnectionStringSysadmSql = oCSTRING_WIP_SYSADM
            oBDI_VisualInfoAllApps.RefreshVisualInfo() 'this is 'refreshing' just in case you change database or site into WIP screen that may match  a newer release. Please note that there may be 2 objects: 1 of type 'common' and 1 specialized, e.g. DB_DETAILS

            ' Cleared first so posting dates from a previously selected database do not remain.
            Me.DsInventory.T_POSTING_DATES.Clear()

            ' Returns each distinct posting date once, newest first, so the combo lists the latest
            ' date at the top.
            Dim oSQLstring As String = <s><![CDATA[
SELECT        POSTING_DATE
FROM            INVENTORY_BALANCE
GROUP BY POSTING_DATE
ORDER BY POSTING_DATE DESC
 ]]></s>.Value

            'gets WIP Balance dates
            Dim run_select_SqlCommand As New SqlCommand
            run_select_SqlCommand.CommandText = oSQLstring
            GenericTableFiller(DsInventory.T_POSTING_DATES, run_select_SqlCommand, oCSTRING_WIP_SYSADM)
            run_select_SqlCommand = Nothing
            Me.CMBO_POSTING_DATES.Items.Clear()
            For Each oRowPosting As DsInventory.T_POSTING_DATESRow In DsInventory.T_POSTING_DATES
                ' Dates are stored as short date text; the WIP_TOTAL_COST drill-down turns the
                ' selected text back into a date with CDate.
                Me.CMBO_POSTING_DATES.Items.Add(oRowPosting.POSTING_DATE.ToShortDateString)
            Next

            ' The version must be read before the site list is filled, because PopulateSiteList
            ' receives it.
            oDB_VERSION = GetVisualVersion(oCSTRING_WIP_SYSADM)
            PopulateSiteList(oDB_VERSION, Me.LblSite, Me.CMBO_SITE, Me.DGV_WIP, oCSTRING_WIP_SYSADM)

            Me.LBL_VERSION.Text = "Visual Version: " & oDB_VERSION

        Catch ex As Exception
            MsgBox("Error while starting WIP module." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
