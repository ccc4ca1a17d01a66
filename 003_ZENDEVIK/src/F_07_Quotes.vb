Imports System.Data.SqlClient
Imports BMScommon

''' <summary>
''' Quotes: lists the quotes whose id matches the filter, previews the selected one and files it
''' as a PDF (automation "QUOTE" views, copies or prints one quote).
''' </summary>
Public Class F_07_Quotes
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    Friend WithEvents TB_DOC_ID As New Infragistics.Win.UltraWinEditors.UltraTextEditor With {.Location = New Point(90, 10), .Width = 160}
    Friend WithEvents Btn_Refresh_Document_List As New Infragistics.Win.Misc.UltraButton With {.Text = "Refresh", .Location = New Point(260, 8), .Width = 90}
    Friend WithEvents BtnCreateAndCopyPDF As New Infragistics.Win.Misc.UltraButton With {.Text = "Create PDF && Copy", .Location = New Point(360, 8), .Width = 130}
    Friend WithEvents DGV_QUOTE As New Infragistics.Win.UltraWinGrid.UltraGrid With {.Dock = DockStyle.Fill}
    Friend WithEvents ReportViewer1 As New Microsoft.Reporting.WinForms.ReportViewer With {.Dock = DockStyle.Fill}
    Friend Ds As New Ds

    Private oREPORT_PATH_AND_NAME As String
    Private ReadOnly oTorsatraSsrsHelper As New TorsatraSsrsHelper

    Public Sub New()
        Me.Name = "F_07_Quotes"
        Me.Text = "Quotes"
        Me.ClientSize = New Size(1000, 700)
        Dim oSplit As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        oSplit.Panel1.Controls.Add(DGV_QUOTE)
        oSplit.Panel2.Controls.Add(ReportViewer1)
        Dim oTop As New Panel With {.Dock = DockStyle.Top, .Height = 40}
        oTop.Controls.AddRange({New Label With {.Text = "Quote Id:", .Location = New Point(10, 12), .AutoSize = True}, TB_DOC_ID, Btn_Refresh_Document_List, BtnCreateAndCopyPDF})
        Me.Controls.Add(oTop)
        Me.Controls.Add(oSplit)
        oSplit.BringToFront()
        DGV_QUOTE.DataSource = Ds.QUOTE
    End Sub

    Public Sub Step_1_RefreshDocumentList()
        Try
            Ds.QUOTE.Clear()
            Dim oSqlCommand As New SqlCommand With {.CommandText = <s><![CDATA[
SELECT        ID AS QUOTE_ID, CUSTOMER_ID, NAME, STATUS, QUOTE_DATE, EXPIRATION_DATE, CREATE_DATE, CURRENCY_ID
FROM            QUOTE
WHERE        (ID LIKE @oQUOTE_ID)
ORDER BY QUOTE_ID
]]></s>.Value}
            oSqlCommand.Parameters.AddWithValue("@oQUOTE_ID", "%" & TB_DOC_ID.Text & "%")
            GenericTableFillerSql(Ds.QUOTE, oSqlCommand, AppSettings.ConnectionStringSysadmSql, True)
        Catch ex As Exception
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_QUOTE_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_QUOTE.AfterRowActivate
        If DGV_QUOTE.ActiveRow Is Nothing OrElse DGV_QUOTE.ActiveRow.IsGroupByRow Then Exit Sub
        oREPORT_PATH_AND_NAME = GetRdlCompletePath2024("", "", AppSettings.QuoteSettinqs)
        oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, DGV_QUOTE.ActiveRow.Cells("QUOTE_ID").Value.ToString)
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
            Dim oDOC = (From D As Ds.QUOTERow In Ds.QUOTE Where D.QUOTE_ID = oDocId).FirstOrDefault
            If oDOC Is Nothing Then Exit Sub
            Dim oDATE As String = oDOC.QUOTE_DATE.ToString("yyyy-MM-dd")
            Dim oFOLDER_PATH As String = FUNC_PATH_TO_FOLDER(AppSettings.QuoteSettinqs, oDOC.CUSTOMER_ID, oDATE, "CustOrVendName", "BankAccount")
            CREATE_FOLDER_FOR_PDF_FILES(oFOLDER_PATH)
            oREPORT_PATH_AND_NAME = GetRdlCompletePath2024("", "", AppSettings.QuoteSettinqs)
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oDocId, "", "", "", "", "", True, oFOLDER_PATH & "\" & oDocId & ".pdf", oCopyToClipboard, oPrint, AppSettings.QuoteSettinqs.DefaultPrinter)
        Catch ex As Exception
            MsgBox("Error while Generating PDF and copying to clipboard. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub BtnCreateAndCopyPDF_Click(sender As Object, e As EventArgs) Handles BtnCreateAndCopyPDF.Click
        If Not IsNothing(DGV_QUOTE.ActiveRow) Then
            Step_6_ExecuteActionsOnSingleDocId_Part_B(DGV_QUOTE.ActiveRow.Cells("QUOTE_ID").Value.ToString, True, False)
        End If
    End Sub

End Class
