' Turns each flagged customer-statement row into an exported report file, optionally prints and
' emails those files, then runs post-processing scripts and reloads the list.
' Step_3_ProcessAllFlaggedDocuments drives the whole sequence: for each flagged row it picks a
' report definition, calls RUN_REPORT to query the database and load ReportViewer1, then exports
' from that viewer, so RUN_REPORT must complete before each export. The chosen report path passes
' between them through the shared field oREPORT_PATH_AND_NAME, which Step_3 sets and RUN_REPORT
' reads. Step_4_GenerateAndSendEmails rebuilds the same file paths from the same date filter and
' hands them to an EmailSender. Step_5_RunPostProcessing then runs the configured scripts once per
' flagged row.
Imports BMScommon
Imports Microsoft.Reporting.WinForms
Imports Oracle.ManagedDataAccess.Client

Partial Public Class F_02_CustStatements
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Processes every flagged row in grid order, then emails, post-processes and refreshes. An
    ''' exception from any row stops the remaining rows and lands in the single handler at the end.
    ''' </summary>
    Private Sub Step_3_ProcessAllFlaggedDocuments()
        Try
            ' Nothing is flagged, so no file, email or post-processing work is started.
            If (From D In Ds.CUST_STATEMENT
                Where D.Flag = True).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim P_FRZ_YEAR As String = ""
            Dim P_FRZ_MONTH As String = ""
            Dim P_FRZ_DAY As String = ""
            Dim LWM_DATE As Date
            Dim oLWM_FILE_NAME_LAST_BIT As String = ""
            Dim TARGET_FULL_PATH_TO_FILE As String = ""
            Dim oCUSTOMER_ID As String = ""
            Dim oCURRENCY_ID As String = ""
            Dim oSITE_ID As String = ""
            Dim oEmailAddress As String = ""
            Dim D_RdlSubfolder As String = ""

            ' The date filter value is both the statement cutoff passed to the report and the date
            ' part of every output file name.
            LWM_DATE = oDATE_FILTER.Value

            P_FRZ_YEAR = LWM_DATE.Year
            ' PadLeft keeps month and day at two digits, so month 3 becomes "03" and day 7 becomes
            ' "07"; the year is not padded.
            P_FRZ_MONTH = LWM_DATE.Month.ToString.PadLeft(2, "0")
            P_FRZ_DAY = LWM_DATE.Day.ToString.PadLeft(2, "0")

            oLWM_FILE_NAME_LAST_BIT = P_FRZ_YEAR & "-" & P_FRZ_MONTH & "-" & P_FRZ_DAY

            ' Rows with a null RdlSubfolder get an empty string here, so the report-selection step
            ' below falls back to the root report folder for them. The query is deferred, so each
            ' enumeration below runs it again against the current flags.
            Dim oFilteredList = From b In Ds.CUST_STATEMENT
                                Where b.Flag = True
                                Select b.CURRENCY_ID, b.CUSTOMER_ID, b.emailAddress, b.CUST_NAME, b.SITE_ID,
                                   RdlSubfolder = If(IsDBNull(b.RdlSubfolder), "", b.RdlSubfolder)
                                Order By CUSTOMER_ID

            ' Files are produced in the same order the user sees in the grid, but only when the
            ' first sorted column is CUSTOMER_ID or CURRENCY_ID.
            If DGV_CUST_STATEMENT.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                Select Case DGV_CUST_STATEMENT.DisplayLayout.Bands(0).SortedColumns(0).Key

                    Case "CUSTOMER_ID"
                        ' Any indicator text other than "Ascending" gives descending order.
                        If DGV_CUST_STATEMENT.DisplayLayout.Bands(0).SortedColumns(0).SortIndicator.ToString = "Ascending" Then
                            oFilteredList = From osorto In oFilteredList Order By osorto.CUSTOMER_ID Ascending
                        Else
                            oFilteredList = From osorto In oFilteredList Order By osorto.CUSTOMER_ID Descending
                        End If

                    Case "CURRENCY_ID"
                        If DGV_CUST_STATEMENT.DisplayLayout.Bands(0).SortedColumns(0).SortIndicator.ToString = "Ascending" Then
                            oFilteredList = From osorto In oFilteredList Order By osorto.CURRENCY_ID Ascending
                        Else
                            oFilteredList = From osorto In oFilteredList Order By osorto.CURRENCY_ID Descending
                        End If

                    ' Other sort columns keep the query's own ascending customer ID order.
                    Case Else

                End Select
            Else
                oFilteredList = From os In oFilteredList Order By os.CUSTOMER_ID
            End If

            For Each row In oFilteredList
                LabelCurrentlyDoing.Text = "Creating Customer Statement for " & row.CUSTOMER_ID
                LabelCurrentlyDoing.Refresh()

                oCUSTOMER_ID = row.CUSTOMER_ID
                oCURRENCY_ID = row.CURRENCY_ID
                oSITE_ID = row.SITE_ID
                oEmailAddress = row.emailAddress
                D_RdlSubfolder = row.RdlSubfolder

                ' For customer C100 in currency USD this is "C100_USD_" plus the date suffix plus
                ' ".pdf"; the folder is prefixed further down.
                TARGET_FULL_PATH_TO_FILE = oCUSTOMER_ID & "_" & oCURRENCY_ID & "_" & oLWM_FILE_NAME_LAST_BIT & ".pdf"

                ' select the report to run based on doc row -----------------------------------------------------------------
                If D_RdlSubfolder <> "" Then
                    ' A customer-specific report in the row's subfolder is used only when that
                    ' file exists; otherwise the report of the same name in the root folder is
                    ' used.
                    If My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & D_RdlSubfolder & "\" & AppSettings.CustomerStatementSettings.ReportName) = True Then
                        oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & D_RdlSubfolder & "\" & AppSettings.CustomerStatementSettings.ReportName
                    Else
                        oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.CustomerStatementSettings.ReportName
                    End If
                Else
                    oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.CustomerStatementSettings.ReportName
                End If

                Dim TARGET_PATH_TO_FILE As String = ""
                ' The folder returned here is created when missing, then prefixed to the file name
                ' so the export has a full path.
                TARGET_PATH_TO_FILE = FUNC_PATH_TO_FOLDER(AppSettings.CustomerStatementSettings, oCUSTOMER_ID, oLWM_FILE_NAME_LAST_BIT, "CustOrVendName", "BankAccount")

                TARGET_FULL_PATH_TO_FILE = TARGET_PATH_TO_FILE & "\" & TARGET_FULL_PATH_TO_FILE

                'ASURE THAT PATH DOES EXIST...
                CREATE_FOLDER_FOR_PDF_FILES(TARGET_PATH_TO_FILE)

                'PRODUCE SSRS REPORT
                RUN_REPORT(LWM_DATE, oCUSTOMER_ID, oCURRENCY_ID, oSITE_ID)

                ' The test is case-insensitive and covers the whole path, so "excel" in a
                ' subfolder name also switches the export to Excel.
                If oREPORT_PATH_AND_NAME.ToUpper.Contains("EXCEL") Then
                    ' Only the extension changes: C100_USD_<date>.pdf becomes C100_USD_<date>.xls
                    ' in the same folder.
                    Dim TargetExcelSpecific = System.IO.Path.GetDirectoryName(TARGET_FULL_PATH_TO_FILE) & "\" & System.IO.Path.GetFileNameWithoutExtension(TARGET_FULL_PATH_TO_FILE) & ".xls"
                    oTorsatraSsrsHelper.ExportReport(ReportViewer1.LocalReport, TorsatraSsrsHelper.rptFormat.Excel, TargetExcelSpecific)
                Else
                    oTorsatraSsrsHelper.ExportReport(ReportViewer1.LocalReport, TorsatraSsrsHelper.rptFormat.pdf, TARGET_FULL_PATH_TO_FILE)
                End If

                ' The copy count is checked inside the loop, so an invalid value shows its message
                ' once per flagged row and skips printing, while exporting continues.
                If CHK_PRINT_HARD_COPIES.Checked Then
                    Dim OkToPrint = True
                    If Not IsNumeric(TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "BMS365")
                        OkToPrint = False
                    ElseIf CInt(TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "BMS365")
                        OkToPrint = False
                    End If

                    If OkToPrint Then
                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(TARGET_FULL_PATH_TO_FILE, CInt(TB_NUMBER_OF_COPIES.Text), AppSettings.CustomerStatementSettings.DefaultPrinter)
                    End If
                End If

                ' LWM_DATE is concatenated as text, so the logged date follows the current
                ' culture's date format.
                If AppSettings.MainAppSettings.EnableLogging Then LOG_TO_FILE("Processed Cust Statement: - Cust: " & row.CUSTOMER_ID & " - Date: " & LWM_DATE)
            Next

            ' Emails are built only after every file has been exported, so each attachment path
            ' already exists.
            If CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked Then
                ' In Outlook mode a closed Outlook stops the run here, leaving the exported files
                ' in place but skipping post-processing and the refresh.
                If AppSettings.CustomerStatementSettings.UseSmtpInsteadOfOutlook = False AndAlso OUTLOOK_RUNNING() = False Then
                    MsgBox("Outlook must be open while running this app." & vbNewLine & "Please try again...", MsgBoxStyle.Information, "BMS365")
                    Exit Sub
                End If

                If AppSettings.CustomerStatementSettings.ForceSendReceiveAfterProcessing Then
                    ' The default button is No, so pressing Enter cancels the sending.
                    If MessageBox.Show("All flagged documents will be sent out. Proceed?", "BMS365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If
                End If

                Dim EmailResult = Step_4_GenerateAndSendEmails()

                ' Only the exact string "Ok" counts as success; any other result skips the
                ' last-sent update and the later steps.
                If EmailResult = "Ok" Then
                    For Each row In oFilteredList
                        ' Re-enumerating the query stamps today's date, without time, for each
                        ' flagged site, currency and customer.
                        UpdateLastSentDateInSqliteConfigDb(VelviDex.Settings.AppModule.CustomerStatement, row.SITE_ID, row.CURRENCY_ID, row.CUSTOMER_ID, "", Now.Date)
                    Next
                Else
                    ' Exiting here skips post-processing and the refresh, so the status label
                    ' keeps the last customer's text.
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "Paperless")
                    Exit Sub
                End If
            End If

            ' Post-processing runs whether or not emailing was requested.
            Step_5_RunPostProcessing()

            Step_1_RefreshDocumentList()

            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            ' RUN_REPORT rethrows its errors, so a report failure also ends here after its own
            ' message.
            MsgBox("Error while processing documents" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ' ----------------------------------------------------------------------------------- step 4
    Private Function Step_4_GenerateAndSendEmails() As String
        ' Returns the EmailSender's result string, or "Failed" when an address check or any step
        ' throws.
        Try
            Dim P_FRZ_YEAR As String = ""
            Dim P_FRZ_MONTH As String = ""
            Dim P_FRZ_DAY As String = ""

            Dim LWM_DATE As Date
            Dim oLWM_FILE_NAME_LAST_BIT As String = ""
            Dim TARGET_PATH_TO_FILE As String = ""
            Dim TARGET_FULL_PATH_TO_FILE As String = ""
            Dim oCUSTOMER_ID As String = ""
            Dim oCURRENCY_ID As String = ""


            ' FILTER AND SORT...
            LWM_DATE = oDATE_FILTER.Value

            P_FRZ_YEAR = LWM_DATE.Year
            P_FRZ_MONTH = LWM_DATE.Month.ToString.PadLeft(2, "0")
            P_FRZ_DAY = LWM_DATE.Day.ToString.PadLeft(2, "0")

            oLWM_FILE_NAME_LAST_BIT = P_FRZ_YEAR & "-" & P_FRZ_MONTH & "-" & P_FRZ_DAY

            ' Sorted by customer then currency regardless of the grid's sort, so email order can
            ' differ from the export order.
            Dim oFilteredList = From b In Ds.CUST_STATEMENT
                                Where b.Flag = True
                                Select b.CURRENCY_ID, b.CUSTOMER_ID, b.emailAddress, b.CUST_NAME, D = b
                                Order By CUSTOMER_ID Ascending, CURRENCY_ID Ascending

            ' CHECK HERE IF ALL EMAIL ADDRESSES ARE VALID... OTHERWISE CANCEL ALL PROCESS.
            If AppSettings.CustomerStatementSettings.ForceSendReceiveAfterProcessing Or AppSettings.CustomerStatementSettings.KeepEmailsOpen = False Or AppSettings.CustomerStatementSettings.UseSmtpInsteadOfOutlook = True Then
                ' The address check runs only when sending is forced, emails are not kept open, or
                ' SMTP is used; one invalid address returns "Failed" before anything is queued.
                For Each row In oFilteredList
                    oCUSTOMER_ID = row.CUSTOMER_ID
                    If Not IsValidEmailAddress(row.emailAddress) Then
                        MsgBox("The email address associated with Customer id " & _
                               oCUSTOMER_ID & " is not valid." & vbNewLine & _
                               "In batch processing mode all the selected documents must have a valid email address." & vbNewLine & _
                               "This process was be cancelled. No emails were sent.", MsgBoxStyle.Information, "BMS365")
                        Return "Failed"
                    End If
                Next
            End If

            ' Each flagged row becomes one DocToSend in this sender's list, and one call sends
            ' them all.
            Dim EmailSender1 As New EmailSender

            For Each row In oFilteredList
                oCUSTOMER_ID = row.CUSTOMER_ID
                oCURRENCY_ID = row.CURRENCY_ID

                ' The path is rebuilt with the same inputs as in Step_3 so the attachment points
                ' at the file exported there.
                TARGET_PATH_TO_FILE = FUNC_PATH_TO_FOLDER(AppSettings.CustomerStatementSettings, oCUSTOMER_ID, oLWM_FILE_NAME_LAST_BIT, "CustOrVendName", "BankAccount")
                TARGET_FULL_PATH_TO_FILE = oCUSTOMER_ID & "_" & oCURRENCY_ID & "_" & oLWM_FILE_NAME_LAST_BIT & ".pdf"
                TARGET_FULL_PATH_TO_FILE = TARGET_PATH_TO_FILE & "\" & TARGET_FULL_PATH_TO_FILE

                Dim DocToSend As New DocToSend
                DocToSend.DocId = ""
                DocToSend.CustomerOrVendorId = row.CUSTOMER_ID
                DocToSend.CustomerOrVendorName = row.CUST_NAME
                DocToSend.CompletePathToFile = TARGET_FULL_PATH_TO_FILE
                DocToSend.SendTo = row.emailAddress
                ' The whole data row travels with the document for use by the sender.
                DocToSend.CompleteDocRow = row.D
                EmailSender1.DocList.Add(DocToSend)
            Next

            ' Both boolean arguments are passed as False for every statement run.
            Dim SndRslt = EmailSender1.SendEmailByOutlookOrSmtp(AppSettings.CustomerStatementSettings, False, False)
            Return SndRslt

        Catch ex As Exception
            ' Errors are reported here and turned into "Failed", so Step_3 shows its own failure
            ' message as well.
            MsgBox("Error while generating Customer Statements emails" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Return "Failed"
        End Try
    End Function


    ''' <summary>
    ''' Calls RunPostProcessorScripts once per flagged row, passing the customer ID and the full
    ''' row.
    ''' </summary>
    Private Sub Step_5_RunPostProcessing()
        Try
            Dim dataview_1 As DataView = New DataView(Ds.CUST_STATEMENT)
            ' The filter string is compared against the boolean Flag column, so only flagged rows
            ' remain in the view.
            dataview_1.RowFilter = "Flag = 'True'"

            Dim rowcount As Integer
            Dim vendor_id As String = ""
            If dataview_1.Count > 0 Then
                For rowcount = 0 To dataview_1.Count - 1
                    vendor_id = dataview_1(rowcount)("CUSTOMER_ID")

                    ' With no scripts configured the loop still walks the rows but calls nothing.
                    If AppSettings.PostProcessorScripts.Count > 0 Then
                        ' vendor_id holds the row's CUSTOMER_ID.
                        RunPostProcessorScripts(VelviDex.Settings.AppModule.CustomerStatement, vendor_id, dataview_1(rowcount).Row)
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBox("Error while running post-processing actions " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub


    ''' <summary>
    ''' Runs the report's own query with the row's keys, then loads the result and matching
    ''' parameters into ReportViewer1 for Step_3 to export.
    ''' </summary>
    Private Sub RUN_REPORT(oCUST_STATEMENT_CUTOFF_DATE As Date, oCUSTOMER_ID As String, oCURRENCY_ID As String, oSITE_ID As String)
        Try
            'Get the Report as XML
            Dim xmlDoc As New System.Xml.XmlDocument
            ' The report definition is XML; the query used is the text of the first CommandText
            ' element it contains.
            xmlDoc.Load(oREPORT_PATH_AND_NAME)
            'Get the CommandText node's value
            Dim sqlCommand As String = (xmlDoc.GetElementsByTagName("CommandText")).Item(0).InnerText.ToString()

            ' Both database branches fill this same DataSet, and only its first table reaches the
            ' report.
            Dim mDataSet1 As New DataSet("Result")

            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then
                Dim CN1 As OracleConnection = New OracleConnection(AppSettings.ConnectionStringSysadmOracle)
                Dim CMD1 As OracleCommand = CN1.CreateCommand
                ' Binding by name lets the query use each parameter in any order, or more than
                ' once, regardless of the order added here.
                CMD1.BindByName = True
                CMD1.CommandText = sqlCommand
                CMD1.CommandType = CommandType.Text

                ' The Oracle branch supplies three parameters; the site ID is not bound.
                CMD1.Parameters.Add("oCUST_STATEMENT_CUTOFF_DATE", OracleDbType.Date)
                CMD1.Parameters.Add("oCUSTOMER_ID", OracleDbType.Varchar2)
                CMD1.Parameters.Add("oCURRENCY_ID", OracleDbType.Varchar2)

                CMD1.Parameters.Item("oCUST_STATEMENT_CUTOFF_DATE").Value = oCUST_STATEMENT_CUTOFF_DATE
                CMD1.Parameters.Item("oCUSTOMER_ID").Value = oCUSTOMER_ID
                CMD1.Parameters.Item("oCURRENCY_ID").Value = oCURRENCY_ID

                Dim adapter As New OracleDataAdapter(CMD1)
                adapter.Fill(mDataSet1)

                CN1.Close()
                CN1.Dispose()
            Else
                ' The SQL Server branch binds the same names with an @ prefix and adds the site ID
                ' as a fourth parameter.
                Dim CN1 As New SqlClient.SqlConnection(AppSettings.ConnectionStringSysadmSql)
                Dim CMD1 As SqlClient.SqlCommand = CN1.CreateCommand
                CMD1.CommandText = sqlCommand
                CMD1.CommandType = CommandType.Text

                CMD1.Parameters.Add("@oCUST_STATEMENT_CUTOFF_DATE", SqlDbType.DateTime)
                CMD1.Parameters.Add("@oCUSTOMER_ID", SqlDbType.VarChar)
                CMD1.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)
                CMD1.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

                CMD1.Parameters.Item("@oCUST_STATEMENT_CUTOFF_DATE").Value = oCUST_STATEMENT_CUTOFF_DATE
                CMD1.Parameters.Item("@oCUSTOMER_ID").Value = oCUSTOMER_ID
                CMD1.Parameters.Item("@oCURRENCY_ID").Value = oCURRENCY_ID
                CMD1.Parameters.Item("@oSITE_ID").Value = oSITE_ID

                Dim adapter As New SqlClient.SqlDataAdapter(CMD1)
                adapter.Fill(mDataSet1)

                CN1.Close()
                CN1.Dispose()
            End If

            ' NOW THAT THE DATA IS LOADED -----------------------------------------------------------------
            Dim DsDataForReport = New Microsoft.Reporting.WinForms.ReportDataSource

            ' Clearing first stops the previous customer's data source from staying attached to
            ' this run.
            ReportViewer1.LocalReport.DataSources.Clear()
            ReportViewer1.ProcessingMode = ProcessingMode.Local
            ' The path must be set before GetParameters below, which reads the parameter list from
            ' this report.
            ReportViewer1.LocalReport.ReportPath = oREPORT_PATH_AND_NAME
            ' "DSet1" must match the dataset name declared inside the report definition, or the
            ' report cannot bind the data.
            DsDataForReport.Name = "DSet1"

            'THE QUERY PARAMETER MUST MATCH THE REPORT PARAMETER NAME (NOT INCLUDING @)
            Dim ReportParam1(2) As Microsoft.Reporting.WinForms.ReportParameter

            ' CStr formats the date using the current culture, so the report parameter must accept
            ' that text form.
            ReportParam1(0) = New Microsoft.Reporting.WinForms.ReportParameter("oCUST_STATEMENT_CUTOFF_DATE", CStr(oCUST_STATEMENT_CUTOFF_DATE), True)

            ReportParam1(1) = New Microsoft.Reporting.WinForms.ReportParameter("oCUSTOMER_ID", oCUSTOMER_ID, True)

            ReportParam1(2) = New Microsoft.Reporting.WinForms.ReportParameter("oCURRENCY_ID", oCURRENCY_ID, True)

            ' A report declaring four or more parameters also receives oSITE_ID; with exactly
            ' three, the site is left out.
            If ReportViewer1.LocalReport.GetParameters.Count > 3 Then
                Array.Resize(ReportParam1, 4)
                ReportParam1(3) = New Microsoft.Reporting.WinForms.ReportParameter("oSITE_ID", oSITE_ID, True)
            End If

            ReportViewer1.LocalReport.SetParameters(ReportParam1)

            ' Only the first result table is bound, so any further result sets from the query are
            ' ignored.
            DsDataForReport.Value = mDataSet1.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(DsDataForReport)
            ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox("There was an error while creating the Cust Statement Report." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            ' Rethrown so the caller doesn't export or print the report still left in the viewer.
            Throw
        End Try
    End Sub

End Class
