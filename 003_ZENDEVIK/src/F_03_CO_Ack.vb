' Drives the customer order acknowledgement screen. It shows a grid of customer orders, filtered
' by status check boxes, site, customer and date, next to a report viewer that renders the
' acknowledgement for whichever row becomes active. A filter change empties Ds.CUSTOMER_ORDERS
' instead of re-querying, so the list is reloaded only through Step_1_RefreshDocumentList, reached
' from the refresh button or Enter in the date or document-id boxes. Activating a row builds a
' dated PDF folder path for the hyperlink box and picks a report definition, preferring the row's
' RdlSubfolder, then hands it to the SSRS helper created at load. Grid layout and report zoom are
' restored on load and saved on closing through My.MySettings.
Imports VelviDex.Settings
Imports BMScommon
Imports TorroRo
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Microsoft.Reporting.WinForms
Imports SynoNo

Partial Public Class F_03_CO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    Friend WithEvents LblSortedBy As Label
    Friend WithEvents BtnCreateAndCopyPDF As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As Label
    Friend WithEvents TB_DOC_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor

    ''' <summary>
    ''' Full path of the report definition chosen at the last row activation; it is rebuilt on every
    ''' activation, so it never carries over between rows.
    ''' </summary>
    Private oREPORT_PATH_AND_NAME As String
    Private oTorsatraSsrsHelper As TorsatraSsrsHelper

    ''' <summary>
    ''' The SSRS helper is created here, before any row can be activated and rendered. If a step
    ''' throws, the remaining steps are skipped, the message is shown and the form still opens.
    ''' </summary>
    Private Sub F_03_CO_Ack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' With constraint checking off, filling single tables such as CUSTOMER does not throw
            ' when key or relation constraints are not satisfied by the partially loaded dataset.
            Ds.EnforceConstraints = False
            oChiv.TE("Open Customer Ord Ack")
            oTorsatraSsrsHelper = New TorsatraSsrsHelper
            CHK_RELEASED.Checked = True
            Aux_for_Emails652TableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            Aux_for_EmailsTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            oDATE_FILTER.Value = Now
            GetCustomerList(Ds.CUSTOMER)
            ' The reset flag is consumed once. One open skips the saved layout and clears the
            ' flag, so later opens load saved layouts again.
            If oRESET_GRID_LAYOUTS_CO Then 'Force reset grid layouts when this value is true
                oRESET_GRID_LAYOUTS_CO = False
            Else
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(DGV_CUSTOMER_ORDERS)
            End If
            ' These lines mirror the CheckedChanged handler, because that handler only runs when
            ' the box changes after load.
            LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
            TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
            ' Only the Y part of the saved splitter point is used, as the top panel's height.
            TopPanel.Height = My.MySettings.Default.CO_SPLITTER_LOC.Y
            ' A visible position of 100 places Flag after every column with a lower position.
            DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100
            ReportViewer1.ZoomMode = My.MySettings.Default.ReportZoomMode
            ' ZoomPercent is only applied in Percent mode; closing follows the same rule when
            ' saving.
            If My.MySettings.Default.ReportZoomMode = ZoomMode.Percent Then
                ReportViewer1.ZoomPercent = My.MySettings.Default.ReportZoomPercent
            End If
            ReportViewer1.ShowContextMenu = True
            ReportViewer1.LocalReport.EnableHyperlinks = True

            PopulateComboSites(CMBO_SITE, LabelSite, DGV_CUSTOMER_ORDERS)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_CUSTOMER_ORDERS, True, AddressOf Me.UpdateGridRowCountLabelAction)
            AdditionalFormatGridPaperless(DGV_CUSTOMER_ORDERS)
            DGV_CUSTOMER_ORDERS.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.SortMulti '20241106 - Do not allow to re-arrange columns positions via drag and drop (too much risk of errors, i.e. when merging columns)
        Catch ex As Exception
            MsgBox("Error while opening CO module" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub F_03_CO_Ack_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Keeps the top panel below 90% of the form so the viewer stays visible. With a form
        ' height of 800, a 760 panel exceeds 720 and is cut to 720.
        If TopPanel.Height > 0.9 * Height Then
            TopPanel.Height = CInt(0.9 * Height)
        End If
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DGV_CUSTOMER_ORDERS.TorsatraAddMagicToDgv(LBL_TOT_ROWS_DGV)
    End Sub

    ''' <summary>
    ''' Layout and zoom are saved on every close, including the close forced by the reset check box.
    ''' </summary>
    Private Sub F_03_CO_Ack_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(DGV_CUSTOMER_ORDERS)
        My.MySettings.Default.ReportZoomMode = ReportViewer1.ZoomMode
        If ReportViewer1.ZoomMode = ZoomMode.Percent Then
            My.MySettings.Default.ReportZoomPercent = ReportViewer1.ZoomPercent
        End If
        My.MySettings.Default.Save()
    End Sub

    Private Sub DGV_CUSTOMER_ORDERS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_CUSTOMER_ORDERS.AfterRowActivate
        Try
            ' Group-by rows carry no order cells, so activating one leaves the current preview
            ' unchanged.
            If DGV_CUSTOMER_ORDERS.ActiveRow.IsGroupByRow Then Exit Sub
            Dim oCustomerId As String
            Dim dtmDimDate As Date
            Dim strCoId, strYear, strMonth, strDay, strPdfPath As String
            Dim strRdlSubfolder As String = ""

            ' Cell values are converted implicitly. A DBNull in CUSTOMER_ID, ORDER_DATE or CO_ID
            ' fails the conversion and ends in the Catch, while RdlSubfolder uses ToString, so
            ' DBNull gives an empty string and the default report.
            oCustomerId = DGV_CUSTOMER_ORDERS.ActiveRow.Cells("CUSTOMER_ID").Value
            dtmDimDate = DGV_CUSTOMER_ORDERS.ActiveRow.Cells("ORDER_DATE").Value
            strCoId = DGV_CUSTOMER_ORDERS.ActiveRow.Cells("CO_ID").Value
            strRdlSubfolder = DGV_CUSTOMER_ORDERS.ActiveRow.Cells("RdlSubfolder").Value.ToString
            strYear = dtmDimDate.Year
            strMonth = dtmDimDate.Month.ToString.PadLeft(2, "0")
            strDay = dtmDimDate.Day.ToString.PadLeft(2, "0")
            ' Builds the date folder name with zero-padded parts. An order dated 5 March 2024
            ' gives "2024-03-05".
            strPdfPath = strYear & "-" & strMonth & "-" & strDay

            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.CoAckSettings, oCustomerId, strPdfPath,
                                                               "CustOrVendName", "BankAccount")

            ' The report in RdlFilesFolder\<RdlSubfolder>\ is used only when the subfolder is
            ' named and the file exists there. Otherwise the report with the same name in
            ' RdlFilesFolder itself is used.
            If (Not String.IsNullOrEmpty(strRdlSubfolder)) AndAlso My.Computer.FileSystem.FileExists(BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & strRdlSubfolder & "\" & AppSettings.CoAckSettings.ReportName) Then
                oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & strRdlSubfolder & "\" & AppSettings.CoAckSettings.ReportName
            Else
                oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.CoAckSettings.ReportName
            End If

            ' Only the order id is passed as data to the render. Every other argument is empty or
            ' False.
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, strCoId, "", "", "", "", "", False, "", False, False, "")

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(sender As Object, e As MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try
            LabelHyperlink.Focus()
            ' The hyperlink text is a folder path, so existence is checked as a directory.
            ' Process.Start then opens that folder through the shell.
            If Not My.Computer.FileSystem.DirectoryExists(TB_PDF_FOLDER_HYPERLINK.Text) Then
                MsgBox("The selected document cannot be found..." & vbNewLine & TB_PDF_FOLDER_HYPERLINK.Text, MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            Process.Start(TB_PDF_FOLDER_HYPERLINK.Text)
        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Every filter change drops the loaded orders instead of reloading them. Clearing the table
    ''' also clears the viewer, because the filtered row count becomes zero.
    ''' </summary>
    Private Sub ValuesChanged(sender As Object, e As EventArgs) Handles _
        CHK_RELEASED.CheckedChanged, CHK_CLOSED_CANCELLED.CheckedChanged, CHK_ON_HOLD.CheckedChanged,
        CHK_FIRMED.CheckedChanged, CMBO_SITE.ValueChanged, oDATE_FILTER.ValueChanged,
        CMBO_CUSTOMER.ValueChanged
        ClearData()
    End Sub

    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If CHKB_RESET_GRID_LAYOUT.Checked Then
            ' Sets the shared flag the next load consumes, then closes this form so the default
            ' layout can appear on reopening.
            oRESET_GRID_LAYOUTS_CO = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If
    End Sub

    Private Sub CHK_ALL_CUSTOMERS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ALL_CUSTOMERS.CheckedChanged
        ClearData()
        ' With all customers checked, the customer combo is disabled so a single-customer choice
        ' cannot conflict with it.
        CMBO_CUSTOMER.Enabled = Not CHK_ALL_CUSTOMERS.Checked
    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            If CHK_SELECT_ALL_FILTERED.Checked Then
                ' Only rows that pass the grid filter are flagged, and group-by rows are left out.
                ' Unchecking clears every non-group-by row, whether filtered in or not.
                Dim oListOfRows() = DGV_CUSTOMER_ORDERS.Rows.GetFilteredInNonGroupByRows
                For Each row In oListOfRows
                    row.Cells("Flag").Value = True
                Next
            Else
                For Each row In DGV_CUSTOMER_ORDERS.Rows.GetAllNonGroupByRows
                    row.Cells("Flag").Value = False
                Next
            End If
            ' Marks the flag edits as unchanged rows, so the dataset does not report them as
            ' pending modifications. Any error in this handler is swallowed silently.
            Ds.CUSTOMER_ORDERS.AcceptChanges()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CHK_PRINT_HARD_COPIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_HARD_COPIES.CheckedChanged
        LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
        TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
    End Sub

    Private Sub oDATE_FILTER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles oDATE_FILTER.KeyPress
        ' Key code 13 is Enter. Setting Handled stops the control from processing the key further
        ' after the refresh.
        If Asc(e.KeyChar) = 13 Then
            Step_1_RefreshDocumentList()
            e.Handled = True
        End If
    End Sub

    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)
        Try
            System.Diagnostics.Process.Start("https://feedback.example/requests/addrequest")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.CheckedChanged
        ' The merge-PDF option is offered only when e-mails are consolidated per customer.
        CHK_MERGE_PDF_FILES.Visible = CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked
    End Sub

    Private Sub TB_DOC_ID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_DOC_ID.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Step_1_RefreshDocumentList()
            e.Handled = True
        End If
    End Sub

    Private Sub F_03_CO_Ack_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the picture box near the horizontal centre. A form 1000 wide puts it at x = 456, 5
        ' pixels from the top.
        PictureBox1.Location = New Point(Me.Width / 2 - 44, 5)
    End Sub

    Private Sub DGV_CUSTOMER_ORDERS_AfterSortChange(sender As Object, e As BandEventArgs) Handles DGV_CUSTOMER_ORDERS.AfterSortChange
        'Highlight sorted column
        Dim co As UltraGridColumn
        For Each co In DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).Columns
            ' Matches on the SortIndicator enum names, giving ascending and descending columns
            ' different shades and clearing the shade from unsorted columns.
            Select Case co.SortIndicator.ToString()
                Case "Ascending"
                    co.CellAppearance.BackColor = Color.FromArgb(216, 240, 255)
                Case "Descending"
                    co.CellAppearance.BackColor = Color.FromArgb(216, 220, 255)
                Case Else
                    co.CellAppearance.BackColor = Color.Transparent
            End Select
        Next

        'Display sort order on screen
        If DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
            Dim oLblText As String = "Sorted by: "
            ' Appends one caption and direction for each sorted column, in sort order.
            For Each col As UltraGridColumn In DGV_CUSTOMER_ORDERS.DisplayLayout.Bands(0).SortedColumns
                oLblText = oLblText & col.Header.Caption & " - " & col.SortIndicator.ToString
            Next
            LblSortedBy.Text = oLblText
        Else
            LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        End If
    End Sub

    Private Sub DGV_CUSTOMER_ORDERS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) _
        Handles DGV_CUSTOMER_ORDERS.AfterRowFilterChanged
        ' A filter change refreshes the count label, which also clears the viewer when no rows
        ' remain, and re-checks whether the totals can be shown.
        UpdateGridRowCountLabelAction()
        HideTotalsIfMoreThanOneCurrency(DGV_CUSTOMER_ORDERS)
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        DGV_CUSTOMER_ORDERS.TorsatraGetDgvRowCount(LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
        ' Clearing the viewer on zero visible rows stops it from still showing an order that is no
        ' longer in the grid.
        If DGV_CUSTOMER_ORDERS.Rows.FilteredInNonGroupByRowCount = 0 Then
            ReportViewer1.Clear()
        End If
    End Sub

    Private Sub ClearData()
        ' Empties the order table, then refreshes the count, which also clears the preview.
        Ds.CUSTOMER_ORDERS.Clear()
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        Step_3_ProcessAllFlaggedDocuments()
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        Try
            TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_CUSTOMER_ORDERS, "", False, False)
        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnCreateAndCopyPDF_Click(sender As Object, e As EventArgs) Handles BtnCreateAndCopyPDF.Click
        ' Does nothing without an active row. Otherwise the order's CO_ID is passed as text, with
        ' True and False as the two option flags.
        If Not IsNothing(DGV_CUSTOMER_ORDERS.ActiveRow) Then
            Step_6_ExecuteActionsOnSingleDocId_Part_B(DGV_CUSTOMER_ORDERS.ActiveRow.Cells("CO_ID").Value.ToString, True, False)
        End If
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Opens the chosen file with its associated program once the dialog confirms the
        ' selection.
        System.Diagnostics.Process.Start(OpenFileDialog1.FileName)
    End Sub
End Class
