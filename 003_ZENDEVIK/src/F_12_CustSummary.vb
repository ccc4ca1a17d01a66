Imports System.Data.SqlClient
Imports BMScommon

''' <summary>
''' Customer summary: lists the customers whose id matches the filter with their number of orders
''' and previews the selected customer's summary.
''' </summary>
Public Class F_12_CustSummary
    Inherits System.Windows.Forms.Form

    Friend WithEvents TB_CUSTOMER_ID As New Infragistics.Win.UltraWinEditors.UltraTextEditor With {.Location = New Point(100, 10), .Width = 160}
    Friend WithEvents Btn_Refresh_Document_List As New Infragistics.Win.Misc.UltraButton With {.Text = "Refresh", .Location = New Point(270, 8), .Width = 90}
    Friend WithEvents DGV_CUSTOMER_SUMMARY As New Infragistics.Win.UltraWinGrid.UltraGrid With {.Dock = DockStyle.Fill}
    Friend WithEvents ReportViewer1 As New Microsoft.Reporting.WinForms.ReportViewer With {.Dock = DockStyle.Fill}
    Friend Ds As New Ds

    Private ReadOnly oTorsatraSsrsHelper As New TorsatraSsrsHelper

    Public Sub New()
        Me.Name = "F_12_CustSummary"
        Me.Text = "Customer Summary"
        Me.ClientSize = New Size(1000, 700)
        Dim oSplit As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        oSplit.Panel1.Controls.Add(DGV_CUSTOMER_SUMMARY)
        oSplit.Panel2.Controls.Add(ReportViewer1)
        Dim oTop As New Panel With {.Dock = DockStyle.Top, .Height = 40}
        oTop.Controls.AddRange({New Label With {.Text = "Customer Id:", .Location = New Point(10, 12), .AutoSize = True}, TB_CUSTOMER_ID, Btn_Refresh_Document_List})
        Me.Controls.Add(oTop)
        Me.Controls.Add(oSplit)
        oSplit.BringToFront()
        DGV_CUSTOMER_SUMMARY.DataSource = Ds.CUSTOMER_SUMMARY
    End Sub

    Public Sub Step_1_RefreshDocumentList()
        Try
            Ds.CUSTOMER_SUMMARY.Clear()
            Dim oSqlCommand As New SqlCommand With {.CommandText = <s><![CDATA[
SELECT        CUSTOMER.ID AS CUSTOMER_ID, CUSTOMER.NAME, CUSTOMER.CITY, CUSTOMER.STATE, CUSTOMER.COUNTRY, COUNT(CUSTOMER_ORDER.ID) AS TOT_NUMBER_CO, ISNULL(CUSTOMER.CONTACT_EMAIL, '')
                         AS emailAddress
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID
GROUP BY CUSTOMER.ID, CUSTOMER.NAME, CUSTOMER.CITY, CUSTOMER.STATE, CUSTOMER.COUNTRY, ISNULL(CUSTOMER.CONTACT_EMAIL, '')
HAVING        (CUSTOMER.ID LIKE @oCUSTOMER_ID)
ORDER BY CUSTOMER_ID
]]></s>.Value}
            oSqlCommand.Parameters.AddWithValue("@oCUSTOMER_ID", "%" & TB_CUSTOMER_ID.Text & "%")
            GenericTableFillerSql(Ds.CUSTOMER_SUMMARY, oSqlCommand, AppSettings.ConnectionStringSysadmSql, True)
        Catch ex As Exception
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_CUSTOMER_SUMMARY_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_CUSTOMER_SUMMARY.AfterRowActivate
        If DGV_CUSTOMER_SUMMARY.ActiveRow Is Nothing OrElse DGV_CUSTOMER_SUMMARY.ActiveRow.IsGroupByRow Then Exit Sub
        oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, GetRdlCompletePath2024("", "", AppSettings.CustomerSummarySettings), DGV_CUSTOMER_SUMMARY.ActiveRow.Cells("CUSTOMER_ID").Value.ToString)
    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

End Class
