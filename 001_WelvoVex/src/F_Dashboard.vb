' A dashboard form that lets the user pick a report definition file and a database, builds an
' input row for each report parameter, runs the report's SQL against that database and shows the
' result in the report viewer, with export to a file. The caller must fill ReportFilesList,
' DatabaseList, oServerName and oSysadmPws before the form loads, because Load reads the two lists
' at once. Picking a report rebuilds the parameter panel through ExtractInfoFromSelectedReport.
' RunReport2015 then reads each value back by finding the editor whose Name equals the parameter
' name, so those two methods must keep the same naming. Changing the database only clears the
' viewer, so the user has to run the report again.
Imports TORSATRALogic10_BL
Imports Microsoft.Reporting.WinForms
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Public Class F_Dashboard
    ''' <summary>
    ''' Full paths of report definition files; each path is the combo item value, the viewer's
    ''' ReportPath and the file loaded as XML.
    ''' </summary>
    Public ReportFilesList As List(Of String)
    ''' <summary>
    ''' Must hold at least one entry, since Load reads index 0; with a single entry the database
    ''' selector and its title are hidden.
    ''' </summary>
    Public DatabaseList As List(Of String)
    Public oServerName, oSysadmPws As String
    ''' <summary>
    ''' Rebuilt from the current server, selected database and password on every run, so a database
    ''' change takes effect on the next run.
    ''' </summary>
    Private oCONEXSTRING_SYSADM As String

    Private oReportHelper As ReportHelper
    ''' <summary>
    ''' Definition file loaded on each run and handed to the helper to get both the query text and
    ''' the data source names.
    ''' </summary>
    Private XmlDoc As Xml.XmlDocument

    ''' <summary>
    ''' Any failure here, such as an empty DatabaseList, is reported in a message box and the form
    ''' still opens.
    ''' </summary>
    Private Sub F_10_Dashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oReportHelper = New ReportHelper()

            CMBO_DATABASES.DataSource = DatabaseList
            CMBO_DATABASES.Text = DatabaseList(0)
            If DatabaseList.Count < 2 Then
                Me.CMBO_DATABASES.Visible = False
                Me.LabelTitulo.Visible = False
            End If

            Dim nFileName As String
            For Each oFile In ReportFilesList
                nFileName = System.IO.Path.GetFileNameWithoutExtension(oFile)
                ' The item value is the full path and the shown text is the bare file name, e.g.
                ' "C:\R\Sales.rdlc" shows as "Sales".
                Me.CMBO_REPORTS.Items.Add(oFile, nFileName)
            Next
            ReportViewer1.ShowContextMenu = True
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            MsgBox("Error while opening Dashboard" + vbNewLine + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CMBO_REPORTS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_REPORTS.ValueChanged
        ExtractInfoFromSelectedReport()
    End Sub
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        ' Cleared so the viewer never shows rows from the previous database under the new
        ' selection.
        Me.ReportViewer1.Clear()
    End Sub
    ''' <summary>
    ''' Points the viewer at the selected file, then replaces the parameter panel with one editor
    ''' row per report parameter and sizes the panels to fit.
    ''' </summary>
    Private Sub ExtractInfoFromSelectedReport()
        Dim oPanelHeight As Integer
        Try
            Me.ReportViewer1.Clear()
            Me.ReportViewer1.ProcessingMode = ProcessingMode.Local
            ReportViewer1.LocalReport.ReportPath = CMBO_REPORTS.Value
            ' Copied with ToList first because disposing a control removes it from the collection
            ' being enumerated.
            For Each oOldRow As System.Windows.Forms.Control In Me.PanelParam.ClientArea.Controls.Cast(Of System.Windows.Forms.Control)().ToList()
                oOldRow.Dispose()
            Next
            Me.PanelParam.ClientArea.Controls.Clear()

            ' A report with no parameters has nothing to enter, so it runs at once; otherwise the
            ' user fills the editors and presses refresh.
            If ReportViewer1.LocalReport.GetParameters.Count = 0 Then
                RunReport2015()
            End If
            ' Only Boolean, DateTime, Float, Integer and String parameters get an editor; a
            ' parameter of any other type has no control for RunReport2015 to find.
            For Each oParam As ReportParameterInfo In Me.ReportViewer1.LocalReport.GetParameters
                Select Case oParam.DataType
                    Case ParameterDataType.Boolean
                        Dim oChekEditor As New UltraWinEditors.UltraCheckEditor
                        oChekEditor.Name = oParam.Name
                        oChekEditor.Text = oParam.Prompt
                        CreateContainerPanel("", False, oChekEditor)
                    Case ParameterDataType.DateTime
                        Dim oDateTimeEditor As New UltraWinSchedule.UltraCalendarCombo
                        Dim oButtonDate As New UltraWinSchedule.CalendarCombo.DateButton
                        oDateTimeEditor.DateButtons.Add(oButtonDate)
                        oDateTimeEditor.Name = oParam.Name
                        oDateTimeEditor.NonAutoSizeHeight = 0
                        CreateContainerPanel(oParam.Prompt, True, oDateTimeEditor)

                    Case ParameterDataType.Float, ParameterDataType.Integer, ParameterDataType.String
                        Dim oTextEditor As New UltraWinEditors.UltraTextEditor
                        oTextEditor.Name = oParam.Name
                        If oParam.Values.Count > 0 Then
                            ' Pre-fills the editor with the first default value the report
                            ' declares.
                            oTextEditor.Text = oParam.Values.FirstOrDefault.ToString()
                        End If
                        CreateContainerPanel(oParam.Prompt, True, oTextEditor)
                End Select
            Next
            ' Counts 25 pixels per row panel, matching the row height in CreateContainerPanel;
            ' three parameters give 75 and a top panel of 155, none gives 100.
            oPanelHeight = 0
            For Each elements In Me.PanelParam.ClientArea.Controls
                If elements.GetType().ToString().Contains("UltraPanel") Then
                    oPanelHeight = oPanelHeight + 25
                End If
            Next
            Me.PanelParam.Height = oPanelHeight
            If oPanelHeight = 0 Then
                Me.TopPanel.Height = 100
            Else
                Me.TopPanel.Height = oPanelHeight + 80
            End If
        Catch ex As Exception
            MsgBox("Error while checking parameters from selected report" + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the connection string, gets the query from the definition, adds one SQL parameter per
    ''' report parameter from the editors, and binds the filled table to the report.
    ''' </summary>
    Private Sub RunReport2015()
        Try
            Dim sQuery As String
            If IsNothing(Me.CMBO_REPORTS.Value) Then
                MsgBox("Please select a report from the list and try again...", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Values set through the builder are escaped into valid connection string syntax; the
            ' timeout is in seconds.
            Dim oConnBuilder As New SqlConnectionStringBuilder()
            oConnBuilder.DataSource = If(oServerName, "")
            oConnBuilder.InitialCatalog = If(Me.CMBO_DATABASES.Text, "").Trim()
            oConnBuilder.PersistSecurityInfo = True
            oConnBuilder.UserID = "SYSADM"
            oConnBuilder.Password = If(oSysadmPws, "")
            oConnBuilder.ConnectTimeout = 90
            oCONEXSTRING_SYSADM = oConnBuilder.ConnectionString
            Dim oDataTable As New DataTable
            XmlDoc = New Xml.XmlDocument
            XmlDoc.Load(Me.CMBO_REPORTS.Value)

            sQuery = oReportHelper.GetQuery(XmlDoc)

            Dim sqlCommand1 As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim nSQLpar1 As SqlParameter
            sqlCommand1.CommandText = sQuery
            'START GETTING PARAM VALUES FROM UI
            For Each bparam As ReportParameterInfo In Me.ReportViewer1.LocalReport.GetParameters
                ' Find(name, True)(0) throws if no editor has that name, which lands in the outer
                ' Catch and its message box.
                nSQLpar1 = New SqlParameter
                nSQLpar1.ParameterName = bparam.Name
                Select Case bparam.DataType
                    Case ParameterDataType.Boolean
                        nSQLpar1.DbType = DbType.Boolean
                        nSQLpar1.Value = TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraCheckEditor).Checked
                    Case ParameterDataType.DateTime
                        nSQLpar1.DbType = DbType.DateTime
                        ' An empty date stops the run before any query executes and puts focus on
                        ' the editor that needs a value.
                        If IsNothing(TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinSchedule.UltraCalendarCombo).Value) Then
                            MsgBox("Please enter a value for " + bparam.Name, MsgBoxStyle.Information)
                            Me.PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0).Focus()
                            Exit Sub
                        End If
                        nSQLpar1.Value = TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinSchedule.UltraCalendarCombo).Value

                    ' Float parameters are sent as Decimal and Integer parameters as Int64.
                    Case ParameterDataType.Float
                        nSQLpar1.DbType = DbType.Decimal
                        If IsNothing(TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraTextEditor).Value) Then
                            MsgBox("Please enter a value for " + bparam.Name, MsgBoxStyle.Information)
                            Me.PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0).Focus()
                            Exit Sub
                        End If
                        nSQLpar1.Value = TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraTextEditor).Value
                    Case ParameterDataType.Integer
                        nSQLpar1.DbType = DbType.Int64
                        If IsNothing(TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraTextEditor).Value) Then
                            MsgBox("Please enter a value for " + bparam.Name, MsgBoxStyle.Information)
                            Me.PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0).Focus()
                            Exit Sub
                        End If
                        nSQLpar1.Value = TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraTextEditor).Value
                    Case ParameterDataType.String
                        nSQLpar1.DbType = DbType.String
                        If IsNothing(TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraTextEditor).Value) Then
                            MsgBox("Please enter a value for " + bparam.Name, MsgBoxStyle.Information)
                            Me.PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0).Focus()
                            Exit Sub
                        End If
                        nSQLpar1.Value = TryCast(PanelParam.ClientArea.Controls.Find(bparam.Name, True)(0), UltraWinEditors.UltraTextEditor).Value
                End Select
                sqlCommand1.Parameters.Add(nSQLpar1)
                'Setting values of parameters to the Value from UI dashboard
                Dim rparam As ReportParameter = New ReportParameter(bparam.Name, nSQLpar1.Value.ToString())
                Me.ReportViewer1.LocalReport.SetParameters(rparam)
            Next

            ' The table filled here becomes the value of the report's data source below.
            oReportHelper.GenericTableFiller(oDataTable, sqlCommand1, oCONEXSTRING_SYSADM, True)
            sqlCommand1 = Nothing

            Dim dataSources = New List(Of String)
            dataSources = oReportHelper.GetDataSourcesNames(XmlDoc)
            ReportViewer1.LocalReport.DataSources.Clear()

            Dim oDataSource As ReportDataSource
            oDataSource = New ReportDataSource()
            ' Only the first data source name from the definition receives the table; any other
            ' data set in the report gets none.
            oDataSource.Name = dataSources(0)
            oDataSource.Value = oDataTable
            ReportViewer1.LocalReport.DataSources.Add(oDataSource)

            ReportViewer1.ZoomMode = ZoomMode.PageWidth
            ReportViewer1.ShowContextMenu = True
            ReportViewer1.RefreshReport()
        Catch ex As Exception

            MsgBox("There was an error while creating the report." + vbNewLine + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one 25 pixel row docked to the top of PanelParam: an optional 175 wide label at x 3 and
    ''' the editor at x 184 with width 236, so the row ends at 420.
    ''' </summary>
    Private Sub CreateContainerPanel(ByVal LabelText As String, ByVal AddLabel As Boolean, ByVal oControl As System.Windows.Forms.Control)
        'this funktion is just to create a panel to save the controls of the filters
        Try
            Dim panel As New Infragistics.Win.Misc.UltraPanel

            panel.Dock = DockStyle.Top
            panel.Location = New Point(0, 0)
            panel.Size = New Size(420, 25)

            ' Boolean rows pass False because the check editor already shows the prompt as its own
            ' text.
            If AddLabel = True Then

                Dim lbl As New Label
                lbl.AutoSize = False
                lbl.Location = New Point(3, 1)
                lbl.Size = New Size(175, 18)
                Me.InboxControlStyler1.SetStyleSettings(lbl, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
                lbl.TabIndex = 1
                lbl.Text = LabelText
                lbl.TextAlign = ContentAlignment.BottomRight
                panel.ClientArea.Controls.Add(lbl)
            End If


            oControl.Location = New Point(184, 0)
            oControl.Size = New Size(236, 21)
            oControl.TabIndex = 2

            panel.ClientArea.Controls.Add(oControl)
            PanelParam.ClientArea.Controls.Add(panel)
        Catch ex As Exception
            MsgBox("Error while adding filters " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Reruns the selected report with the values now in the editors.
    ''' </summary>
    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Me.RunReport2015()
    End Sub

    ''' <summary>
    ''' Saves the report currently loaded in the viewer to a file chosen by the user, then opens it.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        Try
            If IsNothing(Me.CMBO_REPORTS.Value) Then
                MsgBox("Please select a report from the list and try again...", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim oExport As New BMSreport
            'Sharing code
            Dim lrp = Me.ReportViewer1.LocalReport
            ' The same option value serves as the file extension and picks the export format; only
            ' "pdf" and "xls" map to a format.
            Dim type As String = Me.OP_ExportAs.Value
            Dim nameReport As String = Me.CMBO_REPORTS.Text
            Dim oDialog As New System.Windows.Forms.SaveFileDialog
            oDialog.Filter = "All Files|*.*"
            oDialog.FilterIndex = 1
            oDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' The default name is the shown report name with characters replaced, e.g. "Q1:
            ' Sales/2.x" with pdf becomes "Q1  Sales_2_x.pdf".
            oDialog.FileName = nameReport.Replace(":", " ").Replace("/", "_").Replace(".", "_") + "." + type
            oDialog.AddExtension = True

            If (oDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                Select Case Me.OP_ExportAs.Value
                    Case "pdf"
                        oExport.Export(lrp, BMSreport.rptFormat.pdf, oDialog.FileName)
                    Case "xls"
                        oExport.Export(lrp, BMSreport.rptFormat.Excel, oDialog.FileName)
                End Select
                ' Opens the saved file with the program the system associates with its extension.
                System.Diagnostics.Process.Start(oDialog.FileName)
            End If

        Catch ex As Exception
            MsgBox("Error while sharing report" + vbNewLine + ex.Message)
        End Try

    End Sub
End Class
