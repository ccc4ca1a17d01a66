Imports System.Data.SqlClient
Imports BMScommon

''' <summary>
''' Pick lists: lists the open customer orders whose id or a line's part matches the filter,
''' previews the pick list of the selected order and files it as a PDF (automation "PICKLIST").
''' </summary>
Public Class F_15_PickLists
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    Friend WithEvents TbFilterCoOrPartId As New Infragistics.Win.UltraWinEditors.UltraTextEditor With {.Location = New Point(130, 10), .Width = 160}
    Friend WithEvents Btn_Refresh_Document_List As New Infragistics.Win.Misc.UltraButton With {.Text = "Refresh", .Location = New Point(300, 8), .Width = 90}
    Friend WithEvents BtnCreateAndCopyPDF As New Infragistics.Win.Misc.UltraButton With {.Text = "Create PDF && Copy", .Location = New Point(400, 8), .Width = 130}
    Friend WithEvents DGV_PICKLISTS As New Infragistics.Win.UltraWinGrid.UltraGrid With {.Dock = DockStyle.Fill}
    Friend WithEvents ReportViewer1 As New Microsoft.Reporting.WinForms.ReportViewer With {.Dock = DockStyle.Fill}
    Friend Ds As New Ds

    Private oREPORT_PATH_AND_NAME As String
    Private ReadOnly oTorsatraSsrsHelper As New TorsatraSsrsHelper

    Public Sub New()
        Me.Name = "F_15_PickLists"
        Me.Text = "Pick Lists"
        Me.ClientSize = New Size(1000, 700)
        Dim oSplit As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        oSplit.Panel1.Controls.Add(DGV_PICKLISTS)
        oSplit.Panel2.Controls.Add(ReportViewer1)
        Dim oTop As New Panel With {.Dock = DockStyle.Top, .Height = 40}
        oTop.Controls.AddRange({New Label With {.Text = "CO or Part Id:", .Location = New Point(10, 12), .AutoSize = True}, TbFilterCoOrPartId, Btn_Refresh_Document_List, BtnCreateAndCopyPDF})
        Me.Controls.Add(oTop)
        Me.Controls.Add(oSplit)
        oSplit.BringToFront()
        DGV_PICKLISTS.DataSource = Ds.PICKLISTS
    End Sub

    Public Sub Step_1_RefreshDocumentList()
        Try
            Ds.PICKLISTS.Clear()
            Dim oSqlCommand As New SqlCommand With {.CommandText = <s><![CDATA[
SELECT        CUSTOMER_ORDER.SITE_ID, CUSTOMER_ORDER.WAREHOUSE_ID, CUSTOMER_ORDER.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, CUSTOMER_ORDER.ID AS CO_ID, CUSTOMER_ORDER.CUSTOMER_PO_REF,
                         CUSTOMER_ORDER.SHIP_VIA, CUSTOMER_ORDER.ORDER_DATE, CUSTOMER_ORDER.DESIRED_SHIP_DATE, CUSTOMER_ORDER.STATUS, CUSTOMER_ORDER.TOTAL_AMT_ORDERED,
                         CUSTOMER_ORDER.TOTAL_AMT_SHIPPED, CUSTOMER_ORDER.CURRENCY_ID, CUSTOMER_ORDER.PRINTED_DATE AS CUST_ORD_PRINTED_DATE, CUSTOMER_ORDER.CREATE_DATE
FROM            CUSTOMER_ORDER INNER JOIN
                         CUSTOMER ON CUSTOMER_ORDER.CUSTOMER_ID = CUSTOMER.ID
WHERE        (CUSTOMER_ORDER.STATUS IN ('R', 'F')) AND (CUSTOMER_ORDER.ID LIKE @oFILTER OR
                         CUSTOMER_ORDER.ID IN (SELECT CUST_ORDER_ID FROM CUST_ORDER_LINE WHERE PART_ID LIKE @oFILTER))
ORDER BY CO_ID
]]></s>.Value}
            oSqlCommand.Parameters.AddWithValue("@oFILTER", "%" & TbFilterCoOrPartId.Text & "%")
            GenericTableFillerSql(Ds.PICKLISTS, oSqlCommand, AppSettings.ConnectionStringSysadmSql, True)
        Catch ex As Exception
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_PICKLISTS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_PICKLISTS.AfterRowActivate
        If DGV_PICKLISTS.ActiveRow Is Nothing OrElse DGV_PICKLISTS.ActiveRow.IsGroupByRow Then Exit Sub
        oREPORT_PATH_AND_NAME = GetRdlCompletePath2024("", "", AppSettings.PickListSettinqs)
        oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, DGV_PICKLISTS.ActiveRow.Cells("CO_ID").Value.ToString)
    End Sub

    Public Sub Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet) Implements IExecuteActionsOnSingleDoc.Step_6_ExecuteActionsOnSingleDocId_Part_A
        Dim oClipboard As Boolean = oAutomationHelper_TypedParametersSet.oActions.Contains("CLIPBOARD")
        Dim oPrint As Boolean = oAutomationHelper_TypedParametersSet.oActions.Contains("PRINT")
        ' Copying and printing both need the rendered report, so either one forces the view path.
        If oAutomationHelper_TypedParametersSet.oActions.Contains("VIEW") Or oClipboard Or oPrint Then
            Step_6_ExecuteActionsOnSingleDocId_Part_B(oAutomationHelper_TypedParametersSet.oDocId, oClipboard, oPrint)
        End If
    End Sub

    Private Sub Step_6_ExecuteActionsOnSingleDocId_Part_B(ByVal oDocId As String, oCopyToClipboard As Boolean, oPrint As Boolean)
        Try
            Dim oDOC = (From D As Ds.PICKLISTSRow In Ds.PICKLISTS Where D.CO_ID = oDocId).FirstOrDefault
            If oDOC Is Nothing Then Exit Sub
            Dim oFOLDER_PATH As String = FUNC_PATH_TO_FOLDER(AppSettings.PickListSettinqs, oDOC.CUSTOMER_ID, Today.ToString("yyyy-MM-dd"), "CustOrVendName", "BankAccount")
            CREATE_FOLDER_FOR_PDF_FILES(oFOLDER_PATH)
            oREPORT_PATH_AND_NAME = GetRdlCompletePath2024("", "", AppSettings.PickListSettinqs)
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oDocId, "", "", "", "", "", True, oFOLDER_PATH & "\" & oDocId & ".pdf", oCopyToClipboard, oPrint, AppSettings.PickListSettinqs.DefaultPrinter)
        Catch ex As Exception
            MsgBox("Error while Generating PDF and copying to clipboard. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub BtnCreateAndCopyPDF_Click(sender As Object, e As EventArgs) Handles BtnCreateAndCopyPDF.Click
        If Not IsNothing(DGV_PICKLISTS.ActiveRow) Then
            Step_6_ExecuteActionsOnSingleDocId_Part_B(DGV_PICKLISTS.ActiveRow.Cells("CO_ID").Value.ToString, True, False)
        End If
    End Sub

End Class
