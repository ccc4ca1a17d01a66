' Starts a recalculation of the work-in-progress data on a background worker from the form's
' current filters, shows a modal progress dialog, and then updates the row count label. The date
' source depends on the reconcile check box: the posting-date combo when it is checked, the date
' picker otherwise.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class FWIP
    Inherits System.Windows.Forms.Form

    Private Sub REFRESH_WIP()
        Try
            'INITIALIZE
            ClearAll()

            'PICKER NOT SET
            If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                ' Each mode checks only its own date control, so a date left in the other control
                ' does not count.
                If IsNothing(CMBO_POSTING_DATES.Value) Then
                    MsgBox("Select a Posting date", MsgBoxStyle.Information, "TORSATRA365")
                    CHK_RECONCILE_WITH_WIP_BAL.Focus()
                    Exit Sub
                End If
            Else
                If IsNothing(DT_PICKER.Value) Then
                    MsgBox("Select a Posting date", MsgBoxStyle.Information, "TORSATRA365")
                    DT_PICKER.Focus()
                    Exit Sub
                End If
            End If

            If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                oMAXDATE = CDate(CMBO_POSTING_DATES.Value)
            Else
                ' Moves the picked day to its last second, so midnight of the chosen day becomes
                ' 23:59:59 of that day.
                oMAXDATE = CDate(DT_PICKER.Value).AddDays(1).AddSeconds(-1)
            End If


            WIP_CALCBindingSource.RaiseListChangedEvents = False
            WIP_BALANCE_BY_GLBindingSource.RaiseListChangedEvents = False

            'Arguments
            Dim myargs As New oARGUMENTS_FOR_WIP_BGW
            If CHK_OPEN_ORDERS_ONLY.Checked = True Then
                ' When only open orders are wanted, a fixed future date is sent instead of either
                ' selected date.
                myargs.oDATE = CDate("01/01/2050")
                myargs.oOPEN_ORDERS_ONLY = True
            Else
                myargs.oOPEN_ORDERS_ONLY = False
                If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                    myargs.oDATE = CDate(CMBO_POSTING_DATES.Value)
                Else
                    myargs.oDATE = CDate(DT_PICKER.Value)
                End If
            End If
            If CHK_RECONCILE_WITH_WIP_BAL.Checked = True Then
                myargs.oRECONCILE_WITH_WIP_BAL = True
            Else
                myargs.oRECONCILE_WITH_WIP_BAL = False
            End If
            ' The text is wrapped in wildcards for a pattern match. An empty box gives "%" alone,
            ' which matches every work order.
            If TB_WO.Text.Length < 1 Then
                myargs.oWO = "%"
            Else
                myargs.oWO = "%" & TB_WO.Text & "%"
            End If
            myargs.oGetCustOrdersInfo = CHK_GET_CO_INFO.Checked


            'REFRESH THE DATA
            BGW_CALC_WIP.RunWorkerAsync(myargs)
            ' ShowDialog blocks here until the progress form closes, so the row count below is
            ' read after that.
            m_Progress = New FProgress
            m_Progress.ShowDialog()


            LBL_ROWS.Text = "Rows: " & Me.DGV_WIP.Rows.FilteredInNonGroupByRowCount
            LBL_ROWS.Refresh()

        Catch ex As Exception
            MsgBox("Error while launching the WIP calculation." & vbCrLf & ex.Message)
        End Try
    End Sub

End Class
