' Lists the .rdl report definitions in the dashboard folder in a combo box. When one is picked, it
' loads that report into the ReportViewer as a local report, runs the query text stored in the
' report file against SQL Server, and binds the first result table as the report's data. A
' selection change calls PREPARE_SELECTED_REPORT, which fills one label and one text box from the
' report's parameters and then calls RUN_REPORT; the refresh button reruns RUN_REPORT with
' whatever the text box holds. oREPORT_PATH_AND_NAME is the shared state, set during preparation
' and read by every run, so a report must be prepared before RUN_REPORT can work. The chosen
' report and zoom settings are restored on load and saved on closing, and the share button exports
' the shown report to a file and attaches it to a new Outlook mail.
Imports Microsoft.Reporting.WinForms
Imports System.IO
Imports System.Data.SqlClient
Imports System.Guid
Public Class F_10_Dashboard

#Region "DECLARE CLASSES"

#End Region

#Region "declare variables"
    ''' <summary>
    ''' Full path of the selected .rdl, used by RUN_REPORT both as the viewer's ReportPath and as
    ''' the XML file from which the query text is read.
    ''' </summary>
    Private oREPORT_PATH_AND_NAME As String
    Private REPORT_LIST As List(Of String)

#End Region
    Private Sub F_10_Dashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open Dashboard")

            'Get the RDL files to populate the form
            Dim di As New IO.DirectoryInfo(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD)
            ' Only the top level of the folder is searched, so reports in subfolders never appear.
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.rdl", SearchOption.TopDirectoryOnly)
            ' With no reports the method returns before the panel height and zoom settings below
            ' are applied.
            If aryFi.Count = 0 Then
                MsgBox("There are no reports available within the " & oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD & " folder.", MsgBoxStyle.Information)
                Return
            End If
            For Each objFile As FileInfo In aryFi
                Dim oCode = Path.GetFileNameWithoutExtension(objFile.Name)
                ' The full file name is added with the bare name, and PREPARE_SELECTED_REPORT
                ' appends the control's Value to the folder path to build the report path.
                CMBO_REPORTS.Items.Add(objFile.Name, oCode)
                ' Matching the saved name against the bare name restores the report chosen when
                ' the form was last closed.
                If My.Settings.DashBRpt = oCode Then
                    CMBO_REPORTS.Text = oCode
                End If
            Next
            TopPanel.Height = My.Settings.CUST_STMET_SPLIT_LOC.Y
            ReportViewer1.ZoomMode = My.Settings.ReportZoomModeDashBoard
            ' ZoomPercent is only restored when the saved mode is Percent, mirroring how it is
            ' saved on closing.
            If My.Settings.ReportZoomModeDashBoard = ZoomMode.Percent Then ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercentDashboard
            ReportViewer1.ShowContextMenu = True
            ReportViewer1.LocalReport.EnableHyperlinks = True
        Catch ex As Exception
            MsgBox("Error while opening Dashboard" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub F_10_Dashboard_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Caps the top panel at 90% of the form height, so on a 600-pixel-high form a restored
        ' height above 540 is cut to 540.
        If TopPanel.Height > 0.9 * Me.Height Then
            TopPanel.Height = CInt(0.9 * Me.Height)
        End If
    End Sub
    Private Sub F_10_Dashboard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the display text, which load compares with the bare file name.
        My.Settings.DashBRpt = CMBO_REPORTS.Text
        My.Settings.ReportZoomModeDashBoard = ReportViewer1.ZoomMode
        If ReportViewer1.ZoomMode = ZoomMode.Percent Then My.Settings.ReportZoomPercentDashboard = ReportViewer1.ZoomPercent
        My.Settings.Save()
    End Sub

    Private Sub CMBO_REPORTS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_REPORTS.ValueChanged
        PREPARE_SELECTED_REPORT()
    End Sub

    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)
        Try
            Process.Start("https://portal.example/requests/addrequest")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub F_10_Dashboard_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the picture horizontally positioned from the form width; a form 800 pixels wide
        ' puts it at X = 356.
        PictureBox1.Location = New Point(CInt(Me.Width / 2 - 44), 5)
    End Sub

    Private Sub PREPARE_SELECTED_REPORT()
        Try
            ' Hides every parameter control first, so a report without parameters leaves none
            ' visible; the loop below shows the label and text box again only when parameters
            ' exist.
            For Each ctrl As Control In PanelParam.ClientArea.Controls : ctrl.Visible = False : Next

            oREPORT_PATH_AND_NAME = oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD & "\" & CMBO_REPORTS.Value
            ReportViewer1.ProcessingMode = ProcessingMode.Local
            ReportViewer1.LocalReport.ReportPath = oREPORT_PATH_AND_NAME

            If ReportViewer1.LocalReport.GetParameters.Count > 0 Then
                ' Every parameter writes into the same label and text box, so with several
                ' parameters the last one's prompt and default value remain.
                For Each oParam In ReportViewer1.LocalReport.GetParameters()

                    LabelParam1.Visible = True
                    LabelParam1.Text = oParam.Prompt
                    oTB_PARAM1.Visible = True
                    oTB_PARAM1.Text = CType(oParam.Values.FirstOrDefault.ToString, String)


                Next

            End If

            ' The report is still run after this message.
            If ReportViewer1.LocalReport.GetParameters.Count > 1 Then
                MsgBox("The current version of this app supports reports with only 1 parameter. ", MsgBoxStyle.Information)
            End If
            RUN_REPORT()
        Catch ex As Exception
            MsgBox("Error while preparing selected report" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub RUN_REPORT()
        Try
            ReportViewer1.ProcessingMode = ProcessingMode.Local
            ReportViewer1.LocalReport.ReportPath = oREPORT_PATH_AND_NAME

            Dim rptds As New ReportDataSource
            ' The data source is matched to the report by this name, so the .rdl must declare its
            ' dataset under the same name.
            rptds.Name = "DataSet1"

            Dim doc As New Xml.XmlDocument()
            doc.Load(oREPORT_PATH_AND_NAME)
            ' The first CommandText element in the report XML is executed, so only the first
            ' dataset's query runs.
            Dim oCOMMAND_TEXT As String = doc.GetElementsByTagName("CommandText").Item(0).InnerText.ToString

            Dim oSQL_Conn As SqlConnection = New SqlConnection
            oSQL_Conn.ConnectionString = AppSettings.ConnectionStringSysadmSql
            Dim oSQL_CMD As SqlCommand = New SqlCommand(oCOMMAND_TEXT, oSQL_Conn)
            ' Each report parameter gets a SQL parameter of the same name and its report value
            ' set, both taken from the one text box; types other than String, Float and Integer
            ' keep the default DbType.
            For Each oParam In ReportViewer1.LocalReport.GetParameters()
                Dim COMMAND_PARAM As New SqlParameter
                COMMAND_PARAM.ParameterName = oParam.Name

                Select Case oParam.DataType '  Microsoft.Reporting.WinForms.ParameterDataType
                    Case ParameterDataType.String
                        COMMAND_PARAM.DbType = DbType.String
                    Case ParameterDataType.Float
                        COMMAND_PARAM.DbType = DbType.Decimal
                    Case ParameterDataType.Integer
                        COMMAND_PARAM.DbType = DbType.Int64
                End Select
                COMMAND_PARAM.Value = oTB_PARAM1.Text
                oSQL_CMD.Parameters.Add(COMMAND_PARAM)

                Dim MY_PARAM As New ReportParameter(oParam.Name, oTB_PARAM1.Text)
                ReportViewer1.LocalReport.SetParameters(MY_PARAM)
            Next
            oSQL_CMD.CommandTimeout = 3000000

            Dim oSQL_DA As SqlDataAdapter = New SqlDataAdapter
            oSQL_DA.SelectCommand = oSQL_CMD

            Dim oDS_GET_ROWS As New DataSet("Result")
            ' Fill opens and closes the connection itself, so no explicit Open is needed.
            oSQL_DA.Fill(oDS_GET_ROWS)

            oSQL_DA.Dispose()
            oSQL_CMD.Dispose()
            oSQL_Conn.Close()
            oSQL_Conn = Nothing

            ' Clearing first stops a table bound by an earlier run from staying attached beside
            ' the new one.
            ReportViewer1.LocalReport.DataSources.Clear()

            rptds.Value = oDS_GET_ROWS.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rptds)

            ' Each run sets page-width zoom, replacing the mode restored on load.
            ReportViewer1.ZoomMode = ZoomMode.PageWidth
            ReportViewer1.ShowContextMenu = True

            ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox("There was an error while creating the report." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "TORSATRA365")
        End Try
    End Sub

    Private Sub PRINT_HARD_COPIES(ByVal oFILE_NAME As String)
    End Sub
    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        ' Reruns with the text box's current value without rereading the parameter defaults.
        RUN_REPORT()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        Try
            Dim oReport As BMSreport = New BMSreport

            Dim oLReport = ReportViewer1.LocalReport
            Dim oExportType = CStr(OP_ExportAs.Value)
            Dim oEMsubject = CMBO_REPORTS.Text
            ' The attachment name is the report's display text plus the export value, e.g. "Sales"
            ' and "pdf" give "Sales.pdf".
            Dim oEMattchmentName = oEMsubject & "." & oExportType
            Dim oFolder = AppSettings.DashboardSettinqs.PdfFileFolderPath
            Dim dia = "\"
            Dim oTokenFolder As String
            Dim oMailAttachFullPath As String

            'Prepei na ftia3ei ena tempfolder mesa se mia periorismeni topothesia kai na mpei egei to eksagwmeno .pdf 
            Dim oToken As Guid
            oToken = NewGuid()
            ' The first five characters of a new GUID name a subfolder for this export, giving
            ' paths such as folder\3f2a9\Sales.pdf.
            oTokenFolder = oFolder & dia & oToken.ToString.Substring(0, 5)
            oMailAttachFullPath = oTokenFolder & "\" & oEMattchmentName
            If Not My.Computer.FileSystem.DirectoryExists(oTokenFolder) Then
                My.Computer.FileSystem.CreateDirectory(oTokenFolder)
            End If
            ' Only the values "pdf" and "xls" produce a file; any other value writes nothing.
            Select Case OP_ExportAs.Value
                Case "pdf"
                    oReport.Export(oLReport, BMSreport.rptFormat.pdf, oMailAttachFullPath)
                Case "xls"
                    oReport.Export(oLReport, BMSreport.rptFormat.Excel, oMailAttachFullPath)
            End Select
            Dim oMail As Microsoft.Office.Interop.Outlook._MailItem = CType(New Microsoft.Office.Interop.Outlook.Application().CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)
            ' Display(False) shows the mail window without blocking, so the subject and attachment
            ' are set after it appears.
            oMail.Display(False)
            oMail.Subject = CStr(oEMsubject)
            'Show the file attachment with it's location
            oMail.Attachments.Add(oMailAttachFullPath, Microsoft.Office.Interop.Outlook.OlAttachmentType.olByValue, 1, oMailAttachFullPath)

            ' The subfolder and everything in it are deleted once the file has been attached.
            If My.Computer.FileSystem.DirectoryExists(oTokenFolder) Then
                My.Computer.FileSystem.DeleteDirectory(oTokenFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If


        Catch ex As Exception
            MsgBox("Error while sharing report" & vbCrLf & ex.Message)
        End Try

    End Sub
End Class
