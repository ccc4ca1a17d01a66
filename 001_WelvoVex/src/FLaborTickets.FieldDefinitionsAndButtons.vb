' Handles chart messages, grid field definitions and the toolbar buttons of the labor tickets
' form. Captions and tooltips for band 0 of DGV_LABOR_ANALYSIS round-trip through the
' DGV_LT_FIELDS_DEF table and an XML file at oDGV_LT_FIELD_DEF_FILE_WITHPATH. Loading reads the
' file and pushes labels onto the headers, refreshing adds table rows for grid columns not yet
' described, and saving writes the table back, so a refresh followed by a save is what records new
' columns. The other handlers pick a grid or report viewer by the active tab or the button and
' pass it to export, print, layout or dashboard helpers. Each handler catches its own errors and
' shows them in a message box instead of letting them propagate.
Imports Infragistics.Win.UltraWinGrid
Imports WelvoVex.BaseConnection
Imports System.Data.SqlClient
Imports TorroRo
Imports BMScommon
Imports CydaLin
Imports Infragistics.Win
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Core.Style
Imports Infragistics.UltraChart.Resources
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Infragistics.UltraChart.Shared.Events
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Shared

Partial Public Class FLaborTickets
    Inherits System.Windows.Forms.Form

#Region "MODULE LEVEL VARIABLES"

#End Region

#Region "MODULE LEVEL CONSTANTS"

