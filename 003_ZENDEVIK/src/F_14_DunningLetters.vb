' Builds dunning letters for customers with overdue receivables. Step_1_RefreshDocumentList fills
' the DUNNING_LETTERS table from one of two SQL scripts, chosen by database version, then adds
' each row's last-sent date and contact email addresses for the grid. Activating a grid row
' renders a preview of that customer and currency in the report viewer.
' Step_3_ProcessAllFlaggedDocuments renders a PDF for every flagged row, can print copies, and
' passes the files to Step_4_GenerateAndSendEmails. The field oREPORT_PATH_AND_NAME is shared by
' preview and export and is recomputed before each render, and changing any filter clears the
' loaded rows, so a refresh must follow before anything can be flagged or processed.
Imports Microsoft.Reporting.WinForms
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports ZENDEVIK.Module1
Imports System.Math
Imports System.Data.SqlClient
Imports BMScommon.SqlScriptsMisc
Imports System.Linq
Imports System.ComponentModel
Imports TorroRo
Imports BMScommon

Public Class F_14_DunningLetters
    ''' <summary>
    ''' Full path of the report definition used for the next render. It starts as the default report
    ''' in the shared RDL folder and is overwritten by row activation and by batch processing
    ''' whenever a row names a subfolder whose copy of the report exists.
    ''' </summary>
    Private oREPORT_PATH_AND_NAME As String
    ''' <summary>
    ''' A single helper instance, created on load, renders every preview and PDF export and prints
    ''' hard copies.
    ''' </summary>
    Private oTorsatraSsrsHelper As TorsatraSsrsHelper
    Private Sub F_14_DunningLetters_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Constraints are switched off so fills and the later per-row edits (RdlSubfolder,
            ' LastSent, emailAddress) are not rejected by dataset constraint checks while the
            ' table is being built.
            Ds.EnforceConstraints = False
            Module1.oChiv.TE("Open Dunning Letters")
            Me.oTorsatraSsrsHelper = New TorsatraSsrsHelper
            '---
            oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.DunningLettersSettings.ReportName
            ' The cutoff date starts at today; only its Date part is later sent to SQL and used in
            ' file names.
            oDATE_FILTER.Value = Now
            ' The reset flag is set by the reset checkbox just before the form closes. It is
            ' consumed here once, so the saved layout is skipped on this open only and the
            ' designer layout is shown instead.
            If Module1.oRESET_GRID_LAYOUTS_DUNNING_LETTERS Then
                Module1.oRESET_GRID_LAYOUTS_DUNNING_LETTERS = False
            Else
                InfraWinHelper.LoadGridLayoutCommon(DGV_DUNNING_LETTERS)
            End If
            LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
            TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
            ' A large visible position pushes the Flag column to the far right of the band, after
            ' any restored layout has been applied.
            DGV_DUNNING_LETTERS.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100
            ' The zoom mode and percent saved on closing are restored; the percent only matters
            ' when the mode is Percent.
            Me.ReportViewer1.ZoomMode = My.Settings.ReportZoomMode
            If My.Settings.ReportZoomMode = ZoomMode.Percent Then
                Me.ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent
            End If
            Me.ReportViewer1.ShowContextMenu = True
            Me.ReportViewer1.LocalReport.EnableHyperlinks = True
            ' The customer list feeds the customer combo and must be loaded before the site combo
            ' and grid formatting run.
            Module1.GetCustomerList(Me.Ds.CUSTOMER)
            PopulateComboSites(Me.CMBO_SITE, Me.LabelSite, Me.DGV_DUNNING_LETTERS)
            InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_DUNNING_LETTERS, True, AddressOf UpdateGridRowCountLabelAction)
            AdditionalFormatGridPaperless(Me.DGV_DUNNING_LETTERS)
            ' The clipboard button column is only touched when it exists in the band, so a layout
            ' without it does not throw.
            If DGV_DUNNING_LETTERS.DisplayLayout.Bands(0).Columns.Exists("BtnCopyPdfToClipboard") Then
                DGV_DUNNING_LETTERS.DisplayLayout.Bands(0).Columns("BtnCopyPdfToClipboard").Hidden = False
            End If
        Catch ex As Exception
            ' Any failure during setup is reported, and the form stays open in a partly
            ' initialised state.
            MsgBox("Error while opening Dunning Letters module. " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub F_14_DunningLetters_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Caps the top panel at 90 percent of the form height so the lower area stays visible; for
        ' a form 800 pixels high the panel is limited to 720.
        If TopPanel.Height > 0.9 * Me.Height Then TopPanel.Height = 0.9 * Me.Height
    End Sub
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        InfraWinHelperExtensions.TorsatraAddMagicToDgv(DGV_DUNNING_LETTERS, LBL_TOT_ROWS_DGV)
    End Sub
    Private Sub F_14_DunningLetters_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The current grid layout and report zoom are persisted on every close, including the
        ' close forced by the reset checkbox.
        InfraWinHelper.SaveGridLayoutCommon(Me.DGV_DUNNING_LETTERS)
        My.Settings.ReportZoomMode = Me.ReportViewer1.ZoomMode
        If Me.ReportViewer1.ZoomMode = ZoomMode.Percent Then
            My.Settings.ReportZoomPercent = Me.ReportViewer1.ZoomPercent
        End If
        My.Settings.Save()
    End Sub
    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(sender As Object, e As MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try
            ' Focus moves to a label so the textbox does not enter edit mode when the link is
            ' clicked.
            LabelHyperlink.Focus()
            If My.Computer.FileSystem.DirectoryExists(Me.TB_PDF_FOLDER_HYPERLINK.Text) = False Then
                MsgBox("The selected document cannot be found..." & vbCrLf & Me.TB_PDF_FOLDER_HYPERLINK.Text, MsgBoxStyle.Information, "TORSATRA365")
            Else
                ' The folder is opened through the shell only after the existence check, so a
                ' stale or empty path shows a message instead.
                Process.Start(TB_PDF_FOLDER_HYPERLINK.Text)
            End If
        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Any filter change discards the loaded rows so the grid never shows results for criteria
    ''' other than the ones on screen; the user must refresh again.
    ''' </summary>
    Private Sub ValuesChanged(sender As Object, e As EventArgs) Handles oDATE_FILTER.ValueChanged, CMBO_CUSTOMER.ValueChanged, CMBO_SITE.ValueChanged
        ClearData()
    End Sub
    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If CHKB_RESET_GRID_LAYOUT.Checked = True Then
            ' The module-level flag survives the form instance and is read by the next load.
            Module1.oRESET_GRID_LAYOUTS_DUNNING_LETTERS = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If
    End Sub
    Private Sub CHK_ALL_CUSTOMERS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ALL_CUSTOMERS.CheckedChanged
        ClearData()
        ' With all customers checked, the query uses the wildcard "%" and the customer combo is
        ' ignored, so it is disabled.
        CMBO_CUSTOMER.Enabled = Not CHK_ALL_CUSTOMERS.Checked
    End Sub
    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            If CHK_SELECT_ALL_FILTERED.Checked = True Then
                ' Only rows that pass the current grid filter get flagged. Unchecking clears Flag
                ' on every data row regardless of the filter.
                Dim n As UltraGridRow() = DGV_DUNNING_LETTERS.Rows.GetFilteredInNonGroupByRows
                For T As Integer = 0 To n.Length - 1
                    n(T).Cells("Flag").Value = True
                Next T
            Else
                For Each oRow In DGV_DUNNING_LETTERS.Rows.GetAllNonGroupByRows
                    oRow.Cells("Flag").Value = False
                Next
            End If
            'force save changes in dataset
            Me.Ds.DUNNING_LETTERS.AcceptChanges()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CHK_PRINT_HARD_COPIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_HARD_COPIES.CheckedChanged
        LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
        TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
    End Sub
    Private Sub oDATE_FILTER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles oDATE_FILTER.KeyPress
        ' Enter (character code 13) in the date box runs the refresh directly and is marked
        ' handled so no other default Enter behaviour follows.
        If Asc(e.KeyChar) = Keys.Enter Then
            Step_1_RefreshDocumentList()
            e.Handled = True
        End If
    End Sub
    Private Sub CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.CheckedChanged
        ' Merging PDFs is offered only when emails are consolidated per customer, and that choice
        ' is passed to the email sender along with the consolidation flag.
        CHK_MERGE_PDF_FILES.Visible = CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked
    End Sub
    Private Sub TB_DOC_ID_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
            Step_1_RefreshDocumentList()
            e.Handled = True
        End If
    End Sub
    Private Sub F_14_DunningLetters_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the picture box near the horizontal centre of the form, 5 pixels from the top,
        ' whenever the form is resized.
        PictureBox1.Location = New Point(CInt(Me.Width / 2 - 44), 5)
    End Sub
    Private Sub DGV_DUNNING_LETTERS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_DUNNING_LETTERS.AfterRowFilterChanged
        ' After a grid filter change, the row count label is updated, the viewer is cleared if
        ' nothing remains, and totals are hidden when the filtered rows span more than one
        ' currency.
        UpdateGridRowCountLabelAction()
        Module1.HideTotalsIfMoreThanOneCurrency(Me.DGV_DUNNING_LETTERS)
    End Sub
    Private Sub DGV_DUNNING_LETTERS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_DUNNING_LETTERS.AfterRowActivate
        Try
            ' Group-by rows have no data cells, so activation of one is ignored.
            If DGV_DUNNING_LETTERS.ActiveRow.IsGroupByRow Then Exit Sub
            Dim oCUSTOMER_ID As String
            Dim oCURRENCY_ID As String
            Dim oSITE_ID As String
            Dim oRDL_SubFolder As String = ""
            oCUSTOMER_ID = DGV_DUNNING_LETTERS.ActiveRow.Cells("CUSTOMER_ID").Value
            oCURRENCY_ID = DGV_DUNNING_LETTERS.ActiveRow.Cells("CURRENCY_ID").Value
            oSITE_ID = DGV_DUNNING_LETTERS.ActiveRow.Cells("SITE_ID").Value
            ' Convert.ToString turns a DBNull subfolder into an empty string, which sends the path
            ' choice below to the default report.
            oRDL_SubFolder = Convert.ToString(DGV_DUNNING_LETTERS.ActiveRow.Cells("RdlSubfolder").Value)
            ' Only the Date part of the cutoff is used. The year-month-day string pads month and
            ' day to two digits, so month 3 becomes "03" and folder names sort correctly.
            Dim date_ As DateTime = Me.oDATE_FILTER.Value.Date
            Dim yr_ As String = date_.Year
            Dim mon_ As String = date_.Month.ToString.PadLeft(2, "0")
            Dim dy_ As String = date_.Day.ToString.PadLeft(2, "0")
            Dim oDoc_Date_ As String = yr_ & "-" & mon_ & "-" & dy_
            Dim file_name As String = oCUSTOMER_ID & "_" & oCURRENCY_ID & "_" & oDoc_Date_ & ".pdf"
            ' The displayed folder is the one Step_3 writes this customer's PDFs into for the same
            ' cutoff date, so the link opens where the exported file would be.
            TB_PDF_FOLDER_HYPERLINK.Text = Module1.FUNC_PATH_TO_FOLDER(AppSettings.DunningLettersSettings, oCUSTOMER_ID, oDoc_Date_, "CustOrVendName", "BankAccount")

            ' A row-specific subfolder report is used only if its file actually exists; otherwise,
            ' as with an empty subfolder, the default report in the RDL root is used.
            If oRDL_SubFolder <> "" Then
                If My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & oRDL_SubFolder & "\" & AppSettings.DunningLettersSettings.ReportName) Then
                    oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & oRDL_SubFolder & "\" & AppSettings.DunningLettersSettings.ReportName
                Else
                    oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.DunningLettersSettings.ReportName
                End If
            Else
                oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.DunningLettersSettings.ReportName
            End If

            ' Preview mode: the export flag is False and no output path is given, so the report is
            ' only shown in the viewer for this customer, currency, site and cutoff date.
            Me.oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1, oREPORT_PATH_AND_NAME, oCUSTOMER_ID, oCURRENCY_ID, oSITE_ID, date_, "", "", False, "", False, False, "")
        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub UpdateGridRowCountLabelAction()
        ' Refreshes the "Total rows: " label from the grid.
        InfraWinHelperExtensions.TorsatraGetDgvRowCount(DGV_DUNNING_LETTERS, LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
        ' When no rows pass the filter, the viewer is cleared so it does not keep showing a letter
        ' for a row that is no longer listed.
        If Me.DGV_DUNNING_LETTERS.Rows.FilteredInNonGroupByRowCount = 0 Then Me.ReportViewer1.Clear()
    End Sub
    Private Sub ClearData()
        ' Empties the backing table, which empties the grid, then resets the count label and
        ' clears the viewer through UpdateGridRowCountLabelAction.
        Me.Ds.DUNNING_LETTERS.Clear()
        UpdateGridRowCountLabelAction()
    End Sub
    Private Sub Step_1_RefreshDocumentList()
        Try
            ' Both SQL scripts use SQL Server syntax, so the refresh stops at once on the Oracle
            ' platform and leaves the grid empty.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then
                MsgBox("This module has not been implemented for Oracle.", MsgBoxStyle.Information)
                Exit Sub
            End If
            '------- LOCALS ----------------------------------------
            Dim oCUSTOMER_ID As String = ""
            '------- LOCALS ----------------------------------------
            If CHK_ALL_CUSTOMERS.Checked Then
                ' "%" is the LIKE wildcard matched against RECEIVABLE.CUSTOMER_ID in the HAVING
                ' clause, so every customer is returned.
                oCUSTOMER_ID = "%"
            Else
                ' A blank customer combo stops the refresh with a prompt. Otherwise the combo's
                ' Value, not its display text, is sent as the customer id.
                If CMBO_CUSTOMER.Text.Length = 0 Then
                    MsgBox("Please select a Customer", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                Else
                    oCUSTOMER_ID = CMBO_CUSTOMER.Value
                End If
            End If
            Dim ScriptString As String
            Dim cmd As New SqlClient.SqlCommand
            Dim stringForPreSql900 As String

            ' Below version 709 the script returns no site breakdown: SITE_ID is always an empty
            ' string and there is no day statistics. The site combo is forced to "%" to match.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                stringForPreSql900 = <s><![CDATA[

--Declare @SITE_ID as varchar (40)
--Declare @oDUNNING_LETTERS_CUTOFF_DATE as date
--Declare @oGRACE_PERIOD_DAYS as smallint
--Declare @oCUSTOMER_ID as varchar (40)


--set @SITE_ID = '%'
--set @oDUNNING_LETTERS_CUTOFF_DATE = '4/1/2023'
--set @oGRACE_PERIOD_DAYS = 0
--set @oCUSTOMER_ID = '%'

SELECT     '' AS SITE_ID, RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, N'') AS TERMS_NET_TYPE, CUSTOMER.TERMS_NET_DAYS, 
                         ISNULL(CUSTOMER.TERMS_DESCRIPTION, N'') AS TERMS_DESCRIPTION, SUM(CASE WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), 
                         @oDUNNING_LETTERS_CUTOFF_DATE) > 0 AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) THEN 1 ELSE 0 END) AS TotalInvoicesOverdue, SUM(CASE WHEN (DATEDIFF(d, DATEADD(DAY, 
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
                         THEN (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) ELSE 0 END) AS TotalAmountOverdue, '' AS emailAddress
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (CASE WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 AND 
                         (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) THEN 1 ELSE 0 END = 1)
GROUP BY RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), CUSTOMER.TERMS_NET_DAYS, ISNULL(CUSTOMER.TERMS_DESCRIPTION, N''), 
                         ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), ISNULL(CUSTOMER.TERMS_DESCRIPTION, N'')
HAVING        (RECEIVABLE.CUSTOMER_ID LIKE @oCUSTOMER_ID)
ORDER BY RECEIVABLE.CUSTOMER_ID
 ]]></s>.Value
                ' An invoice counts as overdue when its balance (TOTAL_AMOUNT minus PAID_AMOUNT)
                ' is positive and the cutoff falls after the invoice date plus its own
                ' TERMS_NET_DAYS (null counts as 0). For example, with 30 net days and a cutoff 35
                ' days after the invoice date, DATEDIFF gives 5, so the invoice is counted and
                ' adds 5 to the day totals. Cancelled receivables (STATUS 'X') are excluded.
                ' Results are grouped per customer and currency.
                ScriptString = stringForPreSql900
                Me.CMBO_SITE.Value = "%"
            Else
                ' From version 709 the grouping also includes SITE_ID, and the script adds min,
                ' max, average and total days overdue, computed only over overdue invoices. HAVING
                ' filters on the raw SITE_ID with LIKE, so rows with a null site do not match even
                ' the "%" wildcard, although the SELECT would have shown them as '-'.
                Dim stringForPostSql900 = <s><![CDATA[


--Declare @SITE_ID as varchar (40)
--Declare @oDUNNING_LETTERS_CUTOFF_DATE as date
--Declare @oGRACE_PERIOD_DAYS as smallint
--Declare @oCUSTOMER_ID as varchar (40)


--set @SITE_ID = '%'
--set @oDUNNING_LETTERS_CUTOFF_DATE = '1/1/2020'
--set @oGRACE_PERIOD_DAYS = 3000
--set @oCUSTOMER_ID = '%'




SELECT 
    ISNULL(RECEIVABLE.SITE_ID, N'-') AS SITE_ID, 
    RECEIVABLE.CUSTOMER_ID, 
    CUSTOMER.NAME AS CUST_NAME, 
    RECEIVABLE.CURRENCY_ID, 
    ISNULL(CUSTOMER.TERMS_NET_TYPE, N'') AS TERMS_NET_TYPE, 
    CUSTOMER.TERMS_NET_DAYS, 
    ISNULL(CUSTOMER.TERMS_DESCRIPTION, N'') AS TERMS_DESCRIPTION, 
    SUM(CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN 1 ELSE 0 
    END) AS TotalInvoicesOverdue, 
    SUM(CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) ELSE 0 
    END) AS TotalAmountOverdue, 
    MIN(CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) 
        ELSE NULL 
    END) AS MinNumberOfDaysOverdue, 
    MAX(CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) 
        ELSE NULL 
    END) AS MaxNumberOfDaysOverdue, 
    AVG(CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) 
        ELSE NULL 
    END) AS AvgNumberOfDaysOverdue, 
    SUM(CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) 
        ELSE 0 
    END) AS TotalNumberOfDaysOverdue, 
    '' AS emailAddress
FROM 
    RECEIVABLE 
INNER JOIN 
    CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID
WHERE 
    RECEIVABLE.STATUS <> 'X' 
    AND CASE 
        WHEN (DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oDUNNING_LETTERS_CUTOFF_DATE) > 0 
            AND (RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) > 0) 
        THEN 1 ELSE 0 
    END = 1
GROUP BY 
    RECEIVABLE.CUSTOMER_ID, 
    CUSTOMER.NAME, 
    RECEIVABLE.CURRENCY_ID, 
    ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), 
    CUSTOMER.TERMS_NET_DAYS, 
    ISNULL(CUSTOMER.TERMS_DESCRIPTION, N''), 
    ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), 
    ISNULL(CUSTOMER.TERMS_DESCRIPTION, N''), 
    RECEIVABLE.SITE_ID
HAVING 
    RECEIVABLE.CUSTOMER_ID LIKE @oCUSTOMER_ID 
    AND RECEIVABLE.SITE_ID LIKE @SITE_ID
ORDER BY 
    RECEIVABLE.CUSTOMER_ID;



 ]]></s>.Value
                ' Only the chosen script is executed. The parameters below are all bound by name,
                ' whichever script is in use.
                ScriptString = stringForPostSql900
            End If

            cmd.CommandText = ScriptString
            cmd.Parameters.Add("@SITE_ID", SqlDbType.VarChar)
            cmd.Parameters.Add("@oDUNNING_LETTERS_CUTOFF_DATE", SqlDbType.DateTime)
            cmd.Parameters.Add("@oGRACE_PERIOD_DAYS", SqlDbType.Int)
            cmd.Parameters.Add("@oCUSTOMER_ID", SqlDbType.VarChar)

            ' The site comes from the combo's Value; on old databases this is the "%" just
            ' assigned above.
            cmd.Parameters("@SITE_ID").Value = CMBO_SITE.Value
            ' The time part is dropped so the day comparisons in SQL count whole days from
            ' midnight of the cutoff date.
            cmd.Parameters("@oDUNNING_LETTERS_CUTOFF_DATE").Value = Me.oDATE_FILTER.Value.Date
            cmd.Parameters("@oGRACE_PERIOD_DAYS").Value = 0
            cmd.Parameters("@oCUSTOMER_ID").Value = oCUSTOMER_ID
            ' Fills DUNNING_LETTERS through the sysadm connection string. The rows are then
            ' adjusted in place before display.
            SqlScriptsExecutor.GenericTableFillerSql(Me.Ds.DUNNING_LETTERS, cmd, AppSettings.ConnectionStringSysadmSql, True)
            '------- check Rdl Subfolder and last sent date ----------------------------------
            If Me.Ds.DUNNING_LETTERS.Count > 0 Then
                For A As Integer = 0 To Me.Ds.DUNNING_LETTERS.Count - 1
                    ' A null RdlSubfolder is replaced by an empty string so the report-path checks
                    ' and the LINQ projections in processing read a plain string instead of
                    ' hitting a null column.
                    If Me.Ds.DUNNING_LETTERS(A).IsRdlSubfolderNull Then Me.Ds.DUNNING_LETTERS(A).RdlSubfolder = ""
                    ' The last-sent date is looked up per site, currency and customer with an
                    ' empty document id, the same key that UpdateLastSentDateInSqliteConfigDb
                    ' writes after a successful send.
                    Dim lastTimeSent As Date? = GetLastSentDateFromSqliteConfigDb(VelviDex.Settings.AppModule.DunningLetters, Me.Ds.DUNNING_LETTERS(A).SITE_ID, Me.Ds.DUNNING_LETTERS(A).CURRENCY_ID, Me.Ds.DUNNING_LETTERS(A).CUSTOMER_ID, "")
                    ' LastSent is only set when a date was found; otherwise the column stays
                    ' unset.
                    If lastTimeSent.HasValue Then Me.Ds.DUNNING_LETTERS(A).LastSent = lastTimeSent.Value
                Next
            End If
            ' Email addresses come from one of two sources depending on database version: the
            ' per-row lookup in Step_2 below 900, or a site-aware routine for version 900 and
            ' later, with "CST" in both paths.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 900 Then
                Step_2_UpdateEmailAddresses_Before900()
            Else
                VelviDex.CommonRoutines.VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(Me.Ds.DUNNING_LETTERS, "CST", AppSettings.ConnectionStringSysadmSql)
            End If
            ' Rows with missing or problem addresses are highlighted only after emails are filled
            ' in, because the highlight reads emailAddress.
            Step_2a_HighlightEmailsWithProblems(Me.DGV_DUNNING_LETTERS)
            UpdateGridRowCountLabelAction()
            HideTotalsIfMoreThanOneCurrency(Me.DGV_DUNNING_LETTERS)
            Me.TB_PDF_FOLDER_HYPERLINK.Clear()
            ' Unchecking the select-all box also runs its handler, which clears Flag on every
            ' freshly loaded row.
            CHK_SELECT_ALL_FILTERED.Checked = False
            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()
        Catch ex As Exception
            MsgBox("Error while refreshing documents..." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub Step_2_UpdateEmailAddresses_Before900()
        Try
            ' Groups the rows by CUSTOMER_ID so each customer's contact emails are fetched for
            ' that customer's rows together instead of scanning the whole table per row.
            Dim oCommonCustList = (From C As Ds.DUNNING_LETTERSRow In Me.Ds.DUNNING_LETTERS Group C By C.CUSTOMER_ID Into Count() Select CUSTOMER_ID)
            Dim oDataView As New DataView(Me.Ds.DUNNING_LETTERS)
            For Each oCustomerId As String In oCommonCustList
                ' Single quotes are doubled so a customer id containing an apostrophe still forms
                ' a valid RowFilter literal.
                oDataView.RowFilter = "CUSTOMER_ID ='" & oCustomerId.Replace("'", "''") & "'"
                '---
                For line = 0 To oDataView.Count - 1
                    ' The address is reset first, so a customer without contacts, or any database
                    ' at version 652 or below, ends with an empty address.
                    oDataView(line)("emailAddress") = ""
                    Dim oEmail As String = ""
                    '---
                    If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                            Module1.GET_EMAILS_FROM_ORACLE_NEWER652(Me.Ds.Aux_for_Emails, "CST", oCustomerId)
                            If Me.Ds.Aux_for_Emails.Count > 0 Then
                                For A = 0 To Me.Ds.Aux_for_Emails.Count - 1
                                    oEmail = oEmail & Me.Ds.Aux_for_Emails(A).CONTACT_EMAIL & ";"
                                Next
                            End If
                        End If
                    Else
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                            ' Aux_for_Emails is refilled for each row of the customer with the
                            ' "CST" type and customer id, then every CONTACT_EMAIL is appended
                            ' with a ";" separator.
                            Me.Aux_for_EmailsTableAdapter.Fill(Me.Ds.Aux_for_Emails, "CST", oCustomerId)
                            '---
                            If Me.Ds.Aux_for_Emails.Count > 0 Then
                                For A = 0 To Me.Ds.Aux_for_Emails.Count - 1
                                    oEmail = oEmail & Me.Ds.Aux_for_Emails(A).CONTACT_EMAIL & ";"
                                Next
                            End If
                        End If
                    End If
                    ' The trailing separator is removed: two contacts give "a;b;" and then "a;b".
                    ' An empty result leaves the address blank.
                    oEmail = oEmail.TrimEnd(";")
                    If oEmail.Length > 0 Then
                        ' Writing through the DataView updates the underlying DUNNING_LETTERS row
                        ' shown in the grid.
                        oDataView(line)("emailAddress") = oEmail
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Error while gathering emails addresses..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub Step_3_ProcessAllFlaggedDocuments()
        Try
            ' Processing needs at least one row with Flag set; rows are read from the table, not
            ' from the grid, so flagged rows hidden by a grid filter are still processed.
            If (From D As Ds.DUNNING_LETTERSRow In Me.Ds.DUNNING_LETTERS Where D.Flag = True).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            Dim oFILE_NAME As String = ""
            Dim oFULL_FILE_NAME_WITH_PATH As String
            Dim oCUSTOMER_ID As String
            Dim oRDL_SubFolder As String
            Dim oCURRENCY_ID As String
            Dim oSITE_ID As String = ""

            ' The cutoff's Date part gives the year-month-day string used in both the folder path
            ' and the file name, matching the names Step_4 rebuilds to find the attachments.
            Dim date_ As DateTime = Me.oDATE_FILTER.Value.Date
            Dim yr_ As String = date_.Year
            Dim mon_ As String = date_.Month.ToString.PadLeft(2, "0")
            Dim dy_ As String = date_.Day.ToString.PadLeft(2, "0")
            Dim oDOC_DATE_ As String = yr_ & "-" & mon_ & "-" & dy_
            ' This LINQ query is deferred, so each For Each over it re-reads the current Flag
            ' values in the table. The same rows are walked here, in the last-sent update after
            ' emailing, and again in Step_4.
            Dim oListOfDocs = (From D As Ds.DUNNING_LETTERSRow In Me.Ds.DUNNING_LETTERS Where D.Flag = True Select D.CUSTOMER_ID, D.CURRENCY_ID, D.emailAddress, D.RdlSubfolder, D.SITE_ID)
            For Each oDoc In oListOfDocs
                LabelCurrentlyDoing.Text = "Creating PDF file for " & oDoc.CUSTOMER_ID
                LabelCurrentlyDoing.Refresh()
                oCUSTOMER_ID = oDoc.CUSTOMER_ID
                oCURRENCY_ID = oDoc.CURRENCY_ID
                oSITE_ID = oDoc.SITE_ID
                oRDL_SubFolder = oDoc.RdlSubfolder
                ' File names follow site_customer_currency_date.pdf. For example, site S1,
                ' customer C100 and currency USD give "S1_C100_USD_" followed by the padded date
                ' and ".pdf".
                oFILE_NAME = oDoc.SITE_ID & "_" & oCUSTOMER_ID & "_" & oCURRENCY_ID & "_" & oDOC_DATE_ & ".pdf"
                '--------------------------
                Dim oPATH_TO_FOLDER As String = Module1.FUNC_PATH_TO_FOLDER(AppSettings.DunningLettersSettings, oCUSTOMER_ID, oDOC_DATE_, "CustOrVendName", "BankAccount")
                oFULL_FILE_NAME_WITH_PATH = oPATH_TO_FOLDER & "\" & oFILE_NAME
                ' The target folder is created before the export so the PDF can be written into
                ' it.
                Module1.CREATE_FOLDER_FOR_PDF_FILES(oPATH_TO_FOLDER)
                If oRDL_SubFolder <> "" Then
                    If My.Computer.FileSystem.FileExists(TorsatraSharedData.RdlFilesFolder & "\" & oRDL_SubFolder & "\" & AppSettings.DunningLettersSettings.ReportName) Then
                        oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & oRDL_SubFolder & "\" & AppSettings.DunningLettersSettings.ReportName
                    Else
                        oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.DunningLettersSettings.ReportName
                    End If
                Else
                    oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.DunningLettersSettings.ReportName
                End If
                ' Export mode: the True flag and output path make the helper write the PDF to
                ' oFULL_FILE_NAME_WITH_PATH, and it also renders through the shared viewer.
                Me.oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1, oREPORT_PATH_AND_NAME, oCUSTOMER_ID, oCURRENCY_ID, oSITE_ID, oDOC_DATE_, "", "", True, oFULL_FILE_NAME_WITH_PATH, False, False, "")
                If CHK_PRINT_HARD_COPIES.Checked Then
                    Dim enoughCopies As Boolean = True
                    ' The copy count is checked for each document. A non-numeric or below-one
                    ' entry shows a message each time and skips printing, but the PDF is still
                    ' created. A number too large for CInt throws, and the outer handler ends the
                    ' whole run.
                    If Not IsNumeric(TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        enoughCopies = False
                    ElseIf CInt(TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        enoughCopies = False
                    End If
                    If enoughCopies Then
                        Me.oTorsatraSsrsHelper.UnifiedPrintHardCopies(oFULL_FILE_NAME_WITH_PATH, CInt(TB_NUMBER_OF_COPIES.Text), AppSettings.DunningLettersSettings.DefaultPrinter)
                    End If
                End If
            Next oDoc
            ' Emailing happens only after every PDF has been written. When Outlook is used, its
            ' check and the confirmation come after PDF creation, so cancelling there leaves the
            ' files in place and skips the refresh.
            If CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = True Then
                If AppSettings.DunningLettersSettings.UseSmtpInsteadOfOutlook = False Then
                    If Not OUTLOOK_RUNNING() Then
                        MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                End If
                If AppSettings.DunningLettersSettings.ForceSendReceiveAfterProcessing Then
                    Dim mb_resDunning As DialogResult = MessageBox.Show("All flagged documents will be sent out. Proceed?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    ' Anything but Yes ends processing before any email is built; the button
                    ' default is No.
                    If mb_resDunning <> Windows.Forms.DialogResult.Yes Then Exit Sub
                End If
                '--------------------------
                Dim statusResult As String = Step_4_GenerateAndSendEmails()
                '--------------------------
                If statusResult = "Ok" Then
                    For Each doc In oListOfDocs
                        UpdateLastSentDateInSqliteConfigDb(VelviDex.Settings.AppModule.DunningLetters, doc.SITE_ID, doc.CURRENCY_ID, doc.CUSTOMER_ID, "", Now.Date)
                    Next
                    MsgBox("Emails were sent successfully.", MsgBoxStyle.Information, "TORSATRA365")
                Else
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "TORSATRA365")
                    ' On failure the method exits without refreshing, so the grid keeps its flags
                    ' for a retry.
                    Exit Sub
                End If
            End If

            ' A successful run reloads the list, which brings in the new LastSent values and
            ' clears all flags.
            Step_1_RefreshDocumentList()

            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()
        Catch ex As Exception
            MsgBox("Error while processing documents" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Function Step_4_GenerateAndSendEmails() As String
        Try
            Dim oFILE_NAME As String = ""
            Dim oFULL_FILE_NAME_WITH_PATH As String = ""
            Dim oCUSTOMER_ID As String
            ' The full Value is used here, but only year, month and day enter the string, so the
            ' name matches the one Step_3 wrote.
            Dim date_ As DateTime = Me.oDATE_FILTER.Value
            Dim oDOC_YEAR_ As String = date_.Year
            Dim oDOC_MONTH_ As String = date_.Month.ToString.PadLeft(2, "0")
            Dim oDOC_DAY_ As String = date_.Day.ToString.PadLeft(2, "0")
            Dim oDOC_DATE_ As String = oDOC_YEAR_ & "-" & oDOC_MONTH_ & "-" & oDOC_DAY_
            Dim oFolder_for_Attachment As String
            '--------------------------------------------------------
            Dim oListOfDocs = (From D As Ds.DUNNING_LETTERSRow In Me.Ds.DUNNING_LETTERS Where D.Flag = True Select D.CURRENCY_ID, D.CUSTOMER_ID, D.emailAddress, D.CUST_NAME, D.SITE_ID, D Order By CUSTOMER_ID, CURRENCY_ID)
            ' In any batch-style mode (forced send/receive, emails not kept open, or SMTP), every
            ' flagged address is validated first. The first invalid one aborts with "Failed"
            ' before any document is queued, so nothing is sent.
            If AppSettings.DunningLettersSettings.ForceSendReceiveAfterProcessing Or AppSettings.DunningLettersSettings.KeepEmailsOpen = False Or AppSettings.DunningLettersSettings.UseSmtpInsteadOfOutlook Then
                For Each oDoc In oListOfDocs
                    oCUSTOMER_ID = oDoc.CUSTOMER_ID
                    If Not IsValidEmailAddress(oDoc.emailAddress) Then
                        MsgBox("The email address associated with Customer id " & oCUSTOMER_ID & " is not valid." & vbCrLf & "In batch processing mode all the selected documents must have a valid email address." & vbCrLf & "This process was be cancelled. No emails were sent.", MsgBoxStyle.Information, "TORSATRA365")
                        Return "Failed"
                    End If
                Next oDoc
            End If
            '---- instance for fast email sending ----
            Dim TorsatraEmSe As New EmailSender

            '---- loop Docs ----
            For Each oDoc In oListOfDocs
                ' The attachment path is rebuilt with the same folder function and naming rule
                ' used in Step_3 for the same cutoff date, so it points at the PDF already
                ' exported.
                oFolder_for_Attachment = Module1.FUNC_PATH_TO_FOLDER(AppSettings.DunningLettersSettings, oDoc.CUSTOMER_ID, oDOC_DATE_, "CustOrVendName", "BankAccount")
                oFILE_NAME = oDoc.SITE_ID & "_" & oDoc.CUSTOMER_ID & "_" & oDoc.CURRENCY_ID & "_" & oDOC_DATE_ & ".pdf"
                oFULL_FILE_NAME_WITH_PATH = oFolder_for_Attachment & "\" & oFILE_NAME

                Dim oDocClass As New DocToSend
                ' Dunning letters have no document id, so it is left empty. Customer id, name,
                ' file, address and the source row go to the sender.
                oDocClass.DocId = ""
                oDocClass.CustomerOrVendorId = oDoc.CUSTOMER_ID
                oDocClass.CustomerOrVendorName = oDoc.CUST_NAME
                oDocClass.CompletePathToFile = oFULL_FILE_NAME_WITH_PATH
                oDocClass.SendTo = oDoc.emailAddress
                oDocClass.CompleteDocRow = oDoc.D
                TorsatraEmSe.DocList.Add(oDocClass)

                ' With logging enabled, each queued letter's file name is written to the log file.
                If AppSettings.MainAppSettings.EnableLogging Then Module1.LOG_TO_FILE("Generated Dunning Letter: " & oFILE_NAME)
            Next

            '---- finish and send ----
            Return TorsatraEmSe.SendEmailByOutlookOrSmtp(AppSettings.DunningLettersSettings, CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked, CHK_MERGE_PDF_FILES.Checked)
        Catch ex As Exception
            MsgBox("Error while generating Dunning Letter emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ' Any exception while building or sending is reported and mapped to "Failed", so the
            ' caller records no last-sent dates.
            Return "Failed"
        End Try
    End Function


    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        ' Runs the whole batch: PDFs, optional printing, optional emailing, then a refresh.
        Step_3_ProcessAllFlaggedDocuments()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' The file chosen in the dialog is opened with its default application through the shell.
        Process.Start(OpenFileDialog1.FileName)
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        Try
            ' Exports the grid as it is currently displayed to Excel; failures are shown instead
            ' of thrown.
            InfraWinHelper.ExcelExporterCommon(Me.DGV_DUNNING_LETTERS, "", False, False)
        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
