' Shows a report file in a local-mode report viewer, fills it from SQL Server, and lets the user
' export or print it. RUN_REPORT reads the report definition as XML and takes its first
' CommandText as the query. It binds up to three string values to parameters named oPARAMETER1 to
' oPARAMETER3, on both the SQL command and the report. The first table of the result is then bound
' as data source "DSet1". The share button reads OP_Share_As and either prints, or asks for a file
' name and calls EXPORT_REPORT, which renders whatever report RUN_REPORT last loaded and opens the
' written file.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Reporting.WinForms
Public Class FReportViewer
    Private Sub FDashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Private Sub FDashboard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves user-scoped settings each time the form closes.
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' oCString is the SQL Server connection string and oREPORT_PATH_AND_NAME is the report file
    ''' path. Any exception in the steps below is shown in a message box.
    ''' </summary>
    Sub RUN_REPORT(oCString As String, oREPORT_PATH_AND_NAME As String, oParameter1 As String, Optional oParameter2 As String = "", Optional oParameter3 As String = "")
        Try
            ReportViewer1.ProcessingMode = ProcessingMode.Local
            ' The path is set before GetParameters is called, so the parameter loop below sees
            ' this report's declared parameters.
            ReportViewer1.LocalReport.ReportPath = oREPORT_PATH_AND_NAME
            Dim DsDATA As New ReportDataSource()
            DsDATA.Name = "DSet1"
            Dim oXML As New Xml.XmlDocument
            oXML.Load(oREPORT_PATH_AND_NAME)
            ' Only the first CommandText element is used, so a report with several datasets runs
            ' the query of the first one. If the file has no CommandText, Item(0) is Nothing and
            ' the error is caught below.
            Dim CommandText = oXML.GetElementsByTagName("CommandText").Item(0).InnerText.ToString() 'sorce of the query to the report. 
            Dim SqlCon As New SqlConnection
            SqlCon.ConnectionString = oCString
            Dim cmd As New SqlCommand(CommandText, SqlCon)
            ' Each declared report parameter is matched by name and, if it matches, becomes both a
            ' SQL parameter and a report parameter carrying the same string value.
            For Each rptParameter As ReportParameterInfo In ReportViewer1.LocalReport.GetParameters()
                Dim para As New SqlParameter
                para.ParameterName = rptParameter.Name
                ' Report types other than String, Integer and Float leave DbType at its default,
                ' and Integer is sent as Decimal.
                Select Case rptParameter.DataType
                    Case ParameterDataType.[String]
                        para.DbType = DbType.String  '.String
                    Case ParameterDataType.Integer
                        para.DbType = DbType.Decimal '.Decimal
                    Case ParameterDataType.Float
                        para.DbType = DbType.Double
                End Select
                ' Names are matched exactly. For example, oParameter1 = "5" with a report
                ' parameter named oPARAMETER1 of type Integer gives a Decimal SQL parameter
                ' holding "5" and a report parameter "5". A parameter with any other name is
                ' neither added nor set.
                Select Case rptParameter.Name
                    Case "oPARAMETER1"
                        para.Value = oParameter1
                        cmd.Parameters.Add(para)
                        Dim rp As New ReportParameter(rptParameter.Name, oParameter1)
                        ReportViewer1.LocalReport.SetParameters(rp)
                    Case "oPARAMETER2"
                        para.Value = oParameter2
                        cmd.Parameters.Add(para)
                        Dim rp As New ReportParameter(rptParameter.Name, oParameter2)
                        ReportViewer1.LocalReport.SetParameters(rp)
                    Case "oPARAMETER3"
                        para.Value = oParameter3
                        cmd.Parameters.Add(para)
                        Dim rp As New ReportParameter(rptParameter.Name, oParameter3)
                        ReportViewer1.LocalReport.SetParameters(rp)
                End Select
            Next
            ' SqlCommand.CommandTimeout is measured in seconds.
            cmd.CommandTimeout = 3000000
            Dim sda As New SqlDataAdapter
            sda.SelectCommand = cmd
            Dim DBSet As New DataSet("Result")
            ' Fill opens the closed connection itself and closes it again afterwards, so no
            ' explicit Open is needed. Each result set becomes one table.
            sda.Fill(DBSet)
            sda.Dispose()
            cmd.Dispose()
            SqlCon.Close()
            SqlCon = Nothing

            ReportViewer1.LocalReport.DataSources.Clear()
            ' Only the first table feeds the report, and the name "DSet1" must match the dataset
            ' name in the report definition.
            DsDATA.Value = DBSet.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(DsDATA)
            ReportViewer1.ZoomMode = ZoomMode.PageWidth
            ReportViewer1.ShowContextMenu = True
            ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox("There was an error while creating the report." + ControlChars.NewLine + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' FileMode.Create overwrites any existing file with the same name. oTYPE selects the renderer
    ''' by exact string: "PDF", "Excel" or "Word".
    ''' </summary>
    Private Sub EXPORT_REPORT(FileName As String, oTYPE As String)
        Try
            Dim allwarning As Warning() = Nothing
            Dim allStreamids As String() = Nothing
            Dim contentMineType As String = Nothing
            Dim encodng As String = Nothing
            Dim renderByte() As Byte
            Select Case oTYPE
                Case "PDF"
                    renderByte = ReportViewer1.LocalReport.Render(
                "PDF", Nothing, contentMineType, encodng, "PDF", allStreamids, allwarning)
                    Dim fs As New FileStream(FileName, FileMode.Create)
                    fs.Write(renderByte, 0, renderByte.Length)
                    fs.Close()
                Case "Excel"
                    renderByte = ReportViewer1.LocalReport.Render(
                "Excel", Nothing, contentMineType, encodng, "xls", allStreamids, allwarning)
                    Dim fs As New FileStream(FileName, FileMode.Create)
                    fs.Write(renderByte, 0, renderByte.Length)
                    fs.Close()
                Case "Word"
                    renderByte = ReportViewer1.LocalReport.Render(
                "Word", Nothing, contentMineType, encodng, "doc", allStreamids, allwarning)
                    Dim fs As New FileStream(FileName, FileMode.Create)
                    fs.Write(renderByte, 0, renderByte.Length)
                    fs.Close()
            End Select
            ' Opens the file with the program Windows associates with its extension.
            Process.Start(FileName)
        Catch ex As Exception
            MsgBox("There was an error while exporting the report." + ControlChars.NewLine + ex.Message)
        End Try
    End Sub
    Private Sub Btn_Share_Files_Click(sender As Object, e As EventArgs) Handles Btn_Share_Files.Click
        Try
            ' The option value is compared case-sensitively, and only PDF, Excel and Print are
            ' handled.
            Select Case OP_Share_As.Value
                Case "PDF"
                    Dim sFD As New SaveFileDialog
                    sFD.AddExtension = True
                    sFD.Filter = ".PDF Files|*.pdf"
                    sFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    If sFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim oFilename As String = sFD.FileName
                        EXPORT_REPORT(oFilename, "PDF")
                    End If
                    Exit Sub
                Case "Excel"
                    Dim sFD As New SaveFileDialog
                    sFD.AddExtension = True
                    sFD.Filter = ".xls Files|*.xls"
                    sFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    If sFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim oFilename As String = sFD.FileName
                        EXPORT_REPORT(oFilename, "Excel")
                    End If
                    Exit Sub
                Case "Print"
                    ' Printing goes through the viewer's own print dialog and writes no file.
                    ReportViewer1.PrintDialog()
                    Exit Sub
            End Select
        Catch ex As Exception
            MsgBox("Error while Exporting to Excel" + ControlChars.NewLine + ex.Message)
        End Try
    End Sub
End Class
