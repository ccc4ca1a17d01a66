' Handles the events of the purchase order acknowledgement form. Load restores grid layouts,
' report zoom and filter defaults, and FormClosing saves them back. Activating a row in either
' grid builds an output folder path into the hyperlink box and renders a report into the embedded
' viewer. Most filter controls funnel into ClearData. The summary-by-vendor checkbox switches
' between the PO view and the vendor summary view. oRESET_GRID_LAYOUTS_PO is set by the reset
' checkbox and read once by the next Load, and oREPORT_PATH_AND_NAME is set just before each
' render.
Imports System.ComponentModel
Imports ZENDEVIK.TORSATRA_Enums
Imports ZENDEVIK.Module1
Imports BMScommon
Imports TorroRo
Imports TorroRo.InfraWinHelperExtensions
Imports VelviDex.Settings
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Reporting.WinForms

Partial Public Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    ''' <summary>
    ''' Both row-activate handlers render into this viewer, and its zoom mode and percent are stored
    ''' in My.Settings between sessions by Load and FormClosing.
    ''' </summary>
    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer

    ''' <summary>
    ''' The SSRS helper is created before anything else because both row-activate handlers call it.
    ''' Any exception stops the remaining setup steps and shows one message, so a failure early on
    ''' leaves later controls unconfigured.
    ''' </summary>
    Private Sub F_04_PO_Ack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open PO Ack")

            oTorsatraSsrsHelper = New TorsatraSsrsHelper

            CHK_RELEASED.Checked = True

            ' A pending reset is used up here: the flag is cleared and the saved layouts are
            ' skipped, so the designer layout shows. FormClosing then saves that layout, and later
            ' opens load it as usual.
            If oRESET_GRID_LAYOUTS_PO = True Then
                oRESET_GRID_LAYOUTS_PO = False
            Else
                InfraWinHelper.LoadGridLayoutCommon(DGV_PURCHASE_ORDERS)
                InfraWinHelper.LoadGridLayoutCommon(DGV_VENDOR_SUMMARY)
            End If

            oDATE_FILTER_START.Value = Today
            oDATE_FILTER_END.Value = Today

            LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
            TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked

            TopPanel.Height = My.Settings.PO_SPLITTER_LOC.Y

            ' This runs after any saved layout is loaded, so a high VisiblePosition pushes the
            ' Flag column behind the other columns no matter what the saved layout held.
            DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100
            DGV_VENDOR_SUMMARY.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100

            ReportViewer1.ZoomMode = My.Settings.ReportZoomMode
            ' ZoomPercent is restored only for Percent mode, matching FormClosing, which stores it
            ' only in that mode.
            If My.Settings.ReportZoomMode = ZoomMode.Percent Then ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent

            ' Without module 11 the vendor summary mode is forced off and locked, so only the PO
            ' view can be used.
            If MODULE_11_ACTIVE = False Then
                CHK_SUMMARY_BY_VENDOR.Checked = False
                CHK_SUMMARY_BY_VENDOR.Enabled = False
            End If

            ReportViewer1.ShowContextMenu = True
            ReportViewer1.LocalReport.EnableHyperlinks = True

            AdjustDatesRange()
            GetVendorList()
            PopulateComboSites(CMBO_SITE, LabelSite, DGV_PURCHASE_ORDERS)
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_PURCHASE_ORDERS, True, AddressOf UpdateGridRowCountLabelActionPO)
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_VENDOR_SUMMARY, True, AddressOf UpdateGridRowCountLabelActionVendorSummary)

            AdditionalFormatGridPaperless(DGV_PURCHASE_ORDERS)
            AdditionalFormatGridPaperless(DGV_VENDOR_SUMMARY)

            ' This applies the same enabling rule as the summary checkbox handler. That handler
            ' does not run at load when the checkbox value does not change, because CheckedChanged
            ' fires only on a change.
            CHK_MERGE_PDF_FILES.Enabled = Not CHK_SUMMARY_BY_VENDOR.Checked
            CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Enabled = Not CHK_SUMMARY_BY_VENDOR.Checked
        Catch ex As Exception
            MsgBox("Error while opening PO module. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub F_04_PO_Ack_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Caps the top panel at 90% of the form height, so a saved splitter position cannot push
        ' the lower area out of view. For example, an 800-pixel form limits the panel to 720.
        If TopPanel.Height > 0.9 * Me.Height Then TopPanel.Height = 0.9 * Me.Height
    End Sub
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DGV_PURCHASE_ORDERS.TorsatraAddMagicToDgv(LBL_DGV_PURCHASE_ORDERS_ROWS)
        DGV_VENDOR_SUMMARY.TorsatraAddMagicToDgv(LBL_DGV_VENDOR_SUMMARY_ROWS)
        ShowPoOrVendorSummaryInfo()
    End Sub

    ''' <summary>
    ''' Grid layouts and zoom are written to settings on every close. When the mode is not Percent,
    ''' the previously stored percent is left untouched.
    ''' </summary>
    Private Sub F_04_PO_Ack_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        InfraWinHelper.SaveGridLayoutCommon(DGV_PURCHASE_ORDERS)
        InfraWinHelper.SaveGridLayoutCommon(DGV_VENDOR_SUMMARY)
        My.Settings.ReportZoomMode = ReportViewer1.ZoomMode
        If ReportViewer1.ZoomMode = ZoomMode.Percent Then My.Settings.ReportZoomPercent = ReportViewer1.ZoomPercent
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Reads the active PO row, builds a yyyy-MM-dd folder key from its order date, fills the
    ''' folder hyperlink and renders the acknowledgement report for that PO.
    ''' </summary>
    Private Sub DGV_PURCHASE_ORDERS_AfterRowActivate(sender As System.Object, e As System.EventArgs) Handles DGV_PURCHASE_ORDERS.AfterRowActivate
        Try
            ' Group-by header rows carry no data cells, so activating one does nothing.
            If DGV_PURCHASE_ORDERS.ActiveRow.IsGroupByRow = True Then Exit Sub
            Dim PO_Id As String
            Dim VendorId As String
            Dim VendorName As String = ""
            Dim OrderDate As DateTime
            Dim ReportSubfolder As String = ""

            VendorId = DGV_PURCHASE_ORDERS.ActiveRow.Cells("VENDOR_ID").Value
            VendorName = DGV_PURCHASE_ORDERS.ActiveRow.Cells("VendorName").Value
            OrderDate = DGV_PURCHASE_ORDERS.ActiveRow.Cells("ORDER_DATE").Value
            PO_Id = DGV_PURCHASE_ORDERS.ActiveRow.Cells("PO_ID").Value
            ' ToString turns a DBNull subfolder into an empty string, which sends the row to the
            ' default report below.
            ReportSubfolder = DGV_PURCHASE_ORDERS.ActiveRow.Cells("RdlSubfolder").Value.ToString

            Dim sYEAR As String = OrderDate.Year
            ' PadLeft keeps the key fixed-width: month 3 and day 7 become "03" and "07", and the
            ' key reads "yyyy-03-07".
            Dim sMONTH As String = OrderDate.Month.ToString.PadLeft(2, "0")
            Dim sDAY As String = OrderDate.Day.ToString.PadLeft(2, "0")
            Dim sTEXTBOX1 As String = sYEAR & "-" & sMONTH & "-" & sDAY

            ' The vendor name is stripped of special characters before it becomes part of a folder
            ' path.
            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.PoAckSettings, VendorId, sTEXTBOX1, StringOperations.RemoveSpecialCharacters(VendorName), "BankAccount")
            ' settore report
            If ReportSubfolder <> "" AndAlso My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & ReportSubfolder & "\" & AppSettings.PoAckSettings.ReportName) Then
                ' A per-row subfolder report is used only when the subfolder is set and the RDL
                ' file really exists there. Otherwise the report with the same name in the root
                ' RDL folder is used.
                oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & ReportSubfolder & "\" & AppSettings.PoAckSettings.ReportName
            Else
                oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.PoAckSettings.ReportName
            End If
            ' Only the PO id is passed as a report parameter, and the other text and flag
            ' arguments stay empty or False.
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, PO_Id, "", "", "", "", "", False, "", False, False, "")
        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Renders the vendor summary report for the active vendor, passing the date filter and one
    ''' status code per status checkbox. Here the folder key uses today's date, not an order date.
    ''' </summary>
    Private Sub DGV_VENDOR_SUMMARY_AfterRowActivate(sender As System.Object, e As System.EventArgs) Handles DGV_VENDOR_SUMMARY.AfterRowActivate
        Try
            If DGV_VENDOR_SUMMARY.ActiveRow.IsGroupByRow = True Then Exit Sub
            Dim VendorId As String
            Dim VendorName As String = ""
            Dim sSTATUS_RELEASED As String = "-"
            Dim sSTATUS_FIRMED As String = "-"
            Dim sSTATUS_CLOSED As String = "-"

            ' Each checked status sends its letter, and an unchecked one sends "-". For example,
            ' only Released checked gives "R", "-", "-".
            If CHK_RELEASED.Checked = True Then sSTATUS_RELEASED = "R"
            If CHK_FIRMED.Checked = True Then sSTATUS_FIRMED = "F"
            If CHK_CLOSED.Checked = True Then sSTATUS_CLOSED = "C"

            VendorId = DGV_VENDOR_SUMMARY.ActiveRow.Cells("VENDOR_ID").Value
            VendorName = DGV_VENDOR_SUMMARY.ActiveRow.Cells("NAME").Value

            Dim nDATE_FILTER_START As Date = oDATE_FILTER_START.Value
            Dim nDATE_FILTER_END As Date = oDATE_FILTER_END.Value

            Dim sYEAR As String = Now.Year
            Dim sMONTH As String = Now.Month.ToString.PadLeft(2, "0")
            Dim sDAY As String = Now.Day.ToString.PadLeft(2, "0")
            Dim sTEXTBOX1 As String = sYEAR & "-" & sMONTH & "-" & sDAY

            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.VendorSummarySettings, VendorId, sTEXTBOX1, StringOperations.RemoveSpecialCharacters(VendorName), "BankAccount")

            ' settore report
            Dim sTEXTBOX2 As String
            Dim sTEXTBOX3 As String
            oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.VendorSummarySettings.ReportName
            ' CStr formats the dates with the current culture before the date-range mode picks
            ' which of them to blank.
            sTEXTBOX2 = CStr(nDATE_FILTER_START)
            sTEXTBOX3 = CStr(nDATE_FILTER_END)

            ' Unchecked drops the start date, Checked drops the end date, and Indeterminate keeps
            ' both. So in Checked state only the start value reaches the report.
            Select Case CHK_ENABLE_DATE_RANGE.CheckState
                Case CheckState.Unchecked
                    sTEXTBOX2 = ""
                Case CheckState.Checked
                    sTEXTBOX3 = ""
                Case CheckState.Indeterminate
            End Select

            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, VendorId, sTEXTBOX2, sTEXTBOX3, sSTATUS_RELEASED, sSTATUS_FIRMED, sSTATUS_CLOSED, False, "", False, False, "")
        Catch ex As Exception
            MsgBox("Error while selecting row of vendor summary " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Tints sorted columns, light blue for ascending and a bluer tone for descending, and clears
    ''' the tint on all others. It then lists the sort columns in the label, e.g. "Sorted by: Vendor
    ''' - Ascending".
    ''' </summary>
    Private Sub DGV_PURCHASE_ORDERS_AfterSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles DGV_PURCHASE_ORDERS.AfterSortChange
        Dim oCol As UltraGridColumn
        For Each oCol In Me.DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).Columns
            ' The SortIndicator enum is compared by its name as text, so any value other than
            ' Ascending or Descending resets the column to transparent.
            Select Case oCol.SortIndicator.ToString
                Case "Ascending"
                    oCol.CellAppearance.BackColor = Color.FromArgb(216, 240, 255)
                Case "Descending"
                    oCol.CellAppearance.BackColor = Color.FromArgb(216, 220, 255)
                Case Else
                    oCol.CellAppearance.BackColor = Color.Transparent
            End Select
        Next

        If Me.DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
            Dim s As String = "Sorted by: "
            Dim column As UltraGridColumn

            For Each column In Me.DGV_PURCHASE_ORDERS.DisplayLayout.Bands(0).SortedColumns
                s = s & column.Header.Caption & " - " & column.SortIndicator.ToString
            Next column
            LblSortedBy.Text = s
        Else
            LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        End If
    End Sub


    ''' <summary>
    ''' Opens the folder shown in the hyperlink box through the shell, but only after checking that
    ''' the directory exists. If it does not, a message shows instead.
    ''' </summary>
    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(sender As Object, e As MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try
            LabelHyperlink.Focus() ' <-- workaround to "fix" the bug that persists in out infragistics version: this should be a readonly textbox that should not be editable/focusable.
            If My.Computer.FileSystem.DirectoryExists(TB_PDF_FOLDER_HYPERLINK.Text) = False Then
                MsgBox("The selected document cannot be found..." & vbCrLf & TB_PDF_FOLDER_HYPERLINK.Text, vbInformation, "TORSATRA365")
                Exit Sub
            End If
            Process.Start(TB_PDF_FOLDER_HYPERLINK.Text)
        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub TB_DOC_ID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_DOC_ID.KeyPress
        ' Character code 13 is the Enter key, so pressing Enter in the document id box refreshes
        ' the list.
        If Asc(e.KeyChar) = 13 Then
            Step_1_RefreshDocumentList()
            e.Handled = True ' Avoids a nerd "ding" sound when the 'enter' key is pressed
        End If
    End Sub
    ''' <summary>
    ''' The setting is saved first, then data is cleared and AdjustDatesRange runs for the new check
    ''' state.
    ''' </summary>
    Private Sub CHK_ENABLE_DATE_RANGE_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_ENABLE_DATE_RANGE.CheckStateChanged
        My.Settings.Save()
        ClearData()
        AdjustDatesRange()
    End Sub

    ''' <summary>
    ''' All these filter controls share this one handler, so any change to status, site, vendor,
    ''' dates or document id goes through ClearData.
    ''' </summary>
    Private Sub CHK_RELEASED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_RELEASED.CheckedChanged,
                                                                                    CHK_FIRMED.CheckedChanged,
                                                                                    CHK_CLOSED.CheckedChanged,
                                                                                    CHK_CANCELLED.CheckedChanged,
                                                                                    CMBO_SITE.ValueChanged,
                                                                                    CMBO_VENDOR.ValueChanged,
                                                                                    oDATE_FILTER_START.ValueChanged,
                                                                                    oDATE_FILTER_END.ValueChanged,
                                                                                    TB_DOC_ID.ValueChanged
        ClearData()
    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            If CHK_SELECT_ALL_FILTERED.Checked Then
                ' Selecting flags only the rows that pass the filter and are not group-by rows.
                ' Clearing takes every non-group-by row, so the filter plays no part there.
                Dim oListOfactiveRows As UltraGridRow() = DGV_PURCHASE_ORDERS.Rows.GetFilteredInNonGroupByRows
                For ii As Integer = 0 To oListOfactiveRows.Length - 1
                    oListOfactiveRows(ii).Cells("Flag").Value = True
                Next
            Else
                Dim oListOfactiveRows As UltraGridRow() = DGV_PURCHASE_ORDERS.Rows.GetAllNonGroupByRows
                For Each oRow As UltraGridRow In oListOfactiveRows
                    oRow.Cells("Flag").Value = False
                Next
            End If
            ' AcceptChanges commits the flag edits in the PO table so they do not stay as pending
            ' row changes. Any exception in this handler is swallowed without a message.
            Ds.PURCHASE_ORDERS.AcceptChanges()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Choosing all vendors disables the vendor combo, and unchecking it turns the combo back on.
    ''' </summary>
    Private Sub CHK_ALL_VENDORS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ALL_VENDORS.CheckedChanged
        ClearData()
        CMBO_VENDOR.Enabled = Not CHK_ALL_VENDORS.Checked
    End Sub

    ''' <summary>
    ''' The copies label and box are shown only while hard-copy printing is checked, the same rule
    ''' Load applies at startup.
    ''' </summary>
    Private Sub CHK_PRINT_HARD_COPIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_HARD_COPIES.CheckedChanged
        LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
        TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
    End Sub

    ''' <summary>
    ''' Opens the request page in the default browser, and any failure to start it is ignored.
    ''' </summary>
    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)
        Try
            Process.Start("https://requests.example/requests/addrequest")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Setting the flag and closing makes the next Load skip the saved layouts. This close still
    ''' runs FormClosing, which saves the current layout first.
    ''' </summary>
    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If CHKB_RESET_GRID_LAYOUT.Checked Then
            oRESET_GRID_LAYOUTS_PO = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The merge option is visible only while emails are consolidated by vendor.
    ''' </summary>
    Private Sub CHK_CONSOLIDATE_EMAILS_BY_VENDOR_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CONSOLIDATE_EMAILS_BY_VENDOR.CheckedChanged
        CHK_MERGE_PDF_FILES.Visible = CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked
    End Sub

    ''' <summary>
    ''' The merge and consolidate options are disabled while the vendor summary is active. The view
    ''' is switched before the data is cleared.
    ''' </summary>
    Private Sub CHK_SUMMARY_BY_VENDOR_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SUMMARY_BY_VENDOR.CheckedChanged
        CHK_MERGE_PDF_FILES.Enabled = Not CHK_SUMMARY_BY_VENDOR.Checked
        CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Enabled = Not CHK_SUMMARY_BY_VENDOR.Checked
        ShowPoOrVendorSummaryInfo()
        ClearData()
    End Sub

    Private Sub F_04_PO_Ack_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' For example, a form 1000 pixels wide places the picture at x 456, with y fixed at 5.
        PictureBox1.Location = New Point(Me.Width / 2 - 44, 5) ' centering problem, with no particular reason
    End Sub
End Class
