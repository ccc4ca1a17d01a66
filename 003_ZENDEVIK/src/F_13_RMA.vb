Imports System.Data.SqlClient
Imports BMScommon

''' <summary>
''' Returns (RMA): lists the return authorizations whose id matches the filter and previews the
''' selected one.
''' </summary>
Public Class F_13_RMA
    Inherits System.Windows.Forms.Form

    Friend WithEvents TB_DOC_ID As New Infragistics.Win.UltraWinEditors.UltraTextEditor With {.Location = New Point(90, 10), .Width = 160}
    Friend WithEvents Btn_Refresh_Document_List As New Infragistics.Win.Misc.UltraButton With {.Text = "Refresh", .Location = New Point(260, 8), .Width = 90}
    Friend WithEvents DGV_RMA As New Infragistics.Win.UltraWinGrid.UltraGrid With {.Dock = DockStyle.Fill}
    Friend WithEvents ReportViewer1 As New Microsoft.Reporting.WinForms.ReportViewer With {.Dock = DockStyle.Fill}
    Friend Ds As New Ds

    Private ReadOnly oTorsatraSsrsHelper As New TorsatraSsrsHelper

    Public Sub New()
        Me.Name = "F_13_RMA"
        Me.Text = "RMA"
        Me.ClientSize = New Size(1000, 700)
        Dim oSplit As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        oSplit.Panel1.Controls.Add(DGV_RMA)
        oSplit.Panel2.Controls.Add(ReportViewer1)
        Dim oTop As New Panel With {.Dock = DockStyle.Top, .Height = 40}
        oTop.Controls.AddRange({New Label With {.Text = "RMA Id:", .Location = New Point(10, 12), .AutoSize = True}, TB_DOC_ID, Btn_Refresh_Document_List})
        Me.Controls.Add(oTop)
        Me.Controls.Add(oSplit)
        oSplit.BringToFront()
        DGV_RMA.DataSource = Ds.RMA
    End Sub

    Public Sub Step_1_RefreshDocumentList()
        Try
            Ds.RMA.Clear()
            Dim oSqlCommand As New SqlCommand With {.CommandText = <s><![CDATA[
SELECT        RMA.ID AS RMA_ID, RMA.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RMA.CREATE_DATE, RMA.STATUS, RMA.TYPE, RMA.IS_WARRANTY, RMA.SHIP_IMMEDIATE,
                         RMA.RETURN_TO_ORIG, RMA.SHIP_FROM_ORIG
FROM            RMA INNER JOIN
                         CUSTOMER ON RMA.CUSTOMER_ID = CUSTOMER.ID
WHERE        (RMA.ID LIKE @oRMA_ID)
ORDER BY RMA_ID
]]></s>.Value}
            oSqlCommand.Parameters.AddWithValue("@oRMA_ID", "%" & TB_DOC_ID.Text & "%")
            GenericTableFillerSql(Ds.RMA, oSqlCommand, AppSettings.ConnectionStringSysadmSql, True)
        Catch ex As Exception
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_RMA_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_RMA.AfterRowActivate
        If DGV_RMA.ActiveRow Is Nothing OrElse DGV_RMA.ActiveRow.IsGroupByRow Then Exit Sub
        oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, GetRdlCompletePath2024("", "", AppSettings.RmaSettings), DGV_RMA.ActiveRow.Cells("RMA_ID").Value.ToString)
    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

End Class
