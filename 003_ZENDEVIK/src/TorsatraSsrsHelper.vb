' Runs the query stored in a report definition against SQL Server or Oracle, binds the results to
' a ReportViewer, and can then export a PDF, put that file on the clipboard, or print it.
' RenderExportReport drives the whole sequence. It calls ExportReport to write OutputFileName, and
' the clipboard and print steps only act when that file exists afterwards. UnifiedPrintHardCopies
' hands the file to the shell's print verbs and uses PrinterExists to choose between a named
' printer and the machine default. ReportRenderingAttempt is instance state shared by the
' recursive deadlock retries, so one helper instance should serve one render at a time.
Imports Microsoft.Reporting.WinForms
Imports System.Drawing.Printing

Public Class TorsatraSsrsHelper

    ''' <summary>
    ''' Starting at 1 makes the first run count as attempt 1 in the deadlock log.
    ''' </summary>
    Sub New()
        ReportRenderingAttempt = 1
    End Sub
    ''' <summary>
    ''' As in the export code, each name is passed as the renderer's format string;
    ''' RenderExportReport itself only ever uses pdf.
    ''' </summary>
    Enum rptFormat
        Excel
        pdf
        Image
        EXCELOPENXML
    End Enum
    ''' <summary>
    ''' Counts consecutive deadlock failures across recursive retries; it is reset to 1 only when a
    ''' render completes without an exception.
    ''' </summary>
    Private ReportRenderingAttempt As Int16
    ''' <summary>
    ''' The six string arguments feed both the SQL query parameters and any report parameters with
    ''' matching names. Unused optional ones arrive as empty strings. Errors are logged and shown to
    ''' the user instead of being thrown to the caller.
    ''' </summary>
    Sub RenderExportReport(ByRef oReportViewer As ReportViewer,
                                oCompleteReportNameWithExt As String,
                                oPARAMETER1 As String,
                                Optional oPARAMETER2 As String = "",
                                Optional oPARAMETER3 As String = "",
                                Optional oPARAMETER4 As String = "",
                                Optional oPARAMETER5 As String = "",
                                Optional oPARAMETER6 As String = "",
                                Optional oExportToFile As Boolean = False,
                                Optional OutputFileName As String = "",
                                Optional CopyPdfToClipboard As Boolean = False,
                                Optional PrintOneCopy As Boolean = False,
                                Optional DefaultPrinter As String = "")

        Try
            'READ REPORT DEF XML FILE AND GET SQL COMMAND TEXT
            Dim xmlDoc As New System.Xml.XmlDocument
            ' The report file is parsed as plain XML so the dataset query can be run here rather
            ' than by the report engine; a missing or invalid file lands in the Catch below.
            xmlDoc.Load(oCompleteReportNameWithExt)
            ' Only the first CommandText element is read, so a report with several datasets gets
            ' data for the first query only. If there is none, Item(0) is Nothing and the
            ' resulting exception is reported as a generic error.
            Dim sSglCommandText = xmlDoc.GetElementsByTagName("CommandText").Item(0).InnerText.ToString()
            'CREATE DATASET
            Dim dsResult As New System.Data.DataSet("Result")
            ' Any platform value other than SqlServer falls through to the Oracle branch.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.SqlServer Then
                'SQL SERVER
                Dim SqlConnectionSql As New System.Data.SqlClient.SqlConnection(AppSettings.ConnectionStringSysadmSql)
                Dim SqlCommand1 As System.Data.SqlClient.SqlCommand = SqlConnectionSql.CreateCommand
                ' Allows the query up to 90 seconds before SqlClient aborts it.
                SqlCommand1.CommandTimeout = 90
                SqlCommand1.CommandText = sSglCommandText
                SqlCommand1.CommandType = CommandType.Text
                ' All six parameters are always sent, so the query text must refer to them as
                ' @oPARAMETER1 to @oPARAMETER6.
                SqlCommand1.Parameters.AddWithValue("@oPARAMETER1", oPARAMETER1)
                SqlCommand1.Parameters.AddWithValue("@oPARAMETER2", oPARAMETER2)
                SqlCommand1.Parameters.AddWithValue("@oPARAMETER3", oPARAMETER3)
                SqlCommand1.Parameters.AddWithValue("@oPARAMETER4", oPARAMETER4)
                SqlCommand1.Parameters.AddWithValue("@oPARAMETER5", oPARAMETER5)
                SqlCommand1.Parameters.AddWithValue("@oPARAMETER6", oPARAMETER6)
                Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SqlCommand1)
                ' Fill opens the closed connection itself. Result sets become tables named Table,
                ' Table1 and so on, and only the first is used later.
                DataAdapter.Fill(dsResult)
                SqlConnectionSql.Close()
                SqlConnectionSql.Dispose()
            Else
                'ORACLE
                Dim OracleConnection22 As New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)
                Dim OracleCommand22 As Oracle.ManagedDataAccess.Client.OracleCommand = OracleConnection22.CreateCommand
                ' Oracle binds by position by default; binding by name lets the query use
                ' :oPARAMETER1 to :oPARAMETER6 in any order or skip some.
                OracleCommand22.BindByName = True
                OracleCommand22.CommandText = sSglCommandText
                OracleCommand22.CommandType = CommandType.Text
                ' Oracle treats an empty Varchar2 as NULL, so an omitted optional argument ("")
                ' reaches the query as NULL and an equality test on it matches no rows.
                OracleCommand22.Parameters.Add("oPARAMETER1", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                OracleCommand22.Parameters.Add("oPARAMETER2", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                OracleCommand22.Parameters.Add("oPARAMETER3", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                OracleCommand22.Parameters.Add("oPARAMETER4", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                OracleCommand22.Parameters.Add("oPARAMETER5", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                OracleCommand22.Parameters.Add("oPARAMETER6", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                OracleCommand22.Parameters("oPARAMETER1").Value = oPARAMETER1
                OracleCommand22.Parameters("oPARAMETER2").Value = oPARAMETER2
                OracleCommand22.Parameters("oPARAMETER3").Value = oPARAMETER3
                OracleCommand22.Parameters("oPARAMETER4").Value = oPARAMETER4
                OracleCommand22.Parameters("oPARAMETER5").Value = oPARAMETER5
                OracleCommand22.Parameters("oPARAMETER6").Value = oPARAMETER6
                Dim DataAdapter2 As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(OracleCommand22)
                DataAdapter2.Fill(dsResult)
                OracleConnection22.Close()
                OracleConnection22.Dispose()
            End If

            'BIND DATA TO REPORT
            oReportViewer.ProcessingMode = ProcessingMode.Local
            ' The layout comes from the same file the query was read from, keeping the data and
            ' the report definition in step.
            oReportViewer.LocalReport.ReportPath = oCompleteReportNameWithExt

            Dim rds As New ReportDataSource
            ' The dataset name must be read after ReportPath is set. Index 0 binds the data to the
            ' report's first dataset and throws if the report defines none.
            rds.Name = oReportViewer.LocalReport.GetDataSourceNames()(0)

            ' Clearing drops data sources left by an earlier call on the same viewer, so only this
            ' run's data is bound.
            oReportViewer.LocalReport.DataSources.Clear()

            ' Only report parameters named oPARAMETER1 to oPARAMETER6 are set; any other parameter
            ' keeps the default from the report definition.
            For Each lReportParam As Microsoft.Reporting.WinForms.ReportParameterInfo In oReportViewer.LocalReport.GetParameters()
                If lReportParam.Name = "oPARAMETER1" Then
                    Dim p1 As New ReportParameter(lReportParam.Name, oPARAMETER1)
                    oReportViewer.LocalReport.SetParameters(p1)
                End If
                If lReportParam.Name = "oPARAMETER2" Then
                    Dim p2 As New ReportParameter(lReportParam.Name, oPARAMETER2)
                    oReportViewer.LocalReport.SetParameters(p2)
                End If
                If lReportParam.Name = "oPARAMETER3" Then
                    Dim p3 As New ReportParameter(lReportParam.Name, oPARAMETER3)
                    oReportViewer.LocalReport.SetParameters(p3)
                End If
                If lReportParam.Name = "oPARAMETER4" Then
                    Dim p4 As New ReportParameter(lReportParam.Name, oPARAMETER4)
                    oReportViewer.LocalReport.SetParameters(p4)
                End If
                If lReportParam.Name = "oPARAMETER5" Then
                    Dim p5 As New ReportParameter(lReportParam.Name, oPARAMETER5)
                    oReportViewer.LocalReport.SetParameters(p5)
                End If
                If lReportParam.Name = "oPARAMETER6" Then
                    Dim p6 As New ReportParameter(lReportParam.Name, oPARAMETER6)
                    oReportViewer.LocalReport.SetParameters(p6)
                End If
            Next

            ' Throws if the query returned no result set, which ends up in the generic error
            ' branch.
            rds.Value = dsResult.Tables(0)

            oReportViewer.LocalReport.DataSources.Add(rds)
            oReportViewer.RefreshReport()

            ' The export is always PDF, whatever extension OutputFileName has.
            If oExportToFile = True Then
                ExportReport(oReportViewer.LocalReport, rptFormat.pdf, OutputFileName)
            End If
            If CopyPdfToClipboard = True Then
                ' The clipboard is cleared even when no file exists to copy.
                Clipboard.Clear()
                If IO.File.Exists(OutputFileName) Then
                    Dim mStrings As Specialized.StringCollection = New Specialized.StringCollection
                    mStrings.Add(OutputFileName)
                    ' Clipboard calls need an STA thread, so the copy runs on a new thread whose
                    ' apartment is set before Start. The thread is not joined, so execution
                    ' continues while the copy completes.
                    Dim thread As Threading.Thread = New Threading.Thread(Sub() Clipboard.SetFileDropList(mStrings))
                    thread.SetApartmentState(Threading.ApartmentState.STA)
                    thread.Start()

                    Dim startDate = My.Settings.NotificationsCancelationDate

                    ' The notice shows only when more than 10 whole days have passed since the
                    ' stored date. For example, a date stored 3 days ago gives 3, so nothing is
                    ' shown; 11 days ago gives 11, so the message box appears. Answering Yes
                    ' stores the current time, which silences the notice for the next 10 days.
                    If DateDiff(DateInterval.Day, startDate, Now()) > 10 Then
                        If MessageBox.Show("PDF file for selected row copied to clipboard." & vbNewLine & "Press Control + 'V' to paste it on the target document." & vbNewLine & vbNewLine & "Do you want to stop seeing this notifications?" & vbNewLine & vbNewLine & "You can resume notifications from the Admin Menu.", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            My.Settings.NotificationsCancelationDate = Now()
                            My.Settings.Save()
                        End If
                    End If
                End If
            End If

            If PrintOneCopy = True Then
                If IO.File.Exists(OutputFileName) Then
                    ' Prints exactly one copy, on the given printer or the machine default.
                    UnifiedPrintHardCopies(OutputFileName, 1, DefaultPrinter)
                End If
            End If

            ReportRenderingAttempt = 1
        Catch ex As Exception
            ' Deadlocks are recognised only by the word appearing in the exception message,
            ' compared without regard to case.
            If ex.Message.ToUpper.Contains("DEADLOCKED") Then
                oChiv.TE("Report deadlocked - Attempt: " & ReportRenderingAttempt & " - Doc: " & oPARAMETER1 & vbNewLine & ex.Message)
                LOG_TO_FILE("Report deadlocked - Attempt: " & ReportRenderingAttempt & " - Doc: " & oPARAMETER1 & vbNewLine & ex.Message)
                ReportRenderingAttempt += 1
                ' Tracing from 1: each deadlock logs the current attempt and then increments. The
                ' fourth consecutive deadlock raises the counter to 5, which stops further
                ' retries.
                If ReportRenderingAttempt < 5 Then
                    System.Threading.Thread.Sleep(1500)
                    ' The retry reruns everything, including loading the definition, querying,
                    ' binding and the optional export, clipboard and print steps, with the same
                    ' arguments.
                    RenderExportReport(oReportViewer, oCompleteReportNameWithExt, oPARAMETER1, oPARAMETER2, oPARAMETER3, oPARAMETER4, oPARAMETER5, oPARAMETER6, oExportToFile, OutputFileName, CopyPdfToClipboard, PrintOneCopy, DefaultPrinter)
                Else
                    LOG_TO_FILE("There was an error while creating the report that could not be solved after 5 attempts. - Document: " & oPARAMETER1 & ". " & vbNewLine & ex.Message)
                    MsgBox("There was an error while creating the report that could not be solved after 5 attempts - Doc: " & oPARAMETER1 & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
                End If
            Else
                ' Errors other than deadlocks are never retried.
                LOG_TO_FILE("There was an error while creating the report for  document:  " & oPARAMETER1 & ". " & vbNewLine & ex.Message)
                MsgBox("There was an error while creating the report for  document: " & oPARAMETER1 & ". " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End If

        End Try

    End Sub





    ''' <summary>
    ''' Deletes any existing output file before rendering, so a failed render leaves no file behind;
    ''' RenderExportReport relies on that in its File.Exists checks. Errors are logged when logging
    ''' is enabled, shown to the user, and not rethrown.
    ''' </summary>
    Public Sub ExportReport(ByVal oReport As Microsoft.Reporting.WinForms.LocalReport,
                            ByVal oOtputFormat As rptFormat,
                            ByVal oFileNameWithPathAndExt As String)

        Try
            Dim Warnings() As Warning = Nothing
            Dim streamIds() As String = Nothing
            Dim RptMimeType As String = Nothing
            Dim RptEncoding As String = Nothing
            Dim RptExtension As String = Nothing
            If IO.File.Exists(oFileNameWithPathAndExt) Then IO.File.Delete(oFileNameWithPathAndExt)
            ' Passing Nothing as device info lets the renderer use its default settings for the
            ' format.
            Dim bytes As Byte() = oReport.Render(
              oOtputFormat.ToString, Nothing, RptMimeType,
              RptEncoding, RptExtension, streamIds, Warnings)

            Using s As New System.IO.FileStream(oFileNameWithPathAndExt, System.IO.FileMode.Create)
                s.Write(bytes, 0, bytes.Length)
                s.Close()
            End Using
        Catch ex As Exception
            If AppSettings.MainAppSettings.EnableLogging Then LOG_TO_FILE("Error while exporting SSRS report: " & ex.Message)
            MsgBox("Error while exporting SSRS report " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Starts one shell print per copy through the file type's registered print verbs; a copy count
    ''' of zero or less prints nothing.
    ''' </summary>
    Public Sub UnifiedPrintHardCopies(oFileName As String, oNumberOfCopies As Integer, Optional oDefaultPrinter As String = "")
        Try
            For i As Integer = 1 To oNumberOfCopies

                Dim fileToPrint As String = oFileName
                Using myProcess As New Process
                    myProcess.StartInfo.CreateNoWindow = True
                    myProcess.StartInfo.FileName = fileToPrint

                    myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

                    ' A blank or whitespace printer name sends the job to the local default
                    ' printer with no existence check.
                    If Not String.IsNullOrWhiteSpace(oDefaultPrinter) Then
                        Dim myPrinter = oDefaultPrinter

                        If PrinterExists(oDefaultPrinter) Then
                            If AppSettings.MainAppSettings.EnableLogging Then
                                LOG_TO_FILE("Printing to specific or network printer -->" & oDefaultPrinter)
                            End If

                            myProcess.StartInfo.Verb = "Printto"
                            ' The printer name is wrapped in quotes so a name containing spaces
                            ' reaches the printing application as a single argument.
                            myProcess.StartInfo.Arguments = """" & myPrinter & """"

                        Else
                            If AppSettings.MainAppSettings.EnableLogging Then
                                LOG_TO_FILE("The default printer defined in the settings for the specific module (" & oDefaultPrinter & ") does not exits. Printing to default printer for the local pc. ")
                            End If

                            Dim startDate = My.Settings.NotificationsCancelationDate

                            ' Uses the same 10-day notification rule and shared stored date as the
                            ' clipboard notice.
                            If DateDiff(DateInterval.Day, startDate, Now()) > 10 Then
                                If MessageBox.Show("The default printer defined for this module through the Logic Extender or Settings (" & oDefaultPrinter & ") does not exits. " & vbNewLine & "The app will use the default printer defined for the local machine." & vbNewLine & vbNewLine & "Do you want to stop seeing this notifications?" & vbNewLine & vbNewLine & "You can resume notifications from the Admin Menu.", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    My.Settings.NotificationsCancelationDate = Now()
                                    My.Settings.Save()
                                End If
                            End If

                            myProcess.StartInfo.Verb = "Print"
                        End If

                    Else
                        myProcess.StartInfo.Verb = "Print"
                    End If

                    myProcess.Start()
                    ' Waits at most one second and does not confirm the job finished; leaving the
                    ' Using block only releases the Process object.
                    myProcess.WaitForExit(1000)

                    If Not IsNothing(AppSettings.MainAppSettings.PrintDelayBetweenDocs) Then
                        If AppSettings.MainAppSettings.PrintDelayBetweenDocs > 0 Then
                            'The time delay is in seconds, multiply by 1000 to get miliseconds
                            System.Threading.Thread.Sleep(AppSettings.MainAppSettings.PrintDelayBetweenDocs * 1000)
                        End If
                    End If
                End Using

            Next

        Catch ex As Exception
            If AppSettings.MainAppSettings.EnableLogging Then LOG_TO_FILE("Error while printing: " & ex.Message)
            MsgBox("Error while printing." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' The comparison ignores case and surrounding spaces, so " office printer " matches "Office
    ''' Printer". A Nothing name throws on ToUpper, although UnifiedPrintHardCopies only calls this
    ''' with a non-blank name.
    ''' </summary>
    Public Shared Function PrinterExists(ByVal printerName As String) As Boolean
        Return PrinterSettings.InstalledPrinters.Cast(Of String)().
            Any(Function(name) printerName.ToUpper.Trim = name.ToUpper.Trim)
    End Function

End Class