#End Region

    ''' <summary>
    ''' Runs when the chart has no usable data: the default message is replaced by a refresh prompt,
    ''' sized to fit the chart area, in a light color.
    ''' </summary>
    Private Sub CHART_SETUP_VS_RUN_InvalidDataReceived(sender As Object, e As ChartDataInvalidEventArgs) _
        Handles CHART_SETUP_VS_RUN.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Same prompt as CHART_SETUP_VS_RUN_InvalidDataReceived, so both charts look alike when they
    ''' have no data.
    ''' </summary>
    Private Sub CHART_UTIL_BY_CELL_InvalidDataReceived(sender As Object, e As ChartDataInvalidEventArgs) _
        Handles CHART_UTIL_BY_CELL.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Reloads saved field definitions and applies them to the headers of band 0. When the file is
    ''' missing, the table is still cleared and the headers keep the captions they already had. An
    ''' error raised inside the loop leaves the rows before it already applied.
    ''' </summary>
    Private Sub LOAD_DVG_LT_FIELD_DEFINITIONS()
        Try
            ' REFRESH THE DVG_LT_FIELD_LIST ACCORDING TO CURRENT GRID DISPLAY LAYOUT

            'first clear the dataset
            DsLaborTickets.DGV_LT_FIELDS_DEF.Clear()

            ' then check if the file already exists
            If My.Computer.FileSystem.FileExists(oDGV_LT_FIELD_DEF_FILE_WITHPATH) Then
                ' Because the table was cleared first, rows from earlier loads do not linger
                ' alongside the rows read from the file.
                DsLaborTickets.DGV_LT_FIELDS_DEF.ReadXml(oDGV_LT_FIELD_DEF_FILE_WITHPATH)
                'now add all the definitions and labels to the grid DGV_LABOR_ANALYSIS
                Dim oFIELD_NAME As String
                ' A file that exists but holds no rows leaves every header unchanged.
                If DsLaborTickets.DGV_LT_FIELDS_DEF.Count > 0 Then
                    ' Each FIELD_NAME should match a column key in band 0. An unknown key is
                    ' skipped, and later rows are still applied.
                    For i = 0 To DsLaborTickets.DGV_LT_FIELDS_DEF.Count - 1
                        oFIELD_NAME = DsLaborTickets.DGV_LT_FIELDS_DEF.Item(i).FIELD_NAME
                        If Not DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns.Exists(oFIELD_NAME) Then Continue For

                        ' The untyped indexer is used for the check because the typed FIELD_LABEL
                        ' property throws on DBNull. A null label keeps the current caption
                        ' instead of blanking it.
                        If Not IsDBNull(DsLaborTickets.DGV_LT_FIELDS_DEF.Item(i).Item("FIELD_LABEL")) Then
                            DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns(oFIELD_NAME).Header.Caption = DsLaborTickets.DGV_LT_FIELDS_DEF.Item(i).FIELD_LABEL
                        End If

                        ' Same null guard for the definition, which becomes the header tooltip.
                        ' For example, a row with a null label and a set definition changes only
                        ' that column's tooltip.
                        If Not IsDBNull(DsLaborTickets.DGV_LT_FIELDS_DEF.Item(i).Item("FIELD_DEFINITION")) Then
                            DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns(oFIELD_NAME).Header.ToolTipText = DsLaborTickets.DGV_LT_FIELDS_DEF.Item(i).FIELD_DEFINITION
                        End If

                    Next
                End If
            End If
            'else, do nothing.
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Brings the table up to date with the grid's band 0 columns without touching existing rows,
    ''' so labels that were already loaded or edited survive. Only keys with no row get a new one,
    ''' seeded from the column's current caption and tooltip. Rows for columns that are no longer in
    ''' the grid stay in place. Nothing is written to disk here; SAVE_DVG_LT_FIELD_DEFINITIONS does
    ''' that.
    ''' </summary>
    Private Sub REFRESH_DVG_LT_FIELD_LIST()
        Try
            ' REFRESH THE DVG_LT_FIELD_LIST ACCORDING TO CURRENT GRID DISPLAY LAYOUT
            Dim oFIELD_NAME As String
            ' FIRST add missing entries in DGV_LT_FIELDS_DEF
            Dim oDataView As DataView = New DataView(DsLaborTickets.DGV_LT_FIELDS_DEF)

            ' Columns are walked by index, so new rows follow the column order of band 0.
            For i = 0 To DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns.Count - 1
                oFIELD_NAME = DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns(i).Key
                ' The filter matches rows by name. For a column keyed ORDER_NO it reads FIELD_NAME
                ' = 'ORDER_NO', and a count of zero means no definition exists yet.
                oDataView.RowFilter = "FIELD_NAME = '" & oFIELD_NAME & "'"

                If oDataView.Count = 0 Then
                    ' NewRow builds a row with the table's schema but does not attach it. The row
                    ' becomes part of the table only when Rows.Add runs below.
                    Dim oNewDGV_LT_FIELDS_DEF = DirectCast(DsLaborTickets.DGV_LT_FIELDS_DEF.NewRow, DsLaborTickets.DGV_LT_FIELDS_DEFRow)
                    oNewDGV_LT_FIELDS_DEF.FIELD_NAME = oFIELD_NAME

                    oNewDGV_LT_FIELDS_DEF.FIELD_LABEL = _
                        DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns(i).Header.Caption

                    If Not IsDBNull(DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0) _
                                        .Columns(i).Header.ToolTipText) Then
                        oNewDGV_LT_FIELDS_DEF.FIELD_DEFINITION = _
                            DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns(i).Header.ToolTipText


                        ' The row is attached only inside the tooltip check, so a column reaches
                        ' the table only when that check passes.
                        DsLaborTickets.DGV_LT_FIELDS_DEF.Rows.Add(oNewDGV_LT_FIELDS_DEF)
                    End If

                End If
            Next
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole table, including rows added by REFRESH_DVG_LT_FIELD_LIST, to the definition
    ''' file. The parent folder is created first because WriteXml does not create missing
    ''' directories. An existing file is replaced by the table's current contents.
    ''' </summary>
    Private Sub SAVE_DVG_LT_FIELD_DEFINITIONS()
        '' STORE THE DVG_LT_FIELD_LIST TO File 
        Try
            If Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(oDGV_LT_FIELD_DEF_FILE_WITHPATH)) Then
                My.Computer.FileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(oDGV_LT_FIELD_DEF_FILE_WITHPATH))
            End If

            DsLaborTickets.DGV_LT_FIELDS_DEF.WriteXml(oDGV_LT_FIELD_DEF_FILE_WITHPATH)

        Catch Ex As Exception

            MsgBox(Ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the three summary labels from the grid. The keys SUM_LT_TOT_HOURS_WORKED and
    ''' SUM_TOT_ACT_COST must match summaries defined on the grid, and any failure in these lookups
    ''' is shown in a message box.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()
        Try
            ' N formats with group separators and two decimals in the current culture. For
            ' example, 1234.5 becomes 1,234.50 in an English culture.
            Lbl_HOURS_WORKED_SUMMARY.Text = _
                "Tot Hours Worked: " & String.Format("{0:N}", DGV_LABOR_ANALYSIS.Rows.SummaryValues("SUM_LT_TOT_HOURS_WORKED").Value)

            ' C applies the current culture's currency format. For example, 98765.4 becomes
            ' $98,765.40 in US English.
            Lbl_TOT_LABOR_COST.Text = _
                "Total Labor $: " & String.Format("{0:C}", DGV_LABOR_ANALYSIS.Rows.SummaryValues("SUM_TOT_ACT_COST").Value)

            ' FilteredInNonGroupByRowCount counts the rows that pass the column filters and are
            ' not group-by rows, so the total follows the active filters.
            Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Text =
                "Total rows: " & DGV_LABOR_ANALYSIS.Rows.FilteredInNonGroupByRowCount

            ' Forces an immediate repaint so the new count shows even while the UI thread stays
            ' busy.
            Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Refresh()

        Catch ex As Exception
            MsgBox("Error while updating totals " & ControlChars.NewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Data is reloaded before the charts so the charts draw from the refreshed data.
    ''' </summary>
    Private Sub Btn_Refresh_Click(sender As Object, e As EventArgs) Handles Btn_Refresh.Click
        REFRESH_DATA()
        REFRESH_CHARTS()
    End Sub

    Private Sub Btn_Refresh_Chart_Click(sender As Object, e As EventArgs)
        REFRESH_CHARTS()
    End Sub

    ''' <summary>
    ''' Chooses the grid by the selected tab's key, and tabs with any other key export nothing. The
    ''' keys must match the tab keys on TAB_CONTROL exactly.
    ''' </summary>
    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        Dim oTabString = TAB_CONTROL.SelectedTab.Key
        Select Case oTabString
            Case "Labor Analysis"
                TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_LABOR_ANALYSIS, "", False, False)
                Return
            Case "Utilization by Department"
                TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_UTILIZATION_BY_DPT, "", False, False)
                Return
        End Select
    End Sub

    ''' <summary>
    ''' The chosen grid is stored in the shared PUBLIC_GENERIC_DGV before the preview, so code that
    ''' reads that field later sees the grid printed last. Other tab keys do nothing.
    ''' </summary>
    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click

        Try
            Dim oTabString = TAB_CONTROL.SelectedTab.Key
            Select Case oTabString
                Case "Labor Analysis"
                    PUBLIC_GENERIC_DGV = DGV_LABOR_ANALYSIS
                    PUBLIC_GENERIC_DGV.PrintPreview()
                Case "Utilization by Department"
                    PUBLIC_GENERIC_DGV = DGV_UTILIZATION_BY_DPT
                    PUBLIC_GENERIC_DGV.PrintPreview()

            End Select

        Catch ex As Exception
            MsgBox("Error while preparing for printing" & vbNewLine &
                       ex.Message)
        End Try


    End Sub

    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)
        Try
            System.Diagnostics.Process.Start("https://portal.example/requests/addrequest")

        Catch ex As Exception

        End Try
    End Sub

    '-----------------Export to PDF---------------------------------'
    Private Sub Btn_PDF_Click(sender As Object, e As EventArgs) Handles Btn_PDF.Click

        ' Exports the ReportViewer1 report to a file the user names, then opens it. The report
        ' title depends on CHK_BY_EMPL and is also the suggested file name.
        Try
            ' A. SET NAME OF THE REPORT
            If CHK_BY_EMPL.Checked Then
                ReportViewer1.LocalReport.DisplayName = "Efficiency by Dpt by Empl"
            Else
                ReportViewer1.LocalReport.DisplayName = "Efficiency by Dpt"
            End If

            ' B. USE A SAVE FILE DIALOG BOX TO SELECT PATH, NAME AND TYPE OF FILE
            Dim strNameAndTypeOfFile As String = ".pdf"
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Save As"
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.InitialDirectory = _
                    Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            ' Builds a two-entry filter. With .pdf it reads .pdf (*.pdf)|*.pdf|All files(*.*)|*.*,
            ' which is display text and pattern pairs separated by bars.
            saveFileDialog1.Filter = _
                    Convert.ToString(strNameAndTypeOfFile & _
                    " (*" & strNameAndTypeOfFile & ")|*" & _
                    strNameAndTypeOfFile & "|All files(*.*)|*.*")

            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.FileName = ReportViewer1.LocalReport.DisplayName

            ' Cancelling the save dialog ends the handler with nothing exported.
            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then

                ' The rendering extension is picked by its position, index 3, in the list that the
                ' local report returns, and ExportDialog receives the chosen file name. The file
                ' is opened with the shell's default program only when this dialog also returns
                ' OK.
                If ReportViewer1.ExportDialog(ReportViewer1.LocalReport.ListRenderingExtensions()(3), "", saveFileDialog1.FileName) = DialogResult.OK Then

                    ' OPEN THE FILE
                    System.Diagnostics.Process.Start(saveFileDialog1.FileName)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while exporting to PDF" & vbNewLine &
                       ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Btn_PDF_Click on ReportViewer1, except that the filter uses .xls and the
    ''' extension comes from index 0 of the list.
    ''' </summary>
    Private Sub Btn_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Excel.Click

        Try

            ' A. SET NAME OF THE REPORT
            If CHK_BY_EMPL.Checked Then
                ReportViewer1.LocalReport.DisplayName = "Efficiency by Dpt by Empl"
            Else
                ReportViewer1.LocalReport.DisplayName = "Efficiency by Dpt"
            End If

            ' B. USE A SAVE FILE DIALOG BOX TO SELECT PATH, NAME AND TYPE OF FILE
            Dim strNameAndTypeOfFile As String = ".xls"
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Save As"
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.InitialDirectory = _
                    Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            saveFileDialog1.Filter = _
                    Convert.ToString(strNameAndTypeOfFile & _
                    " (*" & strNameAndTypeOfFile & ")|*" & _
                    strNameAndTypeOfFile & "|All files(*.*)|*.*")

            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.FileName = ReportViewer1.LocalReport.DisplayName

            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then

                ' C. EXPORT TO EXCEL

                If ReportViewer1.ExportDialog(ReportViewer1.LocalReport.ListRenderingExtensions()(0), "", saveFileDialog1.FileName) = DialogResult.OK Then

                    ' D. OPEN THE FILE
                    System.Diagnostics.Process.Start(saveFileDialog1.FileName)
                End If

            End If

        Catch ex As Exception
            MsgBox("Error while exporting to Excel" & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Same export flow on ReportViewer2, whose title also follows CHK_BY_EMPL; the rendering
    ''' extension is index 3.
    ''' </summary>
    Private Sub Btn_PDF2_Click(sender As Object, e As EventArgs) Handles Btn_PDF2.Click

        Try
            ' A. SET NAME OF THE REPORT
            If CHK_BY_EMPL.Checked Then
                ReportViewer2.LocalReport.DisplayName = "Indirect Labor Analysis by Department and  Employee"
            Else
                ReportViewer2.LocalReport.DisplayName = "Indirect Labor Analysis by Department"
            End If

            ' B. USE A SAVE FILE DIALOG BOX TO SELECT PATH, NAME AND TYPE OF FILE
            Dim strNameAndTypeOfFile As String = ".pdf"
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Save As"
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.InitialDirectory = _
                    Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            saveFileDialog1.Filter = _
                    Convert.ToString(strNameAndTypeOfFile & _
                    " (*" & strNameAndTypeOfFile & ")|*" & _
                    strNameAndTypeOfFile & "|All files(*.*)|*.*")

            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.FileName = ReportViewer2.LocalReport.DisplayName

            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then

                If ReportViewer2.ExportDialog(ReportViewer2.LocalReport.ListRenderingExtensions()(3), "", saveFileDialog1.FileName) = DialogResult.OK Then

                    ' OPEN THE FILE
                    System.Diagnostics.Process.Start(saveFileDialog1.FileName)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while exporting to PDF" & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    ''' <summary>
    ''' ReportViewer2 export with the .xls filter and rendering extension index 0.
    ''' </summary>
    Private Sub Btn_Excel2_Click(sender As Object, e As EventArgs) Handles Btn_Excel2.Click

        Try

            ' A. SET NAME OF THE REPORT
            If CHK_BY_EMPL.Checked Then
                ReportViewer2.LocalReport.DisplayName = "Indirect Labor Analysis by Department and  Employee"
            Else
                ReportViewer2.LocalReport.DisplayName = "Indirect Labor Analysis by Department"
            End If

            ' B. USE A SAVE FILE DIALOG BOX TO SELECT PATH, NAME AND TYPE OF FILE
            Dim strNameAndTypeOfFile As String = ".xls"
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Save As"
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.InitialDirectory = _
                    Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            saveFileDialog1.Filter = _
                    Convert.ToString(strNameAndTypeOfFile & _
                    " (*" & strNameAndTypeOfFile & ")|*" & _
                    strNameAndTypeOfFile & "|All files(*.*)|*.*")

            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.FileName = ReportViewer2.LocalReport.DisplayName

            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then

                ' C. EXPORT TO EXCEL

                If ReportViewer2.ExportDialog(ReportViewer2.LocalReport.ListRenderingExtensions()(0), "", saveFileDialog1.FileName) = DialogResult.OK Then

                    ' D. OPEN THE FILE
                    System.Diagnostics.Process.Start(saveFileDialog1.FileName)
                End If

            End If

        Catch ex As Exception
            MsgBox("Error while exporting to Excel" & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Exports reportViewerEmployee with a fixed title that does not depend on CHK_BY_EMPL; the
    ''' rendering extension is index 3.
    ''' </summary>
    Private Sub buttonPDFEmployeeReport_Click(sender As Object, e As EventArgs) Handles buttonPDFEmployeeReport.Click

        Try
            ' A. SET NAME OF THE REPORT

            reportViewerEmployee.LocalReport.DisplayName = "Employee Summary Report"


            ' B. USE A SAVE FILE DIALOG BOX TO SELECT PATH, NAME AND TYPE OF FILE
            Dim strNameAndTypeOfFile As String = ".pdf"
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Save As"
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.InitialDirectory = _
                    Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            saveFileDialog1.Filter = _
                    Convert.ToString(strNameAndTypeOfFile & _
                    " (*" & strNameAndTypeOfFile & ")|*" & _
                    strNameAndTypeOfFile & "|All files(*.*)|*.*")

            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.FileName = reportViewerEmployee.LocalReport.DisplayName

            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then

                If reportViewerEmployee.ExportDialog(reportViewerEmployee.LocalReport.ListRenderingExtensions()(3), "", saveFileDialog1.FileName) = DialogResult.OK Then

                    ' OPEN THE FILE
                    System.Diagnostics.Process.Start(saveFileDialog1.FileName)
                End If
            End If


        Catch ex As Exception
            MsgBox("Error while exporting to PDF Emplyee Report" & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Fixed-title export of reportViewerEmployee with the .xls filter and extension index 0.
    ''' </summary>
    Private Sub buttonExcelEmployeeReport_Click(sender As Object, e As EventArgs) _
        Handles buttonExcelEmployeeReport.Click

        Try

            ' A. SET NAME OF THE REPORT
            reportViewerEmployee.LocalReport.DisplayName = "Employee Summary Report"

            ' B. USE A SAVE FILE DIALOG BOX TO SELECT PATH, NAME AND TYPE OF FILE
            Dim strNameAndTypeOfFile As String = ".xls"
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Save As"
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.InitialDirectory = _
                    Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            saveFileDialog1.Filter = _
                    Convert.ToString(strNameAndTypeOfFile & _
                    " (*" & strNameAndTypeOfFile & ")|*" & _
                    strNameAndTypeOfFile & "|All files(*.*)|*.*")

            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.FileName = reportViewerEmployee.LocalReport.DisplayName

            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then

                ' C. EXPORT TO EXCEL

                If reportViewerEmployee.ExportDialog(reportViewerEmployee.LocalReport.ListRenderingExtensions()(0), "", saveFileDialog1.FileName) = DialogResult.OK Then

                    ' D. OPEN THE FILE
                    System.Diagnostics.Process.Start(saveFileDialog1.FileName)
                End If

            End If

        Catch ex As Exception
            MsgBox("Error while exporting to Excel" & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Opens FSmartViewsCommon modally in save mode with the labor grid. oLOAD_or_SAVE and oDGV are
    ''' set before ShowDialog because the dialog runs at once. Only the Labor Analysis tab is
    ''' handled. The tab here is read from ActiveTab, while export and print use SelectedTab.
    ''' </summary>
    Private Sub Btn_Save_Layout_Click(sender As Object, e As EventArgs) Handles Btn_Save_Layout.Click
        ' SAVE layout for current Grid
        Try
            Dim oTabString = TAB_CONTROL.ActiveTab.Key
            Select Case oTabString
                Case "Labor Analysis"
                    Dim oForm As New FSmartViewsCommon
                    With oForm
                        .oLOAD_or_SAVE = "Save"
                        .oDGV = DGV_LABOR_ANALYSIS
                        .ShowDialog()
                    End With
                Case Else

            End Select

        Catch ex As Exception
            MsgBox("Error while saving Smart View ..." & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors Btn_Save_Layout_Click in Load mode. The Utilization by Department tab has an empty
    ''' case and does nothing.
    ''' </summary>
    Private Sub Btn_Load_Layout_Click(sender As Object, e As EventArgs) Handles Btn_Load_Layout.Click
        ' LAOD layout for current Grid
        Try
            Dim oTabString = TAB_CONTROL.ActiveTab.Key
            Select Case oTabString
                Case "Labor Analysis"
                    Dim oForm As New FSmartViewsCommon
                    With oForm
                        .oLOAD_or_SAVE = "Load"
                        .oDGV = DGV_LABOR_ANALYSIS
                        .ShowDialog()
                    End With

                Case "Utilization by Department"

                Case Else

            End Select

        Catch ex As Exception
            MsgBox("Error while saving smart view ..." & vbNewLine &
                       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Adds entries for new grid columns to the table. A later save click is needed to store them
    ''' in the file.
    ''' </summary>
    Private Sub Btn_Refresh_Field_List_Click(sender As Object, e As EventArgs) _
        Handles Btn_Refresh_Field_List.Click
        REFRESH_DVG_LT_FIELD_LIST()
    End Sub

    Private Sub BtnSaveFieldDef_Click(sender As Object, e As EventArgs) Handles BtnSaveFieldDef.Click
        SAVE_DVG_LT_FIELD_DEFINITIONS()
    End Sub

    ''' <summary>
    ''' Exports EFF_BY_DPT_BY_EMPL whichever tab is selected.
    ''' </summary>
    Private Sub Btn_export_SmallGrid_Click(sender As Object, e As EventArgs) Handles Btn_export_SmallGrid.Click
        TorroRo.InfraWinHelper.ExcelExporterCommon(EFF_BY_DPT_BY_EMPL, "", False, False)
    End Sub

    ''' <summary>
    ''' True makes the collapse recursive, so child rows at every level close too.
    ''' </summary>
    Private Sub Btn_Collapse_Click(sender As Object, e As EventArgs) Handles Btn_Collapse.Click
        DGV_LABOR_ANALYSIS.Rows.CollapseAll(True)
    End Sub

    ''' <summary>
    ''' Recursive, like Btn_Collapse_Click.
    ''' </summary>
    Private Sub Btn_Expand_Click(sender As Object, e As EventArgs) Handles Btn_Expand.Click
        DGV_LABOR_ANALYSIS.Rows.ExpandAll(True)
    End Sub

    ''' <summary>
    ''' Passes the labor grid to the shared dashboard helper, with Nothing as the second argument.
    ''' </summary>
    Private Sub BtnChatIt_Click(sender As Object, e As EventArgs) Handles BtnChatIt.Click
        InfraWinHelper.CreateQuickDashboardFromUltraGrid_Common(DGV_LABOR_ANALYSIS, Nothing)
    End Sub

    ''' <summary>
    ''' Loops over every band, not only band 0, so filters on child bands are cleared as well.
    ''' </summary>
    Private Sub BtnClearFilters_Click(sender As Object, e As EventArgs) Handles BtnClearFilters.Click
        Try
            For i = 0 To DGV_LABOR_ANALYSIS.DisplayLayout.Bands.Count - 1
                DGV_LABOR_ANALYSIS.DisplayLayout.Bands(i).ColumnFilters.ClearAllFilters()
            Next

        Catch Ex As Exception
            MsgBox("Error while removing filters" & vbNewLine &
                       Ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
