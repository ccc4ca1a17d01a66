' Handles the later stages of a purchase-order acknowledgement workflow: emailing flagged purchase
' orders or vendor summaries, writing post-processing changes to the database, and rendering one
' order's report to PDF for viewing, the clipboard or printing. Both email steps filter flagged
' rows from the form's dataset and check addresses up front when the settings require unattended
' sending. They then fill one EmailSender's DocList with a DocToSend per row and send everything
' in a single call. Attachment paths are rebuilt from row data and settings rather than looked up,
' so any change to that formula changes which file gets attached.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Xml
Imports VelviDex
Imports BMScommon
Imports System.IO

Partial Public Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    Private Function Step_4_GenerateAndSendEmails() As String
        Try
            ' Merging is tied to consolidation: without per-vendor consolidation the merge box is
            ' cleared on the form itself, and that checkbox value is read again at the final send
            ' call.
            If Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked = False Then
                Me.CHK_MERGE_PDF_FILES.Checked = False
            End If

            Dim oYear As String = ""
            Dim oMonth As String = ""
            Dim oDay As String = ""
            Dim oOrderDateString As String = ""
            Dim oPdfPathToFile As String = ""
            Dim oVENDOR_ID As String = ""
            Dim oVendorName As String = ""
            Dim oPURCH_ORDER_ID As String = ""

            ' Ordering by VendorName and then PO_ID keeps each vendor's orders next to each other
            ' in DocList. The query is deferred, so it is enumerated once for validation and again
            ' for building.
            Dim query = From D In Me.Ds.PURCHASE_ORDERS
               Where D.Flag
               Select D.PO_ID, D.VENDOR_ID, D.ORDER_DATE, D.emailAddress, D.VendorName, D
               Order By VendorName, PO_ID

            ' In any of these three modes the whole batch is checked before anything is built, so
            ' one empty or invalid address returns "Failed" and no email is sent. In the remaining
            ' mode, where Outlook drafts stay open with no forced send/receive, this check is
            ' skipped.
            If (AppSettings.PoAckSettings.ForceSendReceiveAfterProcessing) Or (AppSettings.PoAckSettings.KeepEmailsOpen = False) Or AppSettings.PoAckSettings.UseSmtpInsteadOfOutlook Then

                For Each t In query
                    If IsValidEmailAddress(t.emailAddress) = False Then
                        MsgBox("The email address associated with Purchase Order " & t.PO_ID & " is not valid or empty. In batch processing mode all the selected documents must have a valid email address. This process will be cancelled. ", MsgBoxStyle.Information, "TORSATRA365")
                        Return "Failed"
                    End If
                Next
            End If

            Dim oEmailSender As New EmailSender
            For Each t In query

                ' Month and day are left-padded to two digits, so a month of 3 becomes "03" and
                ' the folder date reads as year-month-day.
                oYear = t.ORDER_DATE.Year
                oMonth = t.ORDER_DATE.Month.ToString.PadLeft(2, "0")
                oDay = t.ORDER_DATE.Day.ToString.PadLeft(2, "0")
                oOrderDateString = oYear & "-" & oMonth & "-" & oDay
                oVENDOR_ID = t.VENDOR_ID
                oVendorName = t.VendorName
                oPURCH_ORDER_ID = t.PO_ID
                'append a certain folder path   if requested 
                oPdfPathToFile = Module1.FUNC_PATH_TO_FOLDER(AppSettings.PoAckSettings, oVENDOR_ID, oOrderDateString, BMScommon.StringOperations.RemoveSpecialCharacters(oVendorName), "BankAccount") & "\" & oPURCH_ORDER_ID & Me.oTimeStampString & ".pdf"

                ' The attachment path set just above is the folder from FUNC_PATH_TO_FOLDER, then
                ' PO_ID with the form's oTimeStampString appended, then ".pdf". For example, PO_ID
                ' "P1" with stamp "_A" gives "folder\P1_A.pdf".
                Dim oDocToSend As New DocToSend
                oDocToSend.DocId = oPURCH_ORDER_ID
                oDocToSend.CustomerOrVendorId = oVENDOR_ID
                oDocToSend.CustomerOrVendorName = t.VendorName
                oDocToSend.CompletePathToFile = oPdfPathToFile
                oDocToSend.SendTo = t.emailAddress
                oDocToSend.CompleteDocRow = t.D
                ' Associated documents are fetched only when the setting asks for them; otherwise
                ' ReferencedDocumentsFromVisual keeps the DocToSend default.
                If AppSettings.PoAckSettings.AttachAssociatedDocsToEmail = True Then
                    oDocToSend.ReferencedDocumentsFromVisual = GetAssociatedDocs("R", oPURCH_ORDER_ID)
                End If
                ' The XML companion shares the PDF's path and name with only the extension
                ' changed. It is attached only if it exists at this moment; if it is missing,
                ' CompletePathToXmlFile is left unset.
                Dim oXmlPathToFile As String = System.IO.Path.ChangeExtension(oPdfPathToFile, "xml") 'build .xml file path and name
                If My.Computer.FileSystem.FileExists(oXmlPathToFile) Then
                    oDocToSend.CompletePathToXmlFile = oXmlPathToFile
                End If

                oEmailSender.DocList.Add(oDocToSend)
            Next

            Return oEmailSender.SendEmailByOutlookOrSmtp(Module1.AppSettings.PoAckSettings, Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked, Me.CHK_MERGE_PDF_FILES.Checked)

        Catch ex As Exception
            ' Any exception, including one from the sender, also returns "Failed", so callers
            ' cannot tell it apart from a failed address check.
            MsgBox("Error while generating PO emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return "Failed"
        End Try
    End Function

    Private Function Step_4_GenerateAndSendEmailsVendorSummary() As String
        Try
            Dim oOrderColumnString As String
            If DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                oOrderColumnString = DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).SortedColumns(0).Key
                Dim oSortIndicator As Infragistics.Win.UltraWinGrid.SortIndicator = DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).SortedColumns(0).SortIndicator
                Dim oSortIndicatorString As String = oSortIndicator.ToString
            Else
                oOrderColumnString = "VENDOR_ID"
            End If

            Dim oYear As String = ""
            Dim oMonth As String = ""
            Dim oDay As String = ""
            Dim oDateString As String = ""
            Dim oPdfPathToFile As String = ""
            Dim oVENDOR_ID As String = ""
            Dim oVendorName As String = ""
            Dim oDocId As String = ""

            ' Summaries are ordered by VENDOR_ID. Step 3 files them under today's date.
            Dim query = (From D In Me.Ds.VENDOR_SUMMARY
               Where D.Flag
               Select D, D.Flag, ORDER_DATE = Now, D.VENDOR_ID, VendorName = D.NAME, D.emailAddress
               Order By VENDOR_ID
               )

            ' This uses the same all-or-nothing address check as the purchase order step, but
            ' driven by VendorSummarySettings.
            If (AppSettings.VendorSummarySettings.ForceSendReceiveAfterProcessing) Or (AppSettings.VendorSummarySettings.KeepEmailsOpen = False) Or AppSettings.VendorSummarySettings.UseSmtpInsteadOfOutlook Then

                For Each t In query
                    If IsValidEmailAddress(t.emailAddress) = False Then
                        MsgBox("The email address associated with Vendor " & t.VendorName & " is not valid or empty. In batch processing mode all the selected documents must have a valid email address. This process will be cancelled. ", MsgBoxStyle.Information, "TORSATRA365")
                        Return "Failed"
                    End If
                Next
            End If

            Dim oEmailSender As New EmailSender
            For Each t In query

                oYear = t.ORDER_DATE.Year
                oMonth = t.ORDER_DATE.Month.ToString.PadLeft(2, "0")
                oDay = t.ORDER_DATE.Day.ToString.PadLeft(2, "0")
                oDateString = oYear & "-" & oMonth & "-" & oDay

                oVENDOR_ID = t.VENDOR_ID
                oVendorName = t.VendorName

                ' DocId is "Summary ", the vendor id, a space, and the date. For vendor "V1" that
                ' gives "Summary V1 " followed by the year-month-day string. There is no timestamp
                ' suffix, so the file name is fixed per vendor per day.
                oDocId = "Summary " & t.VENDOR_ID & " " & oDateString


                'append a certain folder path   if requested 
                oPdfPathToFile = Module1.FUNC_PATH_TO_FOLDER(AppSettings.VendorSummarySettings, oVENDOR_ID, oDateString, BMScommon.StringOperations.RemoveSpecialCharacters(oVendorName), "BankAccount") & "\" & oDocId & ".pdf"

                Dim oDocToSend As New DocToSend
                oDocToSend.DocId = oDocId
                oDocToSend.CustomerOrVendorId = oVENDOR_ID
                oDocToSend.CustomerOrVendorName = t.VendorName
                oDocToSend.CompletePathToFile = oPdfPathToFile
                oDocToSend.SendTo = t.emailAddress
                oDocToSend.CompleteDocRow = t.D

                oEmailSender.DocList.Add(oDocToSend)
            Next

            ' Consolidation and merging are always False here, so each vendor summary goes out on
            ' its own whatever the checkboxes say. No associated documents or XML files are
            ' attached.
            Return oEmailSender.SendEmailByOutlookOrSmtp(Module1.AppSettings.VendorSummarySettings, False, False)

        Catch ex As Exception
            MsgBox("Error while generating Vendor Summary emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return "Failed"
        End Try
    End Function

    Private Sub Step_5_RunPostProcessing()
        Try
            ' The default button is No (Button2), so pressing Enter cancels. Any answer other than
            ' Yes leaves the database untouched.
            If MessageBox.Show("Were all the flagged PO processed correctly?", "TORSATRA365",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            ' The filter compares the Flag column to the string 'True', which DataView converts to
            ' the column's boolean type. Only flagged orders are post-processed.
            Dim vRowView As DataView = New DataView(Me.Ds.PURCHASE_ORDERS)
            vRowView.RowFilter = "Flag = 'True'" 'Apply RowFilter
            Dim oPurchOrderId As String
            Dim i As Integer
            If vRowView.Count > 0 Then
                For i = 0 To vRowView.Count - 1
                    oPurchOrderId = vRowView.Item(i).Item("PO_ID")

                    ' PostProcessActions catches its own exceptions, so a database error on one
                    ' order shows a message and the loop still moves on to that order's scripts
                    ' and the next order.
                    PostProcessActions(oPURCH_ORDER_ID:=oPurchOrderId)

                    If AppSettings.PostProcessorScripts.Count > 0 Then
                        ' Scripts receive the module, the PO id and the underlying DataRow of the
                        ' flagged order, not the DataRowView.
                        Module1.RunPostProcessorScripts(VelviDex.Settings.AppModule.POAck, oPurchOrderId, vRowView.Item(i).Row)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Error while running post-processing actions " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Runs up to two independent UPDATEs, each on its own connection and not in a shared
    ''' transaction. If the first throws, the shared Catch skips the second.
    ''' </summary>
    Private Sub PostProcessActions(oPURCH_ORDER_ID As String)
        Try

            If AppSettings.PoAckSettings.UpdatePrintedDateAfterProcessing Then
                Dim oSQL As New XElement("s")
                ' The SQL sits in a CDATA block of an XElement so it can span several lines.
                ' .Value returns the raw text without the wrapper.
                oSQL.Add(New XCData("

 UPDATE    PURCHASE_ORDER
SET              PRINTED_DATE = @PRINTED_DATE
WHERE     (ID = @oPURCH_ORDER)

 "))
                Dim mySQL As String = oSQL.Value
                Dim oCommand As SqlCommand
                Using c = New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                    oCommand = New SqlCommand(mySQL, c)
                    With oCommand
                        .Parameters.Add("@oPURCH_ORDER", SqlDbType.VarChar)
                        .Parameters.Add("@PRINTED_DATE", SqlDbType.DateTime)

                        .Parameters("@oPURCH_ORDER").Value = oPURCH_ORDER_ID
                        ' PRINTED_DATE takes the client machine's clock, not the database
                        ' server's.
                        .Parameters("@PRINTED_DATE").Value = Now
                    End With
                    c.Open()
                    oCommand.ExecuteNonQuery()
                End Using
            End If

            ' Only orders whose STATUS is 'F' become 'R'; any other status is written back
            ' unchanged, so running it again changes nothing further.
            If AppSettings.PoAckSettings.ReleaseAfterProcessing Then
                Dim oSQL As New XElement("s")
                oSQL.Add(New XCData("

--declare  @oPURCH_ORDER as varchar (15)
--set @oPURCH_ORDER = 'PO-30050'

UPDATE       PURCHASE_ORDER
SET                STATUS = CASE WHEN STATUS = 'F' THEN 'R' Else STATUS END
WHERE        (ID = @oPURCH_ORDER)

 "))
                Dim mySQL As String = oSQL.Value
                Dim oCommand As SqlCommand
                Using c = New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                    oCommand = New SqlCommand(mySQL, c)
                    With oCommand
                        .Parameters.Add("@oPURCH_ORDER", SqlDbType.VarChar)
                        .Parameters("@oPURCH_ORDER").Value = oPURCH_ORDER_ID
                    End With
                    c.Open()
                    oCommand.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            MsgBox("Error while flagging printed Purchase Orders" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Public Sub Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet) Implements IExecuteActionsOnSingleDoc.Step_6_ExecuteActionsOnSingleDocId_Part_A

        Dim oView As Boolean = False
        Dim oClipboard As Boolean = False
        Dim oPrint As Boolean = False

        ' Clipboard and print both imply view, so any of these three actions leads to Part_B. An
        ' action set with none of them does nothing.
        If oAutomationHelper_TypedParametersSet.oActions.Contains("VIEW") Then
            oView = True
        End If
        If oAutomationHelper_TypedParametersSet.oActions.Contains("CLIPBOARD") Then
            oClipboard = True
        End If
        If oAutomationHelper_TypedParametersSet.oActions.Contains("PRINT") Then
            oPrint = True
        End If


        If oClipboard = True Or oPrint = True Then
            oView = True
        End If

        If oView = True Then
            Call Step_6_ExecuteActionsOnSingleDocId_Part_B(oAutomationHelper_TypedParametersSet.oDocId, oClipboard, oPrint)
        End If

    End Sub
    ''' <summary>
    ''' Looks the order up in the loaded dataset, builds its PDF path and report file, then renders
    ''' and exports through the SSRS helper, optionally copying and printing.
    ''' </summary>
    Private Sub Step_6_ExecuteActionsOnSingleDocId_Part_B(ByVal oDocId As String, oCopyToClipboard As Boolean, oPrint As Boolean)
        Try

            Dim oYear As String
            Dim oMonth As String
            Dim oDay As String
            Dim oOrderDateString As String
            Dim oPdfPathToFile As String
            Dim RdlSubfolder As String
            Dim customerorvendorid As String
            Dim oPoId As String
            oPoId = ""
            Dim query = From D In Me.Ds.PURCHASE_ORDERS
                   Where D.PO_ID = oDocId
                      Select D.PO_ID, D.VENDOR_ID, D.ORDER_DATE, D.emailAddress, D.VendorName, RdlSubfolderName = If(D.IsRdlSubfolderNull, "", D.RdlSubfolder)
            ' An id not present in the dataset exits silently, with no message.
            If query.Count = 0 Then
                Exit Sub
            End If
            oYear = query(0).ORDER_DATE.Year
            oMonth = query(0).ORDER_DATE.Month.ToString.PadLeft(2, "0")
            oDay = query(0).ORDER_DATE.Day.ToString.PadLeft(2, "0")
            oOrderDateString = oYear & "-" & oMonth & "-" & oDay
            customerorvendorid = query(0).VENDOR_ID
            oPoId = query(0).PO_ID
            RdlSubfolder = query(0).RdlSubfolderName

            'append a certain folder path   if requested 
            Dim oFinalPdfFilePath As String = Module1.FUNC_PATH_TO_FOLDER(Module1.AppSettings.PoAckSettings, customerorvendorid, oOrderDateString, BMScommon.StringOperations.RemoveSpecialCharacters(query(0).VendorName), "BankAccount")
            ' This name is PO_ID plus ".pdf" with no oTimeStampString, so it differs from the
            ' attachment name built in the email step.
            oPdfPathToFile = oFinalPdfFilePath & "\" & oPoId & ".pdf"


            ' The target folder is created before rendering so the export has somewhere to write.
            Module1.CREATE_FOLDER_FOR_PDF_FILES(oFinalPdfFilePath)


            ' The vendor-specific report is used only if a subfolder name is set and the report
            ' file actually exists there. Otherwise it falls back to the shared RDL folder. The
            ' choice is stored in form state and overwritten on every call.
            If (RdlSubfolder <> "") AndAlso (My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & RdlSubfolder & "\" & Module1.AppSettings.PoAckSettings.ReportName)) Then
                Me.oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & RdlSubfolder & "\" & Module1.AppSettings.PoAckSettings.ReportName
            Else
                Me.oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & Module1.AppSettings.PoAckSettings.ReportName
            End If

            ' oPoId is the only report argument filled in; the other parameter slots are passed
            ' empty.
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, Me.oREPORT_PATH_AND_NAME, oPoId, "", "", "", "", "", True, oPdfPathToFile, oCopyToClipboard, oPrint, Module1.AppSettings.PoAckSettings.DefaultPrinter)

        Catch ex As Exception
            MsgBox("Error while Generating PDF and copying to clipboard. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try
    End Sub
    Private Sub Btn_Refresh_Document_List_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Prepare_PDF_Files.Click
        Step_3_ProcessAllFlaggedDocuments()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Opens the chosen file with whatever program the operating system associates with it.
        System.Diagnostics.Process.Start(OpenFileDialog1.FileName)
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Exp_Excel.Click
        Try
            ' Exports the purchase order grid as it currently appears.
            Call TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_PURCHASE_ORDERS, "", False, False)
        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try
    End Sub

    Private Sub BtnCreateAndCopyPDF_Click(sender As System.Object, e As System.EventArgs) Handles BtnCreateAndCopyPDF.Click
        ' With no active row, the click does nothing.
        If Not IsNothing(DGV_PURCHASE_ORDERS.ActiveRow) Then

            Dim oDocID As String = DGV_PURCHASE_ORDERS.ActiveRow.Cells("PO_ID").Value.ToString

            ' Renders and copies to the clipboard, without printing.
            Call Step_6_ExecuteActionsOnSingleDocId_Part_B(oDocId:=oDocID, oCopyToClipboard:=True, oPrint:=False)
        End If
    End Sub

End Class
