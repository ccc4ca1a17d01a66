''' <summary>
''' Binds a caller-supplied table to the form's grid, applies shared grid formatting, and reports
''' any failure in a critical message box.
''' </summary>
Public Class FVoidedInvoices

    Public Sub ShowDetails(dt As DataTable)
        Try

            DGV_VOIDED_INVOICES.DataSource = dt
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_VOIDED_INVOICES, True)
        Catch ex As Exception
            MsgBox("Error while showing details " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

End Class
