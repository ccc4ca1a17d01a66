' Lists report templates from a folder, runs the SQL query stored inside the chosen template
' against the chosen database, shows the rows in a grid, and previews and prints one label at a
' time in a local report viewer. After the form is shown, STARTING builds the connection string,
' loads the template list, calls ChangeReport and picks the barcode symbology. ChangeReport reads
' the template's query into oQueryFromReport, points the viewer at the file and resets dt.
' PopulateDt then fills dt with all matching rows for the grid. Activating a row stores its
' LABEL_UNIQUE_ID in ReportFilter, and RefreshReportForActiveGridRow runs the query again for that
' row, adds a generated barcode image and binds the result to the report.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml
Imports Humanizer

Public Class FLabels
    ''' <summary>
    ''' Must be set before the form is shown, because STARTING lists this folder; a folder that does
    ''' not exist leaves the template combo empty and shows no message.
    ''' </summary>
    Public Property oPathToLabelTemplatesFolder As String
    Private Property oCompletePathToReportFile As String
    ''' <summary>
    ''' Shared grid data: ChangeReport replaces it with an empty table, PopulateDt fills it and
    ''' binds it to the grid. It stays Nothing until a template file is first found.
    ''' </summary>
    Private Property dt As DataTable
    ''' <summary>
    ''' Text of the first CommandText element in the template; both PopulateDt and
    ''' RefreshReportForActiveGridRow run it.
    ''' </summary>
    Private Property oQueryFromReport As String
    ''' <summary>
    ''' LABEL_UNIQUE_ID of the active grid row, passed to the report as its LabelFilter parameter.
    ''' </summary>
    Private Property ReportFilter As String = ""
    Private oCSTRING_SYSADM As String = ""
    ''' <summary>
    ''' Stays False until Shown, so STARTING and ChangeReport return at once for ValueChanged events
    ''' raised while Load is still filling controls.
    ''' </summary>
    Private oAllControlsLoaded As Boolean = False
    Private Sub FLabels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ReportViewer1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Local
            ReportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.FullPage
            ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            ReportViewer1.ShowContextMenu = True

            ' Printer names are listed in the order PrinterSettings returns them, and
            ' Btn_Print_Click uses the combo text as the printer name.
            For index = 0 To PrinterSettings.InstalledPrinters.Count - 1
                CMBO_PRINTERS.Items.Add(PrinterSettings.InstalledPrinters.Item(index))
            Next

            WindowState = FormWindowState.Maximized

            'Fill type of barcode choices
            For Each BarCodeType As Object In [Enum].GetValues(GetType(Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType))
                ' The boxed enum value itself is stored, so CmboBarcodeType.Value can be assigned
                ' straight to SfBarcode1.Symbology in CmboBarcodeType_ValueChanged.
                CmboBarcodeType.Items.Add(BarCodeType)
            Next

        Catch ex As Exception
            MsgBox("Error while opening Label Generator " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub FLabels_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The flag is set before STARTING so that its guard, and the guard in ChangeReport, let
        ' the first real load through.
        oAllControlsLoaded = True
        STARTING()
    End Sub

    Private Sub FLabels_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.Save()
    End Sub

    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        ' A new database needs a new connection string and a fresh template load, and STARTING
        ' rebuilds both.
        STARTING()
    End Sub

    Private Sub ComboLabelReportName_ValueChanged(sender As Object, e As EventArgs) Handles ComboLabelReportName.ValueChanged

        Try
            'Change report and associate change of database
            ChangeReport()

        Catch ex As Exception
            MsgBox("Error while changing report type " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub CmboBarcodeType_ValueChanged(sender As Object, e As EventArgs) Handles CmboBarcodeType.ValueChanged
        ' DataMatrix gets its own settings (XDimension 8, ASCII encoding, automatic size) before
        ' the symbology changes. For any other type, SymbologySettings keeps whatever was assigned
        ' last.
        If CmboBarcodeType.Value.ToString = "DataMatrix" Then
            ' Set barcode related properties.
            Dim setting As Syncfusion.Windows.Forms.Barcode.DataMatrixSetting = New Syncfusion.Windows.Forms.Barcode.DataMatrixSetting()
            setting.XDimension = 8
            setting.Encoding = Syncfusion.Windows.Forms.Barcode.DataMatrixEncoding.ASCII
            setting.Size = Syncfusion.Windows.Forms.Barcode.DataMatrixSize.Auto
            SfBarcode1.SymbologySettings = setting
        End If
        SfBarcode1.Symbology = CmboBarcodeType.Value
    End Sub

    Private Sub DGV_LABELS_GENERATOR_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_LABELS_GENERATOR.AfterRowActivate
        Try
            ' Group-by rows carry no LABEL_UNIQUE_ID cell, so they are skipped.
            If DGV_LABELS_GENERATOR.ActiveRow.IsGroupByRow Then Exit Sub

            'Picks label and refreshes preview for that tag and location
            'Get active row and selected row from gridview
            ReportFilter = DGV_LABELS_GENERATOR.ActiveRow.Cells("LABEL_UNIQUE_ID").Value
            ' ReportFilter is stored first because RefreshReportForActiveGridRow reads it rather
            ' than the grid for the query parameter. A grid without a LABEL_UNIQUE_ID column
            ' throws and ends in the message below.
            RefreshReportForActiveGridRow()


        Catch ex As Exception
            MsgBox("Error while selecting label to print " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LABELS_GENERATOR_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_LABELS_GENERATOR.AfterRowFilterChanged
        ' Keeps the row count label in step with the grid's filter.
        UpdateGridRowCountLabelAction_Parts()
    End Sub

    Private Sub TB_DOC_ID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_DOC_ID.KeyPress
        ' Character 13 is Enter, which runs the search; Handled stops the key from being processed
        ' further. Leaving the box also searches, so Enter followed by Tab runs the query twice.
        If Asc(e.KeyChar) = 13 Then
            PopulateDt()
            e.Handled = True
        End If
    End Sub

    Private Sub TB_DOC_ID_Leave(sender As Object, e As EventArgs) Handles TB_DOC_ID.Leave
        PopulateDt()
    End Sub

    Private Sub CheckShowExtraColumns_CheckedChanged(sender As Object, e As EventArgs) Handles CheckShowExtraColumns.CheckedChanged
        ShowHideExtraColumns()
    End Sub

    Private Sub STARTING()

        ' This returns before Shown, so no connection or template work happens while controls are
        ' still being filled.
        If Not oAllControlsLoaded Then Exit Sub
        'Assign database
        Text = "Labels Generator \ " & CMBO_DATABASES.Text
        ' The selected combo text becomes the catalog, with oSERVER_NAME and oSYSADM_PSW filling
        ' the rest. Every query reads this string, so a database change only takes effect through
        ' STARTING.
        oCSTRING_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20"

        ReportViewer1.Clear()
        TB_DOC_ID.Clear()


        ' ChangeReport runs right after, so the query, report path and grid always match the newly
        ' chosen database, whatever events the combo raised while it was refilled.
        GetAllIdentificationReports()

        'Set ReportViewer path
        ChangeReport()

        ' The comparison ignores case: "code128b" gives Code128B, and any name not listed, for
        ' example "EAN13", falls back to QRBarcode.
        Select Case oBARCODE_TYPE.ToUpper
            Case UCase("Code39")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code39
            Case UCase("Code39Extended")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code39Extended
            Case UCase("Code11")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code11
            Case UCase("Codabar")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Codabar
            Case UCase("Code32")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code32
            Case UCase("Code93")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code93
            Case UCase("Code93Extended")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code93Extended
            Case UCase("Code128A")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code128A
            Case UCase("Code128B")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code128B
            Case UCase("Code128C")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.Code128C
            ' Uses the same DataMatrix settings as CmboBarcodeType_ValueChanged; change both
            ' together.
            Case UCase("DataMatrix")
                ' Set barcode related properties.
                Dim setting As Syncfusion.Windows.Forms.Barcode.DataMatrixSetting = New Syncfusion.Windows.Forms.Barcode.DataMatrixSetting()
                setting.XDimension = 8
                setting.Encoding = Syncfusion.Windows.Forms.Barcode.DataMatrixEncoding.ASCII
                setting.Size = Syncfusion.Windows.Forms.Barcode.DataMatrixSize.Auto
                SfBarcode1.SymbologySettings = setting
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.DataMatrix
            Case UCase("QRBarcode")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.QRBarcode
            Case UCase("UpcBarcode")
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.UpcBarcode
            Case Else
                SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.QRBarcode
        End Select
        ' Shows the symbology actually in effect, so a fallback appears as "QRBarcode".
        LblBarcodeType.Text = SfBarcode1.Symbology.ToString

    End Sub

    Private Sub GetAllIdentificationReports()
        Dim fi As FileInfo

        Try
            'Empty list if populated
            ComboLabelReportName.Items.Clear()

            If My.Computer.FileSystem.DirectoryExists(oPathToLabelTemplatesFolder) Then
                'Look in Labels folder in SSRS for reports
                'Fill up combo with all reports and assign path
                Dim dirInfo As New DirectoryInfo(oPathToLabelTemplatesFolder)
                ' Only files directly in the folder are checked, with any extension, and a name
                ' passes if it contains LABEL in any case. The item value is the full path, and
                ' the display text is the humanized name, for example "ShippingLabel.rdlc" becomes
                ' "Shipping label".
                For Each fi In dirInfo.GetFiles()
                    If fi.Name.ToUpper.Contains("LABEL") Then
                        ComboLabelReportName.Items.Add(fi.FullName, Path.GetFileNameWithoutExtension(fi.FullName).Humanize())
                    End If
                Next
                ' This message appears only when the folder exists but no file matched.
                If ComboLabelReportName.Items.Count = 0 Then
                    MsgBox("There are no valid report templates." & vbNewLine & "A valid template must contain the word 'label' in the name.", MsgBoxStyle.Information, "TORSATRA365")
                Else
                    ' The first template is selected by default and its path is recorded right
                    ' away, so the path label is filled before ChangeReport runs.
                    ComboLabelReportName.SelectedIndex = 0
                    oCompletePathToReportFile = ComboLabelReportName.Value
                    LblPathToReportFile.Text = oCompletePathToReportFile
                End If
            End If

        Catch ex As Exception
            MsgBox("Error while getting list of Identification labels " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub UpdateGridRowCountLabelAction_Parts()
        Lbl_Tot_row_number_DGVs.Text = "Total rows: " & DGV_LABELS_GENERATOR.Rows.FilteredInNonGroupByRowCount
    End Sub

    Private Sub ChangeReport()
        Try
            ' This returns before Shown, so template changes made while the form loads do nothing.
            If Not oAllControlsLoaded Then Exit Sub

            'Clear report and text box with doc id filter
            ReportViewer1.Clear()
            TB_DOC_ID.Clear()

            'Get complete path to report file
            oCompletePathToReportFile = ComboLabelReportName.Value

            'Clear data grid view
            If Not IsNothing(dt) Then
                ' Clears the old rows rather than the table itself, so the grid empties before the
                ' new template loads and the count label shows 0.
                dt.Clear()
                UpdateGridRowCountLabelAction_Parts()
            End If

            ' Stops when nothing is selected or the file is gone; the old query and report path
            ' then stay in place.
            If Not File.Exists(oCompletePathToReportFile) Then Exit Sub

            'Get DataSet from selected report, right now is not working with multiple datasets
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(oCompletePathToReportFile)

            ' The template is read as plain XML, and only the first CommandText is used, so a
            ' template with several datasets runs only its first query. A template without one
            ' throws on the next line and ends in the message below.
            Dim nodes As XmlNodeList = doc.GetElementsByTagName("CommandText")

            'Deduce query from report
            oQueryFromReport = nodes.Item(0).InnerText.ToString

            LblPathToReportFile.Text = oCompletePathToReportFile

            'Assign path to ReportViewer object
            ReportViewer1.LocalReport.ReportPath = oCompletePathToReportFile

            ' Resets page settings so that the preview, printing and BtnReadPageSettings use the
            ' page size of the new report.
            ReportViewer1.ResetPageSettings()

            'Populate label filter field if it exists in the report
            If ReportViewer1.LocalReport.GetParameters.Count > 0 Then
                ' The prompt of the first report parameter becomes the filter caption; with no
                ' parameters, the caption keeps its previous text.
                LBL_FILTER.Text = ReportViewer1.LocalReport.GetParameters.Item(0).Prompt
            End If

            ' A fresh table means the columns of the previous template's query do not carry over
            ' into the next fill.
            dt = New DataTable()

            'If this checkbox is checked, autopopulate dt and datagridview, else they wont show anything
            If ChkAutoRefresh.Checked Then PopulateDt()


        Catch ex As Exception
            MsgBox("Error while changing report " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub PopulateDt()
        ' Run query from report and Fill DataGridView with result
        Try
            Dim _DocIdFromFilter As String

            'Variable
            If String.IsNullOrWhiteSpace(TB_DOC_ID.Text) Then
                ' An empty box becomes "%" and other text is wrapped, so "123" becomes "%123%". A
                ' query that compares the parameter with LIKE then matches every row, or the rows
                ' containing 123.
                _DocIdFromFilter = "%"
            Else
                _DocIdFromFilter = "%" & TB_DOC_ID.Text & "%"
            End If

            'Database command with CommandText as query from report
            Dim oCommand = New SqlCommand With {
                .CommandText = oQueryFromReport
                }

            'Parameter according to report
            For Each param In ReportViewer1.LocalReport.GetParameters()
                ' Every report parameter gets the same filter value, whatever its name.
                Dim oParam As New SqlParameter
                oParam.ParameterName = param.Name
                oCommand.Parameters.AddWithValue(param.Name, _DocIdFromFilter)
            Next


            'Fill DataTable from Database object
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(dt, oCommand, oCSTRING_SYSADM, True)
            DGV_LABELS_GENERATOR.DataSource = dt

            ' Applied again after rebinding, so the extra columns of the new data follow the
            ' checkbox.
            ShowHideExtraColumns()

            ' The row count updater is passed as a callback so the shared grid formatting can
            ' refresh the count.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_LABELS_GENERATOR, True, AddressOf UpdateGridRowCountLabelAction_Parts)

            UpdateGridRowCountLabelAction_Parts()

        Catch ex As Exception
            MsgBox("Error while gathering data " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub ShowHideExtraColumns()
        'Hide extra columns
        If DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns.Exists("BARCODE_IMAGE") Then
            ' Each of these columns is hidden unless the checkbox is checked. The Exists checks
            ' are needed because which columns appear depends on the template's query.
            DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns("BARCODE_IMAGE").Hidden = Not CheckShowExtraColumns.Checked
        End If
        If DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns.Exists("DATA_FOR_GENERATING_BARCODE_IMAGE") Then
            DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns("DATA_FOR_GENERATING_BARCODE_IMAGE").Hidden = Not CheckShowExtraColumns.Checked
        End If
        If DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns.Exists("LABEL_UNIQUE_ID") Then
            DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns("LABEL_UNIQUE_ID").Hidden = Not CheckShowExtraColumns.Checked
        End If
    End Sub

    Private Sub RefreshReportForActiveGridRow()

        ' Run query from report according to active row and populate report
        Try
            Dim dataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
            ' This name has to match the dataset name inside the template for the report to find
            ' its data.
            dataSource.Name = "DataSet1"

            ' The connection is not opened here, because SqlDataAdapter.Fill opens a closed
            ' connection and closes it again after filling.
            Dim conn As SqlConnection = New SqlConnection()
            conn.ConnectionString = oCSTRING_SYSADM

            Dim cmd As SqlCommand = New SqlCommand(oQueryFromReport, conn)

            For Each param In ReportViewer1.LocalReport.GetParameters()
                ' Only a parameter named exactly LabelFilter is given the row id, both as the SQL
                ' parameter and as the report parameter. Any other parameter the query uses is
                ' left unset here.
                If param.Name = "LabelFilter" Then
                    cmd.Parameters.AddWithValue(param.Name, ReportFilter)
                    Dim filter As New Microsoft.Reporting.WinForms.ReportParameter(param.Name, ReportFilter.ToString)
                    ReportViewer1.LocalReport.SetParameters(filter)
                End If
            Next
            cmd.CommandTimeout = 3000000

            Dim da As New SqlDataAdapter With {
                .SelectCommand = cmd
            }
            Dim inf_DS As New DataSet("Result")
            da.Fill(inf_DS)
            da.Dispose()
            cmd.Dispose()
            conn.Close()
            conn = Nothing


            ' The barcode text comes from the active grid row, not from the freshly queried data.
            If DGV_LABELS_GENERATOR.DisplayLayout.Bands(0).Columns.Exists("DATA_FOR_GENERATING_BARCODE_IMAGE") Then
                'Barcode image related
                Dim data As String = DGV_LABELS_GENERATOR.ActiveRow.Cells("DATA_FOR_GENERATING_BARCODE_IMAGE").Value                'The data which should be barcoded
                SfBarcode1.Text = data

                Dim imageBytes As Byte()
                ' The rendered barcode is saved as PNG bytes so it can be stored in a data column.
                Using img As System.Drawing.Image = SfBarcode1.ToImage(), imageStream As New MemoryStream()
                    img.Save(imageStream, Drawing.Imaging.ImageFormat.Png)
                    imageBytes = imageStream.ToArray()
                End Using

                ' Any BARCODE_IMAGE column returned by the query is replaced with a byte array
                ' column, which a report image can bind to.
                If inf_DS.Tables(0).Columns.Contains("BARCODE_IMAGE") Then
                    inf_DS.Tables(0).Columns.Remove("BARCODE_IMAGE")
                End If

                Dim table_for_barcode_image_column As New DataColumn()
                table_for_barcode_image_column.ColumnName = "BARCODE_IMAGE"
                table_for_barcode_image_column.DataType = Type.GetType("System.Byte[]")

                inf_DS.Tables(0).Columns.Add(table_for_barcode_image_column)

                ' Only the first row receives the image. If the query returned no rows, this
                ' throws and ends in the message below.
                inf_DS.Tables(0)(0)("BARCODE_IMAGE") = imageBytes
            End If
            ' Old sources are cleared first so the report has only one DataSet1 source.
            ReportViewer1.LocalReport.DataSources.Clear()

            dataSource.Value = inf_DS.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(dataSource)

            ReportViewer1.RefreshReport()

        Catch ex As Exception
            MsgBox("There was an error while creating the report." & ex.Message)
        End Try
    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click
        PopulateDt()
    End Sub

    Private Sub Btn_Print_Click(sender As Object, e As EventArgs) Handles Btn_Print.Click

        Try
            'Print selected tag
            'Select printer
            Dim printSets As New PrinterSettings
            ' The text is converted implicitly to the numeric Copies value; non-numeric text
            ' throws and ends in the message below.
            printSets.Copies = TB_NUMBER_OF_COPIES.Text
            printSets.PrinterName = CMBO_PRINTERS.Text
            'Print
            ReportViewer1.PrintDialog(printSets)
        Catch ex As Exception
            MsgBox("Error while printing label " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles LblClose.Click
        Close()
    End Sub

    Private Sub BtnReadPageSettings_Click(sender As Object, e As EventArgs) Handles BtnReadPageSettings.Click

        ' Settings are reset first so that the values shown belong to the current report; each
        ' comma-separated field of ToString is put on its own line.
        ReportViewer1.ResetPageSettings()
        Dim x As PageSettings = ReportViewer1.GetPageSettings
        MsgBox("Page Settings:" & vbNewLine & x.ToString.Replace(", ", vbNewLine).Replace("[", "").Replace("]", ""), MsgBoxStyle.Information, "TORSATRA365")
    End Sub

End Class
