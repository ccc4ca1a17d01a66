' Sets up the ACH form when it opens and saves the cash disbursement grid layout when it closes.
' On load, a pending reset flag skips restoring the saved layout once and is then cleared.
Imports TorroRo

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape

    Private Sub F_06_ACH_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            LoadAchIatEftSettings()
            DT_ChequeDate.Value = Today.Date
            ' Settlement defaults to the day after the cheque date, so a Monday load gives
            ' Tuesday.
            DT_SettlementDate.Value = Today.Date.AddDays(1)


            If oRESET_GRID_LAYOUTS_ACH Then
                oRESET_GRID_LAYOUTS_ACH = False
            Else
                LoadGridLayoutCommon(DGV_CASH_DISBURSEMENT)
            End If


            For Each summary In DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Summaries
                summary.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                ' Shows summaries as dollars with thousands separators and two decimals, so 1234.5
                ' appears as $1,234.50.
                summary.DisplayFormat = "${0:###,###,###.00}"
            Next
            Format_DGV_and_Summaries_Common(DGV_CASH_DISBURSEMENT, True, AddressOf UpdateGridRowCountLabelAction)
            Format_DGV_and_Summaries_Common(DGV_ACH, True)

        Catch ex As Exception
            ' A failure skips the remaining setup steps, but the form still opens after the
            ' message.
            MsgBox("Error while opening ACH module " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TorsatraAddMagicToDgv(DGV_CASH_DISBURSEMENT, LBL_TOT_ROWS_DGV)
    End Sub

    Private Sub F_06_ACH_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saving on every close lets the next load restore the layout unless a reset is pending.
        SaveGridLayoutCommon(DGV_CASH_DISBURSEMENT)
    End Sub

End Class
