' Turns flagged customer orders into acknowledgement files and then runs follow-up actions on
' them. Step 3 renders one PDF per flagged order into a folder built from customer and order date,
' and can also print copies, export XML and add a document reference. It can then call Step 4,
' which reads the same flagged rows and hands each PDF (and XML, if one exists) to the email
' sender. After the user confirms, PostProcessActions updates each order in the database. Every
' step depends on the Flag column of Ds.CUSTOMER_ORDERS. Step 4 and Part B rebuild file paths with
' the same FUNC_PATH_TO_FOLDER arguments and the same date format as Step 3, so all of them must
' change together.
Option Strict On

Imports System.IO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports BMScommon

Partial Public Class F_03_CO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    ''' <summary>
    ''' Batch entry point. It renders every flagged order, may send emails, and asks before
    ''' post-processing. Any exception inside the loop goes to the single outer Catch and ends the
    ''' whole batch. Orders already rendered keep their files, and the rest are skipped.
    ''' </summary>
    Private Sub Step_3_ProcessAllFlaggedDocuments()

        Try
            ' start with this
            If Ds.CUSTOMER_ORDERS.Where(Function(D) D.Flag = True).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim oYear As String = ""
            Dim oMonth As String = ""
            Dim oDay As String = ""
            Dim oDate As String = ""
            Dim oPAGE_TO_PRINT_PDF_FILE As String = ""
            Dim oCUSTOMER_ID As String = ""
            Dim oCO_ID As String = ""
            Dim oRDLC_SUBFOLDER As String

            Dim oSortDirection As String = ""

            Dim oSortColumnKey As String

            ' The processing order follows the grid's first sorted column. If the grid is not
            ' sorted, it uses CUSTOMER_ID ascending and oSortDirection stays empty, so the
            ' descending branch below is not taken.
            If DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then

                oSortColumnKey = DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).SortedColumns(0).Key
                Dim direction As SortIndicator = DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).SortedColumns(0).SortIndicator
                oSortDirection = direction.ToString()

            Else

                oSortColumnKey = "CUSTOMER_ID"

            End If

            ' D(oSortColumnKey) reads the column by name as an Object and is used as the sort key.
            ' Ties are broken by CO_ID, so two orders for the same customer come out as CO 99
            ' before CO 100.
            Dim dt = (From D In Ds.CUSTOMER_ORDERS Where D.Flag = True Select New With {D.CO_ID,
                                                                                      D.CUSTOMER_ID,
                                                                                      D.ORDER_DATE,
                                                                                      D.emailAddress,
                                                                                      D.RdlSubfolder,
                                                                                      .Printer = If(D.IsPrinterNull, "", D.Printer),
                                                                                      .SortKey = D(oSortColumnKey)}).OrderBy(Function(b) b.SortKey).ThenBy(Function(b) b.CO_ID).ToList

            ' The query is rebuilt rather than reversed, so only the main key is descending while
            ' the CO_ID tiebreak stays ascending.
            If oSortDirection = "Descending" Then

                dt = (From D In Ds.CUSTOMER_ORDERS Where D.Flag = True Select New With {D.CO_ID,
                                                                                    D.CUSTOMER_ID,
                                                                                    D.ORDER_DATE,
                                                                                    D.emailAddress,
                                                                                    D.RdlSubfolder,
                                                                                    .Printer = If(D.IsPrinterNull, "", D.Printer),
                                                                                    .SortKey = D(oSortColumnKey)}).OrderByDescending(Function(b) b.SortKey).ThenBy(Function(b) b.CO_ID).ToList

            End If

            For Each oDocument In dt

                ' Refresh repaints the label at once, because the UI thread stays busy in this
                ' loop until all documents are done.
                LabelCurrentlyDoing.Text = "Creating PDF file for " & oDocument.CO_ID
                LabelCurrentlyDoing.Refresh()

                ' The order date becomes yyyy-MM-dd with zero padding, so month 3 and day 7 give
                ' "03" and "07". Step 4 and Part B build the same string to find the same folder.
                oYear = CStr(oDocument.ORDER_DATE.Year)
                oMonth = oDocument.ORDER_DATE.Month.ToString.PadLeft(2, "0"c)
                oDay = oDocument.ORDER_DATE.Day.ToString.PadLeft(2, "0"c)
                oDate = oYear & "-" & oMonth & "-" & oDay
                oCUSTOMER_ID = oDocument.CUSTOMER_ID
                oCO_ID = oDocument.CO_ID
                Dim emailAdd As String = oDocument.emailAddress

                If String.IsNullOrEmpty(oDocument.RdlSubfolder) Then
                    oRDLC_SUBFOLDER = ""
                Else
                    oRDLC_SUBFOLDER = oDocument.RdlSubfolder
                End If

                ' The report in the order's subfolder is used only when that file exists.
                ' Otherwise the report at the root of RdlFilesFolder is used, so an empty or wrong
                ' subfolder falls back quietly.
                If oRDLC_SUBFOLDER <> "" AndAlso My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & oRDLC_SUBFOLDER & "\" & AppSettings.CoAckSettings.ReportName) Then
                    oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & oRDLC_SUBFOLDER & "\" & AppSettings.CoAckSettings.ReportName
                Else
                    oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.CoAckSettings.ReportName
                End If

                ' The PDF is named after CO_ID inside the per-customer, per-date folder. Step 4
                ' expects the file at exactly this path.
                Dim oDestinationFolder As String = FUNC_PATH_TO_FOLDER(AppSettings.CoAckSettings, oCUSTOMER_ID, oDate, "CustOrVendName", "BankAccount")
                oPAGE_TO_PRINT_PDF_FILE = oDestinationFolder & "\" & oCO_ID & ".pdf"

                ' The folder must exist before the render writes the PDF into it.
                CREATE_FOLDER_FOR_PDF_FILES(oDestinationFolder)

                ' Part B passes its clipboard flag, print flag and printer in the same positions.
                ' Here they are False, False and empty, so the batch only exports the file, and
                ' printing is handled separately below.
                oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oCO_ID, "", "", "", "", "", True, oPAGE_TO_PRINT_PDF_FILE, False, False, "")

                If CHK_PRINT_HARD_COPIES.Checked Then

                    ' The copy count is checked once per order. An invalid value such as "abc" or
                    ' "0" shows the message for each order and skips printing, but the PDF is
                    ' still created and the loop goes on.
                    Dim oAllowPrint As Boolean = True

                    If Not IsNumeric(TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        oAllowPrint = False
                    ElseIf CInt(TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        oAllowPrint = False
                    End If

                    If oAllowPrint Then
                        ' When the order has no printer, the printer from CoAckSettings is used.
                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(oPAGE_TO_PRINT_PDF_FILE, CInt(TB_NUMBER_OF_COPIES.Text), If(oDocument.Printer <> "", oDocument.Printer, AppSettings.CoAckSettings.DefaultPrinter))
                    End If

                End If

                ' Export the CO to XML
                If oRDLC_SUBFOLDER <> "" AndAlso My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & oRDLC_SUBFOLDER & "\CoExportToXml.sql") Then

                    ' The XML export only runs when the order has a subfolder that contains
                    ' CoExportToXml.sql.
                    If AppSettings.MainAppSettings.EnableLogging Then
                        LOG_TO_FILE("Exporting CO to Xml: - Vendor: " & oDocument.CUSTOMER_ID & " - CO: " & oCO_ID)
                    End If

                    ' The script text is run as-is, with the order id bound to @oPARAMETER1. Its
                    ' first column of the first row is taken as the XML text.
                    Dim oSql = File.ReadAllText(TorsatraSharedData.RdlFilesFolder & "\" & oRDLC_SUBFOLDER & "\CoExportToXml.sql")

                    Dim oXmlAsString As String

                    ' The XML file sits next to the PDF with the same name. Any old copy is
                    ' deleted before the query runs, so a failed query cannot leave a stale XML
                    ' for Step 4 to attach.
                    Dim oPathToXmlFile As String = System.IO.Path.ChangeExtension(oPAGE_TO_PRINT_PDF_FILE, "xml")
                    If File.Exists(oPathToXmlFile) Then
                        File.Delete(oPathToXmlFile)
                    End If

                    Using oSQLConnection As SqlConnection = New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                        Dim oCmd As New SqlCommand(oSql, oSQLConnection)

                        ' The timeout is 120 seconds, longer than the ADO.NET default of 30, for
                        ' slow export scripts.
                        oCmd.CommandTimeout = 120

                        oCmd.Parameters.Add("@oPARAMETER1", Data.SqlDbType.VarChar)
                        oCmd.Parameters("@oPARAMETER1").Value = oCO_ID
                        oSQLConnection.Open()

                        oXmlAsString = CStr(oCmd.ExecuteScalar())
                    End Using

                    ' StreamWriter overwrites the file and adds a trailing line break after the
                    ' XML text.
                    Using oStreamWriter = New StreamWriter(oPathToXmlFile)
                        oStreamWriter.WriteLine(oXmlAsString)
                    End Using

                End If

                If AppSettings.CoAckSettings.CreateDocumentRefToCustomerOrderInVisual Then
                    AdddDocReferenceInVisual("T", oCO_ID, oPAGE_TO_PRINT_PDF_FILE)
                End If

                If AppSettings.MainAppSettings.EnableLogging Then

                    LOG_TO_FILE("Processed CO Ack: - Cust: " & oDocument.CUSTOMER_ID & " - CO: " & oCO_ID)

                End If

            Next

            ' Emails are built only after every flagged PDF has been created, because Step 4
            ' attaches files from disk by path.
            If CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked Then

                ' Outlook must be running only when SMTP is not chosen. Exiting here also skips
                ' the post-processing prompt.
                If Not AppSettings.CoAckSettings.UseSmtpInsteadOfOutlook AndAlso OUTLOOK_RUNNING() = False Then
                    MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' With ForceSendReceiveAfterProcessing set, the user must confirm sending.
                ' Answering No also skips everything after this point.
                If AppSettings.CoAckSettings.ForceSendReceiveAfterProcessing AndAlso MessageBox.Show("All flagged documents will be sent out. Proceed?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

                    Exit Sub

                End If

                ' Step 4 returns "Ok" on success. Any other value ends the method before printed
                ' dates or statuses are touched.
                If Step_4_GenerateAndSendEmails() <> "Ok" Then
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "Paperless")
                    Exit Sub
                End If

            End If

            ' This prompt only appears when ForceSendReceiveAfterProcessing is off. In that mode,
            ' post-processing here needs a Yes, and otherwise Step 5 can be run separately.
            If Not AppSettings.CoAckSettings.ForceSendReceiveAfterProcessing AndAlso dt.Count > 0 AndAlso MessageBox.Show("Were all the flagged Customer Statements processed correctly?" & vbCrLf & "The 'Printed Date field will be updated.", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Dim oCO As String
                Dim i As Integer

                ' The flagged rows are read again from the dataset through a DataView. The Boolean
                ' Flag column is compared with the string 'True' in the filter expression.
                Dim oDataView As DataView = New DataView(Ds.CUSTOMER_ORDERS)

                oDataView.RowFilter = ("Flag = 'True'")

                If oDataView.Count > 0 Then
                    For i = 0 To oDataView.Count - 1

                        oCO = CStr(oDataView.Item(i).Item("CO_ID"))

                        PostProcessActions(oCO)

                    Next

                    ' The list is reloaded after the database updates so the grid shows the new
                    ' printed dates and statuses.
                    Step_1_RefreshDocumentList()

                End If

            End If

            ' The label is cleared only on this path. Early exits and exceptions leave the last
            ' "Creating PDF file" text showing.
            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception

            MsgBox("Error while processing documents" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    ''' <summary>
    ''' Builds one DocToSend per flagged order, in CUSTOMER_ID then CO_ID order, and passes them to
    ''' EmailSender. It returns the sender's result string, or "Failed" on invalid addresses or
    ''' exceptions.
    ''' </summary>
    Private Function Step_4_GenerateAndSendEmails() As String

        Try

            ' Merging PDFs only makes sense when emails are grouped per customer, so the merge box
            ' is cleared when consolidation is off.
            If CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked = False Then
                CHK_MERGE_PDF_FILES.Checked = False
            End If

            Dim oYear As String = ""
            Dim oMonth As String = ""
            Dim oDay As String = ""
            Dim oDate As String = ""
            Dim oCUSTOMER_ID As String = ""
            Dim oCO_ID As String = ""
            Dim oCUSTOMER_PO_REF As String = ""
            Dim oPAGE_TO_PRINT_AS_PDF As String = ""

            ' this is the list with all the communication files, that will be ready to be sent by email.
            ' here is where we consolidate the emails by same customer id.
            Dim Dt = (From D In Ds.CUSTOMER_ORDERS Where (D.Flag = True) Select New With {D.CO_ID,
                                                                                      D.CUSTOMER_ID,
                                                                                      D.ORDER_DATE,
                                                                                      D.emailAddress,
                                                                                      D.CUSTOMER_PO_REF,
                                                                                      D.CUST_NAME,
                                                                                      D}).OrderBy(Function(b) b.CUSTOMER_ID).ThenBy(Function(b) b.CO_ID)

            ' Addresses are checked only when emails go out without review: forced send, emails
            ' not kept open, or SMTP. Dt is a deferred query, so it is evaluated again for each
            ' loop over it.
            If AppSettings.CoAckSettings.ForceSendReceiveAfterProcessing Or
                Not AppSettings.CoAckSettings.KeepEmailsOpen Or
                AppSettings.CoAckSettings.UseSmtpInsteadOfOutlook Then

                ' Before creating the email array, we need have sure that all the emails addresses
                ' are valid. If at ast one is not valid, we will stop the process.
                For Each oDoc In Dt
                    ' A single invalid or empty address cancels the whole batch before any email
                    ' is built.
                    If Not IsValidEmailAddress(oDoc.emailAddress) Then
                        MsgBox("The email address associated with Customer Order " & oDoc.CO_ID & " is not valid or empty. In batch processing mode all the selected documents must have a valid email address. This process will be cancelled. ", MsgBoxStyle.Information, "TORSATRA365")
                        Return "Failed"
                    End If
                Next
            End If

            ' The sender collects all documents first and sends them in one call, which lets it
            ' group them by customer.
            Dim oEmailSender As New EmailSender

            For Each oDocument In Dt

                oYear = CStr(oDocument.ORDER_DATE.Year)
                oMonth = oDocument.ORDER_DATE.Month.ToString.PadLeft(2, "0"c)
                oDay = oDocument.ORDER_DATE.Day.ToString.PadLeft(2, "0"c)
                oDate = oYear & "-" & oMonth & "-" & oDay
                oCUSTOMER_ID = oDocument.CUSTOMER_ID
                oCO_ID = oDocument.CO_ID
                oCUSTOMER_PO_REF = oDocument.CUSTOMER_PO_REF

                ' The path is rebuilt with the same arguments as in Step 3. This loop does not
                ' check that the PDF exists.
                oPAGE_TO_PRINT_AS_PDF = FUNC_PATH_TO_FOLDER(AppSettings.CoAckSettings, oCUSTOMER_ID, oDate, "CustOrVendName", "BankAccount") & "\" & oCO_ID & ".pdf"

                Dim oDocToSend As New DocToSend
                With oDocToSend

                    .DocId = oCO_ID
                    .CustomerOrVendorId = oCUSTOMER_ID
                    .CustomerOrVendorName = oDocument.CUST_NAME
                    .CompletePathToFile = oPAGE_TO_PRINT_AS_PDF
                    .SendTo = oDocument.emailAddress
                    .OtherReference = oCUSTOMER_PO_REF
                    ' The whole dataset row is passed as well, so the sender can read fields other
                    ' than those copied above.
                    .CompleteDocRow = oDocument.D

                    ' Add XML file path to directory attachment
                    Dim oPathToXmlFile As String = System.IO.Path.ChangeExtension(oPAGE_TO_PRINT_AS_PDF, "xml")

                    ' The XML is attached only if Step 3 exported one for this order.
                    If My.Computer.FileSystem.FileExists(oPathToXmlFile) Then
                        .CompletePathToXmlFile = oPathToXmlFile
                    End If

                End With

                oEmailSender.DocList.Add(oDocToSend)

            Next

            ' The consolidate and merge settings come straight from the checkboxes. The merge box
            ' may have been cleared above.
            Return oEmailSender.SendEmailByOutlookOrSmtp(AppSettings.CoAckSettings, CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked, CHK_MERGE_PDF_FILES.Checked)

        Catch ex As Exception

            ' Exceptions are turned into "Failed", so Step 3 stops instead of running
            ' post-processing.
            MsgBox("Error while generating CO emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return "Failed"

        End Try

    End Function

    ''' <summary>
    ''' Runs post-processing for all flagged orders on request and separately from Step 3, after its
    ''' own confirmation. Unlike Step 3, it does not reload the list afterwards.
    ''' </summary>
    Private Sub Step_5_RunPostProcessing()

        Try

            If MessageBox.Show("Were all the flagged Acknowledgements processed correctly?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

                Exit Sub

            End If

            Dim oCO As String

            Dim oDataView As DataView = New DataView(Ds.CUSTOMER_ORDERS)

            oDataView.RowFilter = ("Flag = 'True'")

            If oDataView.Count > 0 Then
                For i As Integer = 0 To oDataView.Count - 1

                    oCO = CStr(oDataView.Item(i).Item("CO_ID"))

                    PostProcessActions(oCO)

                Next

            End If

        Catch ex As Exception

            MsgBox("Error while running post-processing actions " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    ''' <summary>
    ''' Applies up to two independent updates to one order, each controlled by its own setting and
    ''' run on its own connection. The errors are caught here, so a failing order shows a message
    ''' and the caller's loop moves on to the next one.
    ''' </summary>
    Private Sub PostProcessActions(oCUST_ORDER_ID As String)

        Try

            If AppSettings.CoAckSettings.UpdatePrintedDateAfterProcessing Then

                Dim sSql As New XElement("s")
                ' The multi-line SQL is held in a CDATA section, and .Value returns the plain text
                ' with the line breaks.
                sSql.Add(New XCData(vbLf & vbLf &
                                 " UPDATE    CUSTOMER_ORDER" & vbLf &
                                 "SET              PRINTED_DATE = @PRINTED_DATE" & vbLf &
                                 "WHERE     (ID = @oCUST_ORDER)" & vbLf & vbLf &
                                 " "))

                Dim oSql As String = sSql.Value

                Using oSQLConnection As SqlConnection = New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                    Dim oCmd As New SqlCommand(oSql, oSQLConnection)
                    oCmd.Parameters.Add("@oCUST_ORDER", Data.SqlDbType.VarChar)
                    oCmd.Parameters.Add("@PRINTED_DATE", Data.SqlDbType.DateTime)

                    oCmd.Parameters("@oCUST_ORDER").Value = oCUST_ORDER_ID
                    ' Each order gets the local machine time at the moment its own update runs, so
                    ' orders in one batch can differ by a few seconds.
                    oCmd.Parameters("@PRINTED_DATE").Value = DateAndTime.Now
                    oSQLConnection.Open()

                    oCmd.ExecuteNonQuery()

                End Using

            End If

            If AppSettings.CoAckSettings.ReleaseAfterProcessing Then

                Dim sSql As New XElement("s")
                ' Only status 'F' changes to 'R'. Any other status is written back unchanged, so
                ' running this again on the same order changes nothing.
                sSql.Add(New XCData(vbLf & vbLf &
                                 "UPDATE       CUSTOMER_ORDER" & vbLf &
                                 "SET                STATUS = CASE WHEN STATUS = 'F' THEN 'R' Else STATUS END" & vbLf &
                                 "WHERE        (ID = @oCUST_ORDER)" & vbLf & vbLf &
                                 " "))

                Dim oSql As String = sSql.Value

                Using oSQLConnection As SqlConnection = New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                    Dim oCmd As New SqlCommand(oSql, oSQLConnection)
                    oCmd.Parameters.Add("@oCUST_ORDER", Data.SqlDbType.VarChar)

                    oCmd.Parameters("@oCUST_ORDER").Value = oCUST_ORDER_ID
                    oSQLConnection.Open()

                    oCmd.ExecuteNonQuery()

                End Using

            End If

            Me.Focus()

        Catch ex As Exception

            MsgBox("Error while flagging printed Customer Orders" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    ''' <summary>
    ''' Maps the requested action names to flags. CLIPBOARD or PRINT also turn on VIEW, so Part B
    ''' runs whenever at least one of VIEW, CLIPBOARD or PRINT is present. With none of them,
    ''' nothing happens.
    ''' </summary>
    Public Sub Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet) Implements IExecuteActionsOnSingleDoc.Step_6_ExecuteActionsOnSingleDocId_Part_A

        Dim oDoView As Boolean = False
        Dim oDoClipboard As Boolean = False
        Dim oDoPrint As Boolean = False

        If oAutomationHelper_TypedParametersSet.oActions.Contains("VIEW") Then
            oDoView = True
        End If

        If oAutomationHelper_TypedParametersSet.oActions.Contains("CLIPBOARD") Then
            oDoClipboard = True
        End If

        If oAutomationHelper_TypedParametersSet.oActions.Contains("PRINT") Then
            oDoPrint = True
        End If

        ' Clipboard copy automatically will open the document - If no other action was selected
        If oDoClipboard = True Or oDoPrint = True Then
            oDoView = True
        End If

        If oDoView Then

            Step_6_ExecuteActionsOnSingleDocId_Part_B(oAutomationHelper_TypedParametersSet.oDocId, oDoClipboard, oDoPrint)

        End If

    End Sub

    ''' <summary>
    ''' Renders a single order on demand, taking its data from the rows already loaded in
    ''' Ds.CUSTOMER_ORDERS. An id that is not loaded exits without any message.
    ''' </summary>
    Private Sub Step_6_ExecuteActionsOnSingleDocId_Part_B(ByVal oDocId As String, oCopyToClipboard As Boolean, oPrint As Boolean)
        Try
            Dim oDocument = Ds.CUSTOMER_ORDERS.Where(Function(D) D.CO_ID = oDocId).FirstOrDefault
            If oDocument Is Nothing Then
                Exit Sub
            End If

            ' The date string and folder match the batch step, so the PDF is written to, or
            ' overwrites, the same file Step 3 would create.
            Dim oDate As String = CStr(oDocument.ORDER_DATE.Year) & "-" & oDocument.ORDER_DATE.Month.ToString.PadLeft(2, "0"c) & "-" & oDocument.ORDER_DATE.Day.ToString.PadLeft(2, "0"c)
            ' The null subfolder is checked with IsRdlSubfolderNull here, and it falls back to the
            ' root report exactly as in Step 3.
            Dim oRDLC_SUBFOLDER As String = If(oDocument.IsRdlSubfolderNull, "", oDocument.RdlSubfolder)

            Dim oDestinationFolder As String = FUNC_PATH_TO_FOLDER(AppSettings.CoAckSettings, oDocument.CUSTOMER_ID, oDate, "CustOrVendName", "BankAccount")
            Dim oPdfPathToFile As String = oDestinationFolder & "\" & oDocument.CO_ID & ".pdf"

            CREATE_FOLDER_FOR_PDF_FILES(oDestinationFolder)

            If oRDLC_SUBFOLDER <> "" AndAlso My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & oRDLC_SUBFOLDER & "\" & AppSettings.CoAckSettings.ReportName) Then
                oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & oRDLC_SUBFOLDER & "\" & AppSettings.CoAckSettings.ReportName
            Else
                oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.CoAckSettings.ReportName
            End If

            ' Clipboard and print are done by the render helper itself, always using the default
            ' printer from the settings rather than the order's own printer.
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oDocument.CO_ID, "", "", "", "", "", True, oPdfPathToFile, oCopyToClipboard, oPrint, AppSettings.CoAckSettings.DefaultPrinter)

        Catch ex As Exception
            MsgBox("Error while Generating PDF and copying to clipboard. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
