' Lists receivable invoices in an Infragistics grid and previews the active row as a report
' rendered through TorsatraSsrsHelper from its RDL file. Load restores the saved grid layout,
' splitter height and report zoom, and FormClosing saves them back. Changing any filter (date,
' site, invoice ID, date-range mode) empties Ds.RECEIVABLE. Rows come back only through
' Step_1_RefreshDocumentList, which Enter in the date or invoice ID box or the refresh button
' runs. Flagged rows go to Step_3_ProcessAllFlaggedDocuments, and the active row alone goes to
' Step_6_ExecuteActionsOnSingleDocId_Part_B. The oRESET_GRID_LAYOUTS_INV flag carries a layout
' reset from one opening of the form to the next.
Imports ZENDEVIK.Ds
Imports BmsSsrsHelperCs
Imports Microsoft.Reporting.WinForms
Imports Infragistics.Win.UltraWinGrid
Partial Public Class F_01_Invoices
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    '''''''''''''''''''''''''''''''''''''''''' LAUNCH FORM CONTROLS - do not change ''''''''
    Private Sub FInvoices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All setup shares one Try, so an exception skips the remaining steps and only shows a
        ' message; the form still opens.
        Try
            oChiv.TE("Open Invoicing")
            oTorsatraSsrsHelper = New TorsatraSsrsHelper
            ' All four table adapters get the same configured connection string before anything
            ' fills them.
            PACKLISTS_FOR_REFERTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            CUST_ORDER_FOR_REFERTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            Aux_for_Emails652TableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            Aux_for_EmailsTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql

            ' The date filter starts at today; setting it raises ValueChanged, which runs
            ' ClearData through ValuesChanged.
            oDATE_FILTER.Value = Now

            ' The reset flag is used once: it skips loading the saved layout for this opening and
            ' is cleared, so the default layout shows now and gets saved on close.
            If oRESET_GRID_LAYOUTS_INV Then
                oRESET_GRID_LAYOUTS_INV = False
            Else
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(DGV_RECEIVABLE)
            End If
            ' Applies the same visibility rule as CHK_PRINT_HARD_COPIES_CheckedChanged to the
            ' state the form opens with.
            LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
            TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
            ' The top panel height comes from the Y of a stored point; Activated later caps it at
            ' 90% of the form height.
            TopPanel.Height = My.Settings.INV_SPLITTER_LOC.Y

            CHK_MERGE_PDF_FILES.Visible = CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked

            ' With constraints off, filling the dataset does not throw on constraint violations.
            Me.Ds.EnforceConstraints = False
            ' A large VisiblePosition moves the Flag column to the end, after any restored layout
            ' is applied.
            DGV_RECEIVABLE.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100


            ReportViewer1.ZoomMode = My.Settings.ReportZoomMode
            ' The percent value matters only in Percent mode, and FormClosing saves it only in
            ' that mode.
            If My.Settings.ReportZoomMode = ZoomMode.Percent Then
                ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent
            End If
            ReportViewer1.ShowContextMenu = True

            ReportViewer1.LocalReport.EnableHyperlinks = True

            PopulateComboSites(CMBO_SITE, LabelSite, DGV_RECEIVABLE)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RECEIVABLE, True, AddressOf UpdateGridRowCountLabelAction)

            AdditionalFormatGridPaperless(DGV_RECEIVABLE)


            ' The keep-open checkbox shows only when the setting is currently off and SMTP is not
            ' used instead of Outlook.
            ChkKeepEmailsOpenForFinalVerification.Visible = Not (AppSettings.InvoiceSettings.KeepEmailsOpen)
            If AppSettings.InvoiceSettings.UseSmtpInsteadOfOutlook Then ChkKeepEmailsOpenForFinalVerification.Visible = False
        Catch ex As Exception
            MsgBox("Error while opening Invoices module. " & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub
    Private Sub FInvoices_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Example: with a form height of 800 and a panel height of 760, 760 is above 720, so the
        ' panel shrinks to 720.
        If TopPanel.Height > 0.9 * Me.Height Then
            TopPanel.Height = 0.9 * Me.Height
        End If
        Me.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TorroRo.InfraWinHelperExtensions.TorsatraAddMagicToDgv(DGV_RECEIVABLE, LBL_TOT_ROWS_DGV)
    End Sub
    Private Sub FInvoices_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The layout is saved on every close, including the close made by the reset checkbox.
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(DGV_RECEIVABLE)
        My.Settings.ReportZoomMode = ReportViewer1.ZoomMode
        If ReportViewer1.ZoomMode = ZoomMode.Percent Then
            My.Settings.ReportZoomPercent = ReportViewer1.ZoomPercent
        End If
        My.Settings.Save()
    End Sub
    Private Sub DGV_RECEIVABLE_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_RECEIVABLE.AfterRowActivate

        ''''''''''''''''''''''''  INITIALIZE YOUR LOCAL VARIABLES ''''''''''''''''''''''''''''''''''
        Try
            ' Group-by rows carry no invoice cells, so nothing is previewed for them.
            If DGV_RECEIVABLE.ActiveRow.IsGroupByRow Then Exit Sub
            Dim oCUSTOMER_ID, oREFERENCE_ID, oYear, oMonth, oDay, oDATE_FOR_SERVER_FILES, opdf_subfolder As String
            Dim oDT_T_SUGGESTED_DATE_FOR_SERVER_FILES As Date

            oCUSTOMER_ID = DGV_RECEIVABLE.ActiveRow.Cells("CUSTOMER_ID").Value
            oDT_T_SUGGESTED_DATE_FOR_SERVER_FILES = DGV_RECEIVABLE.ActiveRow.Cells("INVOICE_DATE").Value
            oREFERENCE_ID = DGV_RECEIVABLE.ActiveRow.Cells("INVOICE_ID").Value

            opdf_subfolder = ""
            opdf_subfolder = DGV_RECEIVABLE.ActiveRow.Cells("RdlSubfolder").Value.ToString
            Dim oRdlFilePath As String
            oRdlFilePath = DGV_RECEIVABLE.ActiveRow.Cells("RdlFileCompletePath").Value.ToString

            ' Example: an invoice date of 5 March 2024 gives "2024-03-05" after the month and day
            ' are padded to two digits.
            oYear = oDT_T_SUGGESTED_DATE_FOR_SERVER_FILES.Year
            oMonth = oDT_T_SUGGESTED_DATE_FOR_SERVER_FILES.Month.ToString.PadLeft(2, "0")
            oDay = oDT_T_SUGGESTED_DATE_FOR_SERVER_FILES.Day.ToString.PadLeft(2, "0")
            '0000 - 00 - 00
            oDATE_FOR_SERVER_FILES = oYear & "-" & oMonth & "-" & oDay

            ' The folder path shown here is what a click on TB_PDF_FOLDER_HYPERLINK opens.
            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.InvoiceSettings, oCUSTOMER_ID, oDATE_FOR_SERVER_FILES, "CustOrVendName", "BankAccount")


            ' The report path is built from the row's own RDL path and subfolder. It is then
            ' rendered into the viewer with the invoice ID passed as the reference.
            oREPORT_PATH_AND_NAME = GetRdlCompletePath2024(oRdlFilePath, opdf_subfolder, AppSettings.InvoiceSettings)
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oREFERENCE_ID, "", "", "", "", "", False, "", False, False, "")

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub
    Private Sub DGV_RECEIVABLE_DoubleClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles DGV_RECEIVABLE.DoubleClickCell
        Try
            ' Double-clicking a Printed_by_QUASATOR cell turns Y (any case) into R, and any other
            ' value is left alone. AcceptChanges keeps the edit from staying a pending change.
            If e.Cell.Column.Key = "Printed_by_QUASATOR" Then
                If e.Cell.Value.ToString.ToUpper = "Y" Then
                    e.Cell.Value = "R"
                    Ds.RECEIVABLE.AcceptChanges()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try
            ' Focus moves to the label first, so the text box is not left active after the click.
            LabelHyperlink.Focus()
            ' The path is checked first, so a missing folder gives an information message instead
            ' of an exception from Process.Start.
            If Not My.Computer.FileSystem.DirectoryExists(TB_PDF_FOLDER_HYPERLINK.Text) Then
                MsgBox("The selected document cannot be found..." & vbCrLf & TB_PDF_FOLDER_HYPERLINK.Text, vbInformation, "BMS365")
                Exit Sub
            End If
            System.Diagnostics.Process.Start(TB_PDF_FOLDER_HYPERLINK.Text)
        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    Private Sub DGV_RECEIVABLE_AfterSortChange(sender As Object, e As BandEventArgs) Handles DGV_RECEIVABLE.AfterSortChange

        'Clear any existing background color 
        Dim oColumn As UltraGridColumn
        Dim oSortDirection As String
        ' Every column in band 0 is recolored. Columns sorted ascending or descending get their
        ' own tint, and all others go back to transparent, which removes the highlight from
        ' columns no longer sorted.
        For Each oColumn In DGV_RECEIVABLE.DisplayLayout.Bands(0).Columns
            oSortDirection = oColumn.SortIndicator.ToString
            Select Case oSortDirection
                Case "Ascending"
                    oColumn.CellAppearance.BackColor = Color.FromArgb(216, 240, 255)
                Case "Descending"
                    oColumn.CellAppearance.BackColor = Color.FromArgb(216, 220, 255)
                Case Else
                    oColumn.CellAppearance.BackColor = Color.Transparent
            End Select
        Next oColumn

        'Write names of sorted by columns in TOP LABEL
        If DGV_RECEIVABLE.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then

            Dim oSortedByLabel As String
            oSortedByLabel = "Sorted by: "
            ' Each sorted column adds its caption and direction, for example "Sorted by: Customer
            ' - Ascending" for one column.
            For Each oCOL As UltraGridColumn In DGV_RECEIVABLE.DisplayLayout.Bands(0).SortedColumns
                oSortedByLabel &= oCOL.Header.Caption & " - " & oCOL.SortIndicator.ToString
            Next

            LblSortedBy.Text = oSortedByLabel
        Else
            LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        End If
    End Sub

    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If CHKB_RESET_GRID_LAYOUT.Checked Then
            ' The flag is read by the next Load; the form closes at once so that reopening it
            ' applies the default layout.
            oRESET_GRID_LAYOUTS_INV = True
            MsgBox("Please re-open the form to see the default columns layouts", vbInformation, "BMS365")
            Me.Close()
        End If
    End Sub

    Private Sub CHK_PRINT_HARD_COPIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_HARD_COPIES.CheckedChanged
        LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
        TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
    End Sub

    Private Sub ChkKeepEmailsOpenForFinalVerification_CheckedChanged(sender As Object, e As EventArgs) Handles ChkKeepEmailsOpenForFinalVerification.CheckedChanged
        ' Writes straight into the shared invoice settings, so later email actions in the same
        ' session see the new value.
        AppSettings.InvoiceSettings.KeepEmailsOpen = ChkKeepEmailsOpenForFinalVerification.Checked
    End Sub

    Private Sub oDATE_FILTER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles oDATE_FILTER.KeyPress
        ' Character 13 is Enter. Marking the key handled stops the control from processing it
        ' further.
        If Asc(e.KeyChar) = 13 Then
            Step_1_RefreshDocumentList()
            e.Handled = True
        End If
    End Sub
    Private Sub TB_INVOICE_ID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_INVOICE_ID.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Step_1_RefreshDocumentList()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Any filter change empties the loaded rows, so the grid never shows rows from older filter
    ''' values until the list is refreshed.
    ''' </summary>
    Private Sub ValuesChanged(sender As Object, e As EventArgs) _
        Handles oDATE_FILTER.ValueChanged, CMBO_SITE.ValueChanged, TB_INVOICE_ID.TextChanged, TB_INVOICE_ID.ValueChanged
        ClearData()
    End Sub

    Private Sub CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.CheckedChanged
        CHK_MERGE_PDF_FILES.Visible = CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked
    End Sub
    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            If CHK_SELECT_ALL_FILTERED.Checked Then
                ' Checking flags only the rows that pass the current filter, while unchecking
                ' clears the flag on all non-group rows, including filtered-out ones.
                Dim rowArray() As UltraGridRow = Me.DGV_RECEIVABLE.Rows.GetFilteredInNonGroupByRows
                For I As Integer = 0 To rowArray.Length - 1
                    rowArray(I).Cells("Flag").Value = True
                Next
            Else
                Dim eachrow As UltraGridRow
                For Each eachrow In DGV_RECEIVABLE.Rows.GetAllNonGroupByRows
                    eachrow.Cells("Flag").Value = False
                Next
            End If

            ' Commits the flag edits so they do not stay as pending row changes.
            Ds.RECEIVABLE.AcceptChanges()
        Catch ex As Exception
            MsgBox("Error while selecting rows... " & vbCrLf & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub
    Private Sub ChkDateRangeInv_CheckedChanged(sender As Object, e As System.EventArgs) Handles ChkDateRangeInv.CheckedChanged
        ' Switching the date mode invalidates loaded rows the same way as the other filters. The
        ' caption is then updated through AdjustDatesRange.
        ClearData()
        If ChkDateRangeInv.Checked Then
            ChkDateRangeInv.Appearance.ForeColor = Color.DarkGreen
        Else
            ChkDateRangeInv.Appearance.ForeColor = Color.DarkOrchid
        End If

        AdjustDatesRange()
    End Sub

    Private Sub F_01_Invoices_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The picture box stays centered horizontally; for a form width of 1200 its left edge
        ' lands at 556.
        Me.PictureBox1.Location = New Point(Me.Width / 2 - 44, 5)
    End Sub
    Private Sub DGV_RECEIVABLE_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_RECEIVABLE.AfterRowFilterChanged
        ' The row count and totals depend on which rows pass the filter, so both are recomputed
        ' after each filter change.
        UpdateGridRowCountLabelAction()
        HideTotalsIfMoreThanOneCurrency(DGV_RECEIVABLE)
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        TorroRo.InfraWinHelperExtensions.TorsatraGetDgvRowCount(DGV_RECEIVABLE, LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
        ' With no visible rows left, the preview is cleared so it does not show an invoice that is
        ' no longer listed.
        If DGV_RECEIVABLE.Rows.FilteredInNonGroupByRowCount = 0 Then ReportViewer1.Clear()
    End Sub
    Private Sub ClearData()
        ' Refreshing the label after clearing also clears the report viewer, because the visible
        ' row count is now zero.
        Ds.RECEIVABLE.Clear()
        UpdateGridRowCountLabelAction()
    End Sub

    ''' <summary>
    ''' The caption tells which date comparison Step 1 applies: the day itself when checked, the
    ''' day and later otherwise.
    ''' </summary>
    Private Sub AdjustDatesRange()
        If ChkDateRangeInv.Checked Then
            ChkDateRangeInv.Text = "Invoice Date (=):"
        Else
            ChkDateRangeInv.Text = "Invoice Date (= or later than):"
        End If
    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        ' Nothing is processed when no rows pass the current filter.
        If DGV_RECEIVABLE.Rows.FilteredInNonGroupByRowCount = 0 Then Exit Sub
        Step_3_ProcessAllFlaggedDocuments()
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        Try
            ' Exports the grid as currently laid out and filtered; failures are reported, not
            ' thrown.
            TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_RECEIVABLE, "", False, False)
        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub BtnCreateAndCopyPDF_Click(sender As Object, e As EventArgs) Handles BtnCreateAndCopyPDF.Click
        If Not IsNothing(DGV_RECEIVABLE.ActiveRow) Then
            ' Only the active row's invoice ID is passed, so this works without any rows being
            ' flagged.
            Step_6_ExecuteActionsOnSingleDocId_Part_B(DGV_RECEIVABLE.ActiveRow.Cells("INVOICE_ID").Value.ToString, True, False)
        End If
    End Sub

    Private Sub LBL_appStylistRuntime_DoubleClick(sender As Object, e As EventArgs) Handles LBL_appStylistRuntime.DoubleClick
        AppStylistRuntime1.ShowRuntimeApplicationStylingEditor(Me, "Application Stylist")
    End Sub
End Class
