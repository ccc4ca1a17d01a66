' Turns the user's flagged rows into report PDFs, one per purchase order or, in summary mode, one
' per vendor. Each PDF can then be printed, filed and, for orders, exported to XML and linked back
' to its order. Both loops follow the order of the grid's first sorted column and fill in the
' shared report path before each render. Emails are only generated after every PDF exists. Summary
' mode takes over completely once the timestamp suffix is set, so the two paths never run in the
' same call.
Imports System.IO
Imports System.Xml
Imports Microsoft.Reporting.WinForms
Imports System.Deployment.Application
Imports VelviDex
Imports TorroRo
Imports System.Data.SqlClient
Partial Public Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-order path: check that something is flagged, order the flagged rows, then render, print,
    ''' export and log each order. After the loop it sends emails, runs post-processing and
    ''' refreshes the list, stopping early if the mail step fails.
    ''' </summary>
    Private Sub Step_3_ProcessAllFlaggedDocuments()
        Try
            '-----------------------------------------------------
            If AppSettings.PoAckSettings.TimeStampFileName Then
                ' Stored at form level and appended to each order's PDF name below. Two runs in
                ' the same minute give the same suffix, so the second run's files take the first
                ' run's names.
                oTimeStampString = Now.ToString("_yyyy_MM_dd-HH_mm")
            Else
                oTimeStampString = ""
            End If

            '-----------------------------------------------------
            If CHK_SUMMARY_BY_VENDOR.Checked Then
                ' Summary mode never reaches the order checks or post-processing below.
                Step_3_ProcessAllFlaggedDocuments_VendorSummary()
                Exit Sub
            End If

            '-----------------------------------------------------
            If (From D In Ds.PURCHASE_ORDERS
                    Where D.Flag).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Filled per row with the order date in year-MM-dd form. It feeds the folder path, not
            ' any mail address.
            Dim Ext_ADDRESS As String = ""

            Dim sName As String = ""
            Dim sSortDirection As String = ""

            ' Only the first sorted column counts, so processing follows what the user sees ranked
            ' first. With no sort, orders are taken by PO_ID.
            If DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                sName = DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).SortedColumns.Item(0).Key
                Dim sortDirection As Infragistics.Win.UltraWinGrid.SortIndicator = DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).SortedColumns.Item(0).SortIndicator
                sSortDirection = sortDirection.ToString()
            Else
                sName = "PO_ID"
            End If

            ' S1 holds the value of whichever column the grid is sorted by. If the grid key is not
            ' a column of the table, D(sName) throws and the Catch below ends the whole run.
            ' VENDOR_ID breaks ties, so equal keys still come out in a fixed order.
            Dim FilteredAndSortedDataTable = (From D In Ds.PURCHASE_ORDERS
                                              Where D.Flag
                                              Select PO_ID = D.PO_ID,
                                                  VENDOR_ID = D.VENDOR_ID,
                                                  VendorName = D.VendorName,
                                                  ORDER_DATE = D.ORDER_DATE,
                                                  emailAddress = D.emailAddress,
                                                  RdlSubfolder = D.RdlSubfolder,
                                                  S1 = D(sName)
                                              Order By S1 Ascending, VENDOR_ID Ascending)

            ' The enum's name is compared as text, so any indicator other than Descending keeps
            ' the ascending query.
            If sSortDirection = "Descending" Then
                FilteredAndSortedDataTable = (From D In Ds.PURCHASE_ORDERS
                                              Where D.Flag
                                              Select PO_ID = D.PO_ID,
                                                  VENDOR_ID = D.VENDOR_ID,
                                                  VendorName = D.VendorName,
                                                  ORDER_DATE = D.ORDER_DATE,
                                                  emailAddress = D.emailAddress,
                                                  RdlSubfolder = D.RdlSubfolder,
                                                  S1 = D(sName)
                                              Order By S1 Descending, VENDOR_ID Ascending)
            End If

            For Each row In FilteredAndSortedDataTable

                LabelCurrentlyDoing.Text = "Creating PDF file for " & row.PO_ID
                LabelCurrentlyDoing.Refresh()

                ' Padding keeps the folder key a fixed width, so month 3 and day 7 become "03" and
                ' "07".
                Dim Ext_YEAR As String = row.ORDER_DATE.Year
                Dim Ext_MONTH As String = row.ORDER_DATE.Month.ToString.PadLeft(2, "0")
                Dim Ext_DAY As String = row.ORDER_DATE.Day.ToString.PadLeft(2, "0")
                Ext_ADDRESS = Ext_YEAR & "-" & Ext_MONTH & "-" & Ext_DAY

                Dim Ext_VENDOR_ID As String = row.VENDOR_ID
                Dim Ext_VendorName As String = row.VendorName

                Dim Ext_DocNumber As String = row.PO_ID
                Dim Ext_VendorEmail As String = row.emailAddress
                Dim rdlSubfolder As String = row.RdlSubfolder

                ' A report in the order's own subfolder overrides the shared one. An empty
                ' subfolder, or one without the report file, falls back to the report at the root
                ' of the report folder.
                If ((Not rdlSubfolder = "") AndAlso (My.Computer.FileSystem.FileExists(BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & rdlSubfolder & "\" & AppSettings.PoAckSettings.ReportName))) Then
                    oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & rdlSubfolder & "\" & AppSettings.PoAckSettings.ReportName
                Else
                    oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.PoAckSettings.ReportName
                End If

                Dim oPath_To_Folder As String = FUNC_PATH_TO_FOLDER(AppSettings.PoAckSettings, Ext_VENDOR_ID, Ext_ADDRESS, BMScommon.StringOperations.RemoveSpecialCharacters(Ext_VendorName), "BankAccount")
                ' For order P100 the name is P100.pdf, or P100 plus the _yyyy_MM_dd-HH_mm suffix
                ' when timestamping is on. The XML export and document reference below reuse this
                ' path.
                Dim oPathAndPoName As String = oPath_To_Folder & "\" & Ext_DocNumber & oTimeStampString & ".pdf"

                ' The folder must exist before the render writes the PDF into it.
                CREATE_FOLDER_FOR_PDF_FILES(oPath_To_Folder)

                oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, Ext_DocNumber, "", "", "", "", "", True, oPathAndPoName, False, False, "")

                If CHK_PRINT_HARD_COPIES.Checked Then

                    Dim proceed As Boolean = True

                    ' Checked again for every order, so a bad copy count raises one message per
                    ' flagged order. The PDF, export and filing still go ahead; only printing is
                    ' skipped.
                    If Not IsNumeric(TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        proceed = False
                    End If

                    ' "0" passes the numeric test but is caught here. Zero or fewer copies never
                    ' reach the printer.
                    If proceed AndAlso CInt(TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        proceed = False
                    End If

                    If proceed Then

                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(oPathAndPoName, CInt(TB_NUMBER_OF_COPIES.Text), AppSettings.PoAckSettings.DefaultPrinter)

                        If AppSettings.MainAppSettings.EnableLogging Then
                            LOG_TO_FILE("Printed PO Ack: - Vendor: " & row.VENDOR_ID & " - PO: " & Ext_DocNumber)
                        End If

                    End If

                End If

                ' Only orders whose subfolder holds this query file are exported. The subfolder
                ' decides both the report layout and whether XML is produced.
                If (rdlSubfolder <> "") AndAlso My.Computer.FileSystem.FileExists(BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & rdlSubfolder & "\PoExportToXml.sql") Then

                    If AppSettings.MainAppSettings.EnableLogging Then
                        LOG_TO_FILE("Exporting PO to Xml: - Vendor: " & row.VENDOR_ID & " - PO: " & Ext_DocNumber)
                    End If

                    Dim queryString As String = System.IO.File.ReadAllText(BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & rdlSubfolder & "\PoExportToXml.sql")

                    Dim xmlContent As String

                    ' The XML sits beside the PDF with the same base name, e.g. P100.xml. It is
                    ' deleted before the query runs, so if the query fails no XML from an earlier
                    ' run is left behind.
                    Dim xmlPathAndName As String = System.IO.Path.ChangeExtension(oPathAndPoName, "xml")
                    If System.IO.File.Exists(xmlPathAndName) Then
                        System.IO.File.Delete(xmlPathAndName)
                    End If

                    Using DbConnection As New SqlConnection(AppSettings.ConnectionStringSysadmSql)

                        Dim DbCommand As SqlCommand = New SqlCommand(queryString, DbConnection)
                        ' Two minutes are allowed because the query text comes from a file and its
                        ' cost is not known here.
                        DbCommand.CommandTimeout = 120
                        ' The query file must use the name @oPARAMETER1 for the order number.
                        DbCommand.Parameters.Add("@oPARAMETER1", SqlDbType.VarChar)
                        DbCommand.Parameters("@oPARAMETER1").Value = Ext_DocNumber
                        DbConnection.Open()
                        ' ExecuteScalar takes only the first column of the first row, so the query
                        ' must return the whole XML document as a single value.
                        xmlContent = DbCommand.ExecuteScalar()
                    End Using

                    Using writer As StreamWriter = New StreamWriter(xmlPathAndName)
                        writer.WriteLine(xmlContent)
                    End Using

                End If

                ' Runs for every order that was rendered, whether or not it was printed or
                ' exported.
                If AppSettings.PoAckSettings.CreateDocumentRefToPurchaseOrderInVisual Then
                    AdddDocReferenceInVisual("R", Ext_DocNumber, oPathAndPoName)
                End If

                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("Filed PO Ack: - Vendor: " & row.VENDOR_ID & " - PO: " & Ext_DocNumber)
                End If

            Next

            ' Emails are started only after the loop, so the mail step runs once, after every
            ' order's PDF has been written.
            If CHK_GENERATE_EMAIL_WITH_ATTACHMENT.CheckState = CheckState.Checked Then

                ' With SMTP turned on no client check is needed. Otherwise the desktop mail client
                ' must already be running, and leaving here keeps the PDFs and files already made.
                If AppSettings.PoAckSettings.UseSmtpInsteadOfOutlook Then

                Else
                    If OUTLOOK_RUNNING() = False Then
                        MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                End If

                'START GENERATE EMAILS
                Dim out As String = Step_4_GenerateAndSendEmails()
                ' The mail step reports success only with the exact text "Ok". Any other result
                ' skips post-processing and the list refresh.
                If Not (out = "Ok") Then
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "Paperless")
                    Exit Sub
                End If
                'END GENERATE EMAILS
            End If

            ' Post-processing runs before the refresh, so the reloaded list reflects what it
            ' changed.
            Step_5_RunPostProcessing()

            Step_1_RefreshDocumentList()

            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            ' An exception in any order stops the rest of the loop. Files made for earlier orders
            ' stay, and the status label keeps its last text.
            MsgBox("Error while processing documents " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Makes one summary PDF per flagged vendor from the grid's vendor rows, using the status boxes
    ''' and date range as report parameters. It prints when asked, then sends emails through the
    ''' summary mail step and refreshes the list. Unlike the per-order path, it does not export, log
    ''' or run post-processing.
    ''' </summary>
    Private Sub Step_3_ProcessAllFlaggedDocuments_VendorSummary()

        Try

            '-----------------------------------------------------
            If (From D In Ds.VENDOR_SUMMARY
                    Where D.Flag).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim Ext_ADDRESS As String = ""

            Dim vendorName As String = ""

            ' --------

            Dim releasedString As String = "-"
            ' Each status is sent as its letter when ticked and as "-" when not, so the report
            ' always gets three values. Released and closed ticked, for example, gives "R", "-",
            ' "C".
            Dim firmedString As String = "-"
            Dim closedString As String = "-"

            If CHK_RELEASED.Checked Then
                releasedString = "R"
            End If
            If CHK_FIRMED.Checked Then
                firmedString = "F"
            End If
            If CHK_CLOSED.Checked Then
                closedString = "C"
            End If

            ' -------
            Dim startDate As Date = oDATE_FILTER_START.Value
            Dim endDate As Date = oDATE_FILTER_END.Value

            ' Summaries carry today's date rather than an order date, so every vendor in a run
            ' lands under the same date folder.
            Dim Ext_YEAR As String = Now.Year
            Dim Ext_MONTH As String = Now.Month.ToString.PadLeft(2, "0")
            Dim Ext_DAY As String = Now.Day.ToString.PadLeft(2, "0")
            Ext_ADDRESS = Ext_YEAR & "-" & Ext_MONTH & "-" & Ext_DAY

            Dim sName As String = ""
            Dim sSortDirection As String = ""
            ' Same ordering rule as for orders, with VENDOR_ID as the default key.
            If DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                sName = DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).SortedColumns.Item(0).Key
                Dim sortDirection As Infragistics.Win.UltraWinGrid.SortIndicator = DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).SortedColumns.Item(0).SortIndicator
                sSortDirection = sortDirection.ToString()
            Else
                sName = "VENDOR_ID"
            End If

            Dim FilteredAndSortedDataTable = (From D In Ds.VENDOR_SUMMARY
                                              Where D.Flag
                                              Select VENDOR_ID = D.VENDOR_ID, NAME = D.NAME, SelectParameter = sName, S1 = D(sName) Order By S1 Ascending, VENDOR_ID Ascending)

            If sSortDirection = "Descending" Then

                FilteredAndSortedDataTable = (From D In Ds.VENDOR_SUMMARY
                                              Where D.Flag
                                              Select VENDOR_ID = D.VENDOR_ID, NAME = D.NAME, SelectParameter = sName, S1 = D(sName) Order By S1 Descending, VENDOR_ID Ascending)

            End If

            For Each row In FilteredAndSortedDataTable

                LabelCurrentlyDoing.Text = "Creating PDF file for " & row.VENDOR_ID
                LabelCurrentlyDoing.Refresh()

                Dim Ext_VENDOR_ID As String = row.VENDOR_ID
                Dim Ext_VendorName As String = row.NAME

                ' Used both as the report's file name and in the status text. Vendor V1 gives
                ' "Summary V1 " followed by today's year-MM-dd, so a later run on the same day
                ' reuses that name.
                Dim Ext_DocNumber As String = "Summary " & row.VENDOR_ID & " " & Ext_ADDRESS

                ' Summaries always use the report at the root of the report folder; there is no
                ' per-vendor subfolder choice.
                oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.VendorSummarySettings.ReportName

                Dim oPath_To_Folder As String = FUNC_PATH_TO_FOLDER(AppSettings.VendorSummarySettings, Ext_VENDOR_ID, Ext_ADDRESS, BMScommon.StringOperations.RemoveSpecialCharacters(Ext_VendorName), "BankAccount")
                Dim oPathAndPoName As String = oPath_To_Folder & "\" & Ext_DocNumber & ".pdf"

                CREATE_FOLDER_FOR_PDF_FILES(oPath_To_Folder)

                ' The dates become strings in the current culture's date format before being
                ' passed to the report.
                Dim dateRange1 As String = startDate
                Dim dateRange2 As String = endDate

                ' Unchecked sends only the end date, checked sends only the start date, and the
                ' third state sends both.
                Select Case CHK_ENABLE_DATE_RANGE.CheckState

                    Case CheckState.Unchecked
                        dateRange1 = ""
                    Case CheckState.Checked
                        dateRange2 = ""
                    Case CheckState.Indeterminate

                End Select

                ' The vendor id goes where the per-order path passes the order number, followed by
                ' the date strings and the three status values.
                oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, Ext_VENDOR_ID, dateRange1, dateRange2, releasedString, firmedString, closedString, True, oPathAndPoName, False, False, "")

                If CHK_PRINT_HARD_COPIES.Checked Then

                    Dim proceed As Boolean = True

                    If Not IsNumeric(TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        proceed = False
                    End If

                    If proceed AndAlso CInt(TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        proceed = False
                    End If

                    If proceed Then

                        ' Prints to the summary settings' printer, not the one for order
                        ' acknowledgements.
                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(oPathAndPoName, CInt(TB_NUMBER_OF_COPIES.Text), AppSettings.VendorSummarySettings.DefaultPrinter)

                    End If

                End If

            Next

            If CHK_GENERATE_EMAIL_WITH_ATTACHMENT.CheckState = CheckState.Checked Then

                If AppSettings.VendorSummarySettings.UseSmtpInsteadOfOutlook Then

                Else
                    If OUTLOOK_RUNNING() = False Then
                        MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                End If

                'START GENERATE EMAILS
                Dim out As String = Step_4_GenerateAndSendEmailsVendorSummary()
                If Not (out = "Ok") Then
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "TORSATRA365")
                    Exit Sub
                End If
                'END GENERATE EMAILS

            End If

            ' This path ends with only a refresh; no post-processing step runs here.
            Step_1_RefreshDocumentList()

            Me.LabelCurrentlyDoing.Text = ""
            Me.LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            ' A failure ends the remaining vendors; summaries already rendered stay on disk.
            MsgBox("Error while processing vendor summaries " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

End Class
