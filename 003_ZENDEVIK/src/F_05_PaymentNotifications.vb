' Lists the payments of one bank account dated on or after a chosen day, lets the user flag some,
' and turns each flagged payment into a PDF notification that can be printed and emailed to the
' vendor. The refresh step fills the PAYMENTS table from SQL Server or Oracle, depending on the
' configured platform, and then attaches vendor email addresses row by row. Preparing flagged rows
' renders one PDF per payment into a per-vendor folder and optionally prints copies. The email
' step then rebuilds the same file paths, hands them to the sender, and the list is reloaded. Grid
' layout, report zoom and panel height are restored at load and saved at close through user
' settings.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Reporting.WinForms
Imports SynoNo
Imports BMScommon.CsXmlFile
Imports TorroRo
Imports BMScommon
Imports System.IO

Public Class F_05_PaymentNotifications
    ''' <summary>
    ''' Full path of the report definition, built once at load from the shared report folder and the
    ''' configured report name; every preview and PDF export renders this same file.
    ''' </summary>
    Private oREPORT_PATH_AND_NAME As String
    ''' <summary>
    ''' Created at load and shared by the row preview and the PDF export loop, so both go through
    ''' the same rendering helper.
    ''' </summary>
    Dim oTorsatraSsrsHelper As TorsatraSsrsHelper
    Private Sub F_05_PaymentNofifications_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open Payment Notification")
            oTorsatraSsrsHelper = New TorsatraSsrsHelper()

            ' With constraint checking off, the dataset's tables can be filled by queries whose
            ' results would otherwise break the typed dataset's constraints.
            Ds.EnforceConstraints = False
            ' The adapter's connection must point at the configured database before the SQL Server
            ' fill of bank accounts further down.
            BANK_ACCOUNTTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.PaymentNofificationsSettings.ReportName
            oDATE_FILTER.Value = Now

            'RESET GRID\FORM LAYOUTS
            If oRESET_GRID_LAYOUTS_PAYMENT = True Then
                oRESET_GRID_LAYOUTS_PAYMENT = False
            Else
                InfraWinHelper.LoadGridLayoutCommon(DGV_PAYMENT)
            End If

            ' The copy-count controls follow the print checkbox both here and in its
            ' CheckedChanged handler, so they start in the right state whatever the designer
            ' default is.
            LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
            TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked

            ' The stored splitter position is applied here, and the Activated handler later caps
            ' it if the form is too short for it.
            TopPanel.Height = My.Settings.PO_SPLITTER_LOC.Y

            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then

                FILL_BANK_ACCOUNTS_FROM_ORACLE(Ds.BANK_ACCOUNT)
            Else
                Me.BANK_ACCOUNTTableAdapter.Fill(Me.Ds.BANK_ACCOUNT)
            End If
            ' A visible position this high puts the Flag column after the columns with lower
            ' positions, even when a saved layout was loaded above.
            DGV_PAYMENT.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100

            ReportViewer1.ZoomMode = My.Settings.ReportZoomMode
            ' The stored percent is only applied in Percent mode, because ZoomPercent has no
            ' effect in the other zoom modes.
            If My.Settings.ReportZoomMode = ZoomMode.Percent Then
                ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent
            End If
            ReportViewer1.ShowContextMenu = True
            ReportViewer1.LocalReport.EnableHyperlinks = True

            ' UpdateGridRowCountLabelAction is passed as a callback so the shared grid formatter
            ' can refresh the row-count label and the report clearing from its own events.
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_PAYMENT, True, AddressOf UpdateGridRowCountLabelAction)

            AdditionalFormatGridPaperless(DGV_PAYMENT)

        Catch ex As Exception
            MsgBox("Error while opening Payment window..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub F_05_PaymentNofifications_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        ' Keeps the top panel at no more than 90% of the form's height, so the lower area stays
        ' visible. For example, with a form 800 high, a stored panel height of 760 exceeds 720 and
        ' is cut to 720.
        If TopPanel.Height > 0.9 * Me.Height Then
            TopPanel.Height = CInt(0.9 * Me.Height)
        End If

    End Sub
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'This event fires when the form is FULLY VISIBLE

        TorsatraAddMagicToDgv(DGV_PAYMENT, LBL_TOT_ROWS_DGV)

    End Sub
    Private Sub F_05_PaymentNofifications_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Layout and zoom are written to user settings, and Save persists them so the next load
        ' restores them. The zoom percent is stored only in Percent mode, so an earlier percent
        ' survives a session spent in another mode.
        InfraWinHelper.SaveGridLayoutCommon(DGV_PAYMENT)
        My.Settings.ReportZoomMode = ReportViewer1.ZoomMode
        If ReportViewer1.ZoomMode = ZoomMode.Percent Then
            My.Settings.ReportZoomPercent = ReportViewer1.ZoomPercent
        End If
        My.Settings.Save()


    End Sub

    Private Sub DGV_PAYMENT_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_PAYMENT.AfterRowActivate
        Try

            ' Group-by rows have no data cells, so reading the payment columns from them would
            ' fail; the preview only runs for a real payment row.
            If DGV_PAYMENT.ActiveRow.IsGroupByRow Then
                Exit Sub
            End If

            Dim oVendor_Id As String
            Dim oVendor_Name As String = ""
            ' On the SQL Server path the query replaces a null vendor ID with an empty string and
            ' a null check number with the control number, so these reads get text rather than
            ' DBNull. Any other failure is caught below and shown as a message.
            oVendor_Id = DGV_PAYMENT.ActiveRow.Cells("VENDOR_ID").Value
            oVendor_Name = DGV_PAYMENT.ActiveRow.Cells("VendorName").Value

            Dim oPayChkDate As Date = DGV_PAYMENT.ActiveRow.Cells("CHECK_DATE").Value
            Dim oChkNo As String = DGV_PAYMENT.ActiveRow.Cells("CHECK_NO").Value
            Dim oRefId As String = DGV_PAYMENT.ActiveRow.Cells("CONTROL_NO").Value
            Dim oBankAccount As String = DGV_PAYMENT.ActiveRow.Cells("BANK_ACCOUNT_ID").Value

            ' Builds a year-month-day folder segment with two-digit month and day; month 3 and day
            ' 5 become "03" and "05". This must match the construction in Step 3 and Step 4,
            ' because all three derive the PDF folder from it.
            Dim Year As String = oPayChkDate.Year
            Dim Month As String = oPayChkDate.Month.ToString.PadLeft(2, "0")
            Dim Day As String = oPayChkDate.Day.ToString.PadLeft(2, "0")

            Dim FullYearMonthDay As String = Year & "-" & Month & "-" & Day

            ' The box shows the folder where this payment's PDF is, or will be, written, computed
            ' with the same arguments the PDF step uses.
            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.PaymentNofificationsSettings, oVendor_Id, FullYearMonthDay, StringOperations.RemoveSpecialCharacters(oVendor_Name), "BankAccount")

            ' The same report is rendered for the bank account and control number. Here it passes
            ' False and no file path, unlike Step 3, which passes True and the PDF path to export
            ' the file.
            oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oBankAccount, oRefId, "", "", "", "", False, "", False, False, "")

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(sender As Object, e As MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try

            LabelHyperlink.Focus()
            ' The box holds a folder path, so an existence check comes first. Process.Start on an
            ' existing folder opens it in the shell.
            If My.Computer.FileSystem.DirectoryExists(TB_PDF_FOLDER_HYPERLINK.Text) = False Then
                MsgBox("The selected document cannot be found..." & vbCrLf & TB_PDF_FOLDER_HYPERLINK.Text, MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Process.Start(TB_PDF_FOLDER_HYPERLINK.Text)

        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' A change to the bank account, the date or the file-name filter empties the payment table, so
    ''' the grid never shows rows that were loaded for different criteria until Refresh is pressed
    ''' again.
    ''' </summary>
    Private Sub CMBO_BANK_ACC_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_BANK_ACC.ValueChanged, oDATE_FILTER.ValueChanged, CHK_FilterValidFileNamesOnly.CheckedChanged
        ClearData()

    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged

        Try

            If CHK_SELECT_ALL_FILTERED.Checked = True Then
                ' Checking flags only the data rows that currently pass the grid filter, so hidden
                ' rows keep their flag.
                Dim oFiltered As UltraGridRow() = DGV_PAYMENT.Rows.GetFilteredInNonGroupByRows

                For Each oRow As UltraGridRow In oFiltered
                    oRow.Cells("Flag").Value = True
                Next

            Else
                ' Unchecking clears Flag on every data row, including rows hidden by the
                ' filter.
                For Each oRow As UltraGridRow In DGV_PAYMENT.Rows.GetAllNonGroupByRows
                    oRow.Cells("Flag").Value = False
                Next
            End If

            Ds.PURCHASE_ORDERS.AcceptChanges()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CHK_PRINT_HARD_COPIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_HARD_COPIES.CheckedChanged
        LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
        TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked

    End Sub

    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)

        Try
            Process.Start("https://requests.example/requests/addrequest")

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets the shared reset flag and closes the form; the layout reset takes effect on the next
    ''' load, which skips loading the saved layout.
    ''' </summary>
    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged

        If CHKB_RESET_GRID_LAYOUT.Checked Then
            oRESET_GRID_LAYOUTS_PAYMENT = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If
    End Sub

    Private Sub CHK_CONSOLIDATE_EMAILS_BY_VENDOR_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CONSOLIDATE_EMAILS_BY_VENDOR.CheckedChanged
        ' Merging PDFs is offered only while emails are consolidated by vendor; Step 4 also forces
        ' it off when consolidation is off, so a hidden checked box is never used.
        CHK_MERGE_PDF_FILES.Visible = CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked
    End Sub

    Private Sub F_05_PaymentNofifications_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the picture horizontally centred near the top. For a form 1000 wide, the x
        ' position is 1000 / 2 - 44 = 456.
        PictureBox1.Location = New Drawing.Point(Me.Width / 2 - 44, 5)

    End Sub

    Private Sub DGV_PAYMENT_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_PAYMENT.AfterRowFilterChanged

        ' Both run after each filter change, because the visible rows decide the row count and
        ' which currencies are shown.
        UpdateGridRowCountLabelAction()
        Module1.HideTotalsIfMoreThanOneCurrency(DGV_PAYMENT)

    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        DGV_PAYMENT.TorsatraGetDgvRowCount(LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
        ' When no data row passes the filter, the preview is cleared so it doesn't keep showing a
        ' payment that is no longer listed.
        If DGV_PAYMENT.Rows.FilteredInNonGroupByRowCount = 0 Then
            ReportViewer1.Clear()
        End If
    End Sub

    Private Sub ClearData()
        ' Emptying the table also empties the grid bound to it; the count label is then updated,
        ' and it clears the preview because zero rows remain.
        Ds.PAYMENTS.Clear()
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub Step_1_RefreshDocumentList()

        Try

            TB_PDF_FOLDER_HYPERLINK.Clear()

            Dim oBankId As String = ""

            ' Both a bank account and a date are required before querying; without them the method
            ' stops with a message and leaves the current list untouched.
            If CMBO_BANK_ACC.Text.Length = 0 Then
                MsgBox("Please select a Bank Account and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            oBankId = CMBO_BANK_ACC.Value

            If IsNothing(oDATE_FILTER.Value) Then
                MsgBox("Please select a date and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Only the calendar day is kept. The queries return payments with CHECK_DATE on or
            ' after this day, not only on it.
            Dim oDate As Date = CDate(oDATE_FILTER.Value).Date

            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then

                FILL_DOCS_FROM_ORACLE(Ds.PAYMENTS, oBankId, oDate)
            Else

                Dim oMySqlQuery As String

                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 9999 Then

                    ' An XCData section inside an XElement acts as a multi-line string literal,
                    ' and Value returns the raw SQL text. The commented DECLARE lines are SQL
                    ' comments, which the server ignores.
                    Dim xDoc As New XElement("s")
                    xDoc.Add(New XCData("

--Declare @oBANK_ACCOUNT_ID  varchar (30)
--Declare @oHasValidFileName  varchar (30)
--Declare @oCHECK_DATES_START  date

--set @oBANK_ACCOUNT_ID = 'BankBos'
--set @oHasValidFileName = '%'
--set @oCHECK_DATES_START = '1/1/2006'

SELECT        CASH_DISBURSEMENT.BANK_ACCOUNT_ID, CASH_DISBURSEMENT.CONTROL_NO, CONVERT(DATE ,CASH_DISBURSEMENT.CHECK_DATE) AS  CHECK_DATE, ISNULL(CASH_DISBURSEMENT.CHECK_NO, CASH_DISBURSEMENT.CONTROL_NO)
                         AS CHECK_NO, ISNULL(CASH_DISBURSEMENT.VENDOR_ID, '') AS VENDOR_ID, ISNULL(VENDOR.NAME, '-') AS VendorName, CAST(CASH_DISBURSEMENT.AMOUNT AS DECIMAL(20, 2)) AS ChequeAmount,
                         CASH_DISBURSEMENT.CURRENCY_ID, CASH_DISBURSEMENT.MEMO, CAST(N'' AS nvarchar(50)) AS emailAddress, CAST(0 AS bit) AS Flag, CASH_DISBURSEMENT.PAYMENT_FILENAME,
                         CASH_DISBURSEMENT.PAYMENT_METHOD, A.VendorStandardEntryClassCode, ISNULL(CURRENCY.S_CURRENCY, '') AS Currency_Symbol
FROM            CASH_DISBURSEMENT INNER JOIN
                         CURRENCY ON CASH_DISBURSEMENT.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                         VENDOR ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR.ID LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS VendorStandardEntryClassCode
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'TORSATRA ACH Class Code')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS A ON CASH_DISBURSEMENT.VENDOR_ID = A.VENDOR_ID
WHERE        (CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (CASH_DISBURSEMENT.CHECK_DATE >= @oCHECK_DATES_START) AND (CASH_DISBURSEMENT.VOID_DATE IS NULL) AND
                         (CASH_DISBURSEMENT.STATUS <> 'X') AND (CASE WHEN (CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE '%ACH%' OR
                         CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE '%IAT%' OR
                         CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE '%EFT%') THEN 'Y' ELSE 'N' END LIKE @oHasValidFileName)
ORDER BY CHECK_NO

 "))
                    oMySqlQuery = xDoc.Value
                Else

                    Dim xDoc As New XElement("s")
                    xDoc.Add(New XCData("

 "))
                    oMySqlQuery = xDoc.Value
                End If

                Dim oSQLcmd As New SqlCommand

                oSQLcmd.CommandText = oMySqlQuery

                ' The bank account ID is compared with LIKE, so any wildcard characters in it
                ' would act as a pattern rather than a literal match.
                oSQLcmd.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
                oSQLcmd.Parameters.Add("@oCHECK_DATES_START", SqlDbType.DateTime)
                oSQLcmd.Parameters.Add("@oHasValidFileName", SqlDbType.VarChar)

                oSQLcmd.Parameters("@oBANK_ACCOUNT_ID").Value = oBankId
                oSQLcmd.Parameters("@oCHECK_DATES_START").Value = oDate

                ' The query marks a payment 'Y' when PAYMENT_FILENAME contains ACH, IAT or EFT,
                ' and 'N' otherwise. Passing "Y" keeps only the 'Y' rows, while "%" matches both,
                ' so every payment is returned.
                If CHK_FilterValidFileNamesOnly.Checked = True Then
                    oSQLcmd.Parameters("@oHasValidFileName").Value = "Y"
                Else
                    oSQLcmd.Parameters("@oHasValidFileName").Value = "%"
                End If

                SqlScriptsExecutor.GenericTableFillerSql(Ds.PAYMENTS, oSQLcmd, AppSettings.ConnectionStringSysadmSql, True)
                oSQLcmd = Nothing

            End If
            UpdateGridRowCountLabelAction()
            HideTotalsIfMoreThanOneCurrency(DGV_PAYMENT)
            ' Email addresses are filled only after the rows are loaded, because the lookup walks
            ' the vendor IDs present in PAYMENTS.
            Step_2_UpdateEmailAddresses()

            If AppSettings.ExtendedQueries.Count > 0 Then
                AddInfoWithLogicExtender(VelviDex.Settings.AppModule.PaymentNotications, Ds.PAYMENTS, DGV_PAYMENT)
            End If

            ' After a reload, the path box and the select-all box are reset. Unchecking select-all
            ' runs its handler, which sets Flag to False on every row.
            TB_PDF_FOLDER_HYPERLINK.Clear()
            CHK_SELECT_ALL_FILTERED.Checked = False
            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            MsgBox("Error while refreshing Payments..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub Step_2_UpdateEmailAddresses()
        Try

            ' Grouping by VENDOR_ID yields each distinct vendor once; the DataView then selects
            ' that vendor's rows so the address can be written into each of them.
            Dim oV_IDs = From V In Ds.PAYMENTS Group By V.VENDOR_ID Into Count() Select VENDOR_ID

            Dim oDV As New DataView(Ds.PAYMENTS), oV_ID As String

            For Each oV_ID1 In oV_IDs
                ' Single quotes are doubled only for the RowFilter expression, so an ID such as
                ' AB'C becomes AB''C and does not end the string literal early. The lookups
                ' receive the unescaped ID as a parameter.
                oV_ID = oV_ID1.Replace("'", "''")
                oDV.RowFilter = "VENDOR_ID ='" & oV_ID & "'"

                For i = 0 To (oDV.Count - 1)
                    ' Oracle is checked first, and its function chooses between its own two
                    ' lookups. On SQL Server, a DbVersion of 652 or below gets the placeholder "-"
                    ' instead of a lookup. The lookup runs once for each row of the vendor.
                    If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then
                        oDV(i)("emailAddress") = GetEmailsForVendorFromOracle(oV_ID1)
                    ElseIf AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                        oDV(i)("emailAddress") = GetEmailsForVendor(oV_ID1)
                    Else
                        oDV(i)("emailAddress") = "-"
                    End If

                Next
            Next

        Catch ex As Exception
            MsgBox("Error while gathering emails Payments... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub Step_3_ProcessAllFlaggedDocuments()
        Try

            ' Nothing is rendered or sent unless at least one row is flagged.
            If (From D In Ds.PAYMENTS Where D.Flag = True).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim oVendorId As String = "", oVendorName As String = ""

            Dim oSelectedRows = From D In Ds.PAYMENTS
                                Where D.Flag = True
                                Select D.CHECK_NO, D.CONTROL_NO, D.BANK_ACCOUNT_ID, D.VENDOR_ID, D.CHECK_DATE, D.emailAddress, D.VendorName

            Dim oFullPathToPdfFile As String
            Dim oControl_No As String

            For Each oDOC In oSelectedRows
                LabelCurrentlyDoing.Text = "Creating PDF file for " & oDOC.CHECK_NO
                LabelCurrentlyDoing.Refresh()

                oControl_No = oDOC.CONTROL_NO
                Dim oBankAccount As String = oDOC.BANK_ACCOUNT_ID
                Dim oControlNo As String = oDOC.CONTROL_NO

                oVendorId = oDOC.VENDOR_ID
                oVendorName = oDOC.VendorName

                Dim Year As String = oDOC.CHECK_DATE.Year
                Dim Month As String = oDOC.CHECK_DATE.Month.ToString.PadLeft(2, "0")
                Dim Day As String = oDOC.CHECK_DATE.Day.ToString.PadLeft(2, "0")

                Dim FullYearMonthDay As String = Year & "-" & Month & "-" & Day

                Dim vendorEmail As String = oDOC.emailAddress

                ' The folder depends on the vendor ID, the cleaned vendor name and the check date,
                ' and the file is named after the control number. Step 4 rebuilds this exact path
                ' to attach the file, so both constructions must be changed together.
                Dim oFullPathToPdfFolder As String = FUNC_PATH_TO_FOLDER(AppSettings.PaymentNofificationsSettings, oVendorId, FullYearMonthDay, StringOperations.RemoveSpecialCharacters(oVendorName), "BankAccount")

                oFullPathToPdfFile = oFullPathToPdfFolder & "\" & oControl_No & ".pdf"


                ' The folder has to exist before the report helper exports the PDF into it.
                CREATE_FOLDER_FOR_PDF_FILES(oFullPathToPdfFolder)

                '*** PDF DOCUMENTS **********************
                '****************************************
                '*** CREATE PDF FILE ********************

                ' Creates a PDF and capture its file path to be reused
                oTorsatraSsrsHelper.RenderExportReport(ReportViewer1, oREPORT_PATH_AND_NAME, oBankAccount, oControl_No, "", "", "", "", True, oFullPathToPdfFile, False, False, "")


                '*** Print Hardcopies ********************
                '****************************************
                If CHK_PRINT_HARD_COPIES.Checked Then
                    Dim isValid As Boolean = True

                    'verify number of copies
                    If Not IsNumeric(TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        isValid = False
                    ElseIf CInt(TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        isValid = False
                    End If

                    If isValid Then
                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(oFullPathToPdfFile, CInt(TB_NUMBER_OF_COPIES.Text), AppSettings.PaymentNofificationsSettings.DefaultPrinter)

                    End If

                End If
            Next

            'end of loop for pdf creation

            '*** Send Email
            If (CHK_GENERATE_EMAIL_WITH_ATTACHMENT.CheckState = CheckState.Checked) Then

                ' Only when sending is not set to SMTP must the mail client be running. If it is
                ' not, the method returns after the PDFs were made, without sending and without
                ' refreshing the list.
                If AppSettings.PaymentNofificationsSettings.UseSmtpInsteadOfOutlook = False Then
                    'First check if Outlook is running...
                    If OUTLOOK_RUNNING() = False Then
                        MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                End If

                ' When send/receive is forced after processing, the user must confirm first. The
                ' default button is No, so pressing Enter cancels.
                If AppSettings.PaymentNofificationsSettings.ForceSendReceiveAfterProcessing = True Then
                    If MessageBox.Show("All flagged documents will be sent out. Proceed?", "TORSATRA365", MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        Exit Sub
                    End If
                End If
                ' Step 4 returns "Ok" only on success. Any other value, including "Failed" from
                ' validation or an exception, stops here, so the list is not reloaded and the
                ' flags stay set.
                If Step_4_GenerateAndSendEmails() <> "Ok" Then
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "Paperless")
                    Exit Sub
                End If
            End If
            ' Reloading the list clears every flag, so a second run doesn't reprocess the same
            ' payments.
            Step_1_RefreshDocumentList()

            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()
        Catch ex As Exception
            MsgBox("Error while preparing flagged Payments " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Function Step_4_GenerateAndSendEmails() As String
        Try

            If Not CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked Then
                CHK_MERGE_PDF_FILES.Checked = False
            End If
            Dim oVendorId As String = "", oVendorName As String = ""

            ' Sorting by vendor and then by control number places each vendor's documents next to
            ' each other in the order they are added to DocList. The whole row D is kept so it can
            ' travel with each document.
            Dim oSelectedRows = (From D In Ds.PAYMENTS Where D.Flag = True Select D.CHECK_NO, D.CONTROL_NO, D.BANK_ACCOUNT_ID, D.VENDOR_ID, D.CHECK_DATE, D.emailAddress, D.VendorName, D).OrderBy(Function(b) b.VENDOR_ID).ThenBy(Function(b) b.CONTROL_NO)

            ' If any of these three settings applies, the emails are treated as sent
            ' automatically. Every flagged row must then have a valid address, and the first
            ' invalid one cancels the whole batch before anything is queued.
            If (AppSettings.PaymentNofificationsSettings.ForceSendReceiveAfterProcessing Or AppSettings.PaymentNofificationsSettings.KeepEmailsOpen = False Or AppSettings.PaymentNofificationsSettings.UseSmtpInsteadOfOutlook) Then
                'Send email automatically
                For Each doc In oSelectedRows
                    If Not IsValidEmailAddress(doc.emailAddress) Then
                        MsgBox("The email address associated with Vendor " & doc.VENDOR_ID & " - " & doc.VendorName & " is not valid or empty. In batch processing mode all the selected documents must have a valid email address. This process will be cancelled. ", MsgBoxStyle.Information, "TORSATRA365")
                        Return "Failed"
                    End If
                Next
            End If
            Dim oControl_No As String

            Dim emailSender As New EmailSender()
            For Each oDOC In oSelectedRows

                oControl_No = oDOC.CONTROL_NO
                Dim oControlNo As String = oDOC.CONTROL_NO

                oVendorId = oDOC.VENDOR_ID
                oVendorName = oDOC.VendorName

                Dim Year As String = oDOC.CHECK_DATE.Year
                Dim Month As String = oDOC.CHECK_DATE.Month.ToString.PadLeft(2, "0")
                Dim Day As String = oDOC.CHECK_DATE.Day.ToString.PadLeft(2, "0")

                Dim FullYearMonthDay As String = Year & "-" & Month & "-" & Day
                ' Must produce the same path that Step 3 used when exporting the PDF, or the
                ' attachment would point at a missing file.
                Dim oFullPathToPdfFile As String = FUNC_PATH_TO_FOLDER(AppSettings.PaymentNofificationsSettings, oVendorId, FullYearMonthDay, StringOperations.RemoveSpecialCharacters(oVendorName), "BankAccount") & "\" & oControl_No & ".pdf"


                'prepare email
                Dim oDocToSend As New DocToSend With {.DocId = oControl_No, .CustomerOrVendorId = oVendorId, .CustomerOrVendorName = oDOC.VendorName,
                    .CompletePathToFile = oFullPathToPdfFile, .SendTo = oDOC.emailAddress, .CompleteDocRow = oDOC.D}
                emailSender.DocList.Add(oDocToSend)

            Next

            ' The sender's return value is passed straight back; Step 3 treats only "Ok" as
            ' success.
            Return emailSender.SendEmailByOutlookOrSmtp(AppSettings.PaymentNofificationsSettings, CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked, CHK_MERGE_PDF_FILES.Checked)

        Catch ex As Exception
            MsgBox("Error while generating Payment Notification emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return "Failed"
        End Try
    End Function

    Private Sub FILL_BANK_ACCOUNTS_FROM_ORACLE(ByVal dt As DataTable)

        Try
            ' The table is cleared first, so on an error the combo list ends up empty rather than
            ' holding stale accounts.
            dt.Clear()
            Dim xDoc As New XElement("s")
            xDoc.Add(New XCData("

SELECT        ID, DESCRIPTION
FROM            BANK_ACCOUNT
ORDER BY ID

 "))

            Dim sql As String = xDoc.Value

            Dim con As New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)

            Dim cmd As Oracle.ManagedDataAccess.Client.OracleCommand = con.CreateCommand
            cmd.BindByName = True
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            cmd.BindByName = True

            Dim ad As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(cmd)
            ' The adapter opens the closed connection for the fill and closes it afterwards; the
            ' explicit Close and Dispose then release it.
            ad.Fill(dt)

            con.Close()
            con.Dispose()

        Catch ex As Exception
            MsgBox("Error while gathering Banks data from Oracle" & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub FILL_DOCS_FROM_ORACLE(ByVal dt As DataTable, ByVal oBANK_ACC As String, ByVal oDate As Date)

        Try
            ' Oracle version of the payment query. It applies the same bank, date, void, status
            ' and file-name filters as the SQL Server one, but replaces a missing vendor ID with
            ' '-' instead of an empty string.
            dt.Clear()
            Dim xDoc As New XElement("s")
            xDoc.Add(New XCData("

SELECT     CASH_DISBURSEMENT.BANK_ACCOUNT_ID, CASH_DISBURSEMENT.CONTROL_NO, CASH_DISBURSEMENT.CHECK_DATE,
                      NVL(CASH_DISBURSEMENT.CHECK_NO, CASH_DISBURSEMENT.CONTROL_NO) AS CHECK_NO, NVL(CASH_DISBURSEMENT.VENDOR_ID,'-') AS VENDOR_ID, NVL(VENDOR.NAME, '-')
                      AS VendorName, CASH_DISBURSEMENT.AMOUNT AS ChequeAmount, CASH_DISBURSEMENT.CURRENCY_ID, CASH_DISBURSEMENT.MEMO
FROM         CASH_DISBURSEMENT LEFT OUTER JOIN
                      VENDOR ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR.ID
WHERE     (CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE :oBANK_ACCOUNT_ID) AND (CASH_DISBURSEMENT.CHECK_DATE >= :oCHECK_DATES_START) AND
                      (CASH_DISBURSEMENT.VOID_DATE IS NULL) AND (CASH_DISBURSEMENT.STATUS <> 'X') AND (CASE WHEN (CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE '%ACH%' OR
                      CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE '%IAT%' OR
                      CASH_DISBURSEMENT.PAYMENT_FILENAME LIKE '%EFT%') THEN 'Y' ELSE 'N' END LIKE :oHasValidFileName)
ORDER BY CHECK_NO

 "))

            Dim sql As String = xDoc.Value

            Dim con As New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)

            Dim cmd As Oracle.ManagedDataAccess.Client.OracleCommand = con.CreateCommand
            ' BindByName makes Oracle match parameters by their names in the SQL rather than by
            ' the order they were added.
            cmd.BindByName = True
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            cmd.BindByName = True
            cmd.Parameters.Add("oBANK_ACCOUNT_ID", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
            cmd.Parameters.Add("oCHECK_DATES_START", Oracle.ManagedDataAccess.Client.OracleDbType.Date)

            cmd.Parameters("oBANK_ACCOUNT_ID").Value = oBANK_ACC
            cmd.Parameters("oCHECK_DATES_START").Value = oDate
            cmd.Parameters.Add("oHasValidFileName", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
            ' Same "Y" or "%" rule as the SQL Server path: "%" matches both the 'Y' and 'N'
            ' results of the CASE expression.
            If CHK_FilterValidFileNamesOnly.Checked = True Then
                cmd.Parameters("oHasValidFileName").Value = "Y"
            Else
                cmd.Parameters("oHasValidFileName").Value = "%"
            End If

            Dim ad As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(cmd)
            ad.Fill(dt)

            con.Close()
            con.Dispose()

        Catch ex As Exception
            MsgBox("Error while gathering data for Payment Notifications from Oracle" & vbCrLf & ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub
    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click

        Step_3_ProcessAllFlaggedDocuments()

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

        Try
            Process.Start(OpenFileDialog1.FileName)

        Catch ex As Exception
            MsgBox("Error while trying to open file. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click

        Try
            ' Exports the grid as shown, so the current filter and layout decide what ends up in
            ' the workbook.
            InfraWinHelper.ExcelExporterCommon(DGV_PAYMENT, "", False, False)

        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)

        End Try

    End Sub
    Private Function GetEmailsForVendor(ByVal oVendorId As String) As String

        Try
            Dim xDoc As New XElement("s")
            xDoc.Add(New XCData("

--declare @oVENDOR_ID as varchar (15)
--set @oVENDOR_ID = '%'

--declare @oDOCUMENT_TYPE as varchar (10)
--set @oDOCUMENT_TYPE = 'VND'

SELECT     ISNULL(CASE WHEN VEND_CONT_EML_DOC.CONTACT_NO = 0 THEN VENDOR.CONTACT_EMAIL ELSE VENDOR_CONTACT.CONTACT_EMAIL END, '')
                      AS CONTACT_EMAIL
FROM         VEND_CONT_EML_DOC INNER JOIN
                      VENDOR ON VEND_CONT_EML_DOC.VENDOR_ID = VENDOR.ID LEFT OUTER JOIN
                      VENDOR_CONTACT ON VEND_CONT_EML_DOC.VENDOR_ID = VENDOR_CONTACT.VENDOR_ID AND
                      VEND_CONT_EML_DOC.CONTACT_NO = VENDOR_CONTACT.CONTACT_NO
WHERE     (VEND_CONT_EML_DOC.DOCUMENT_TYPE LIKE @oDOCUMENT_TYPE) AND (VEND_CONT_EML_DOC.VENDOR_ID = @oVENDOR_ID)

 "))

            Dim oMysqlQuery As String = xDoc.Value

            Dim dt As New DataTable
            ' The Using blocks dispose the adapter, command and connection even when the fill
            ' throws. The command waits at most 20 seconds.
            Using cnn As New SqlConnection(AppSettings.ConnectionStringSysadmSql)

                Using cmd As New SqlCommand(oMysqlQuery, cnn)
                    cmd.CommandTimeout = 20
                    cmd.Parameters.Add("@oDOCUMENT_TYPE", SqlDbType.VarChar)
                    cmd.Parameters("@oDOCUMENT_TYPE").Value = "VND"
                    cmd.Parameters.Add("@oVENDOR_ID", SqlDbType.VarChar)
                    cmd.Parameters("@oVENDOR_ID").Value = oVendorId

                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)

                    End Using
                End Using
            End Using
            Dim oToEmail = ""
            If (dt.Rows.Count > 0) Then
                For i = 0 To (dt.Rows.Count - 1)
                    ' Every returned address is joined with ';'. TrimEnd removes all trailing
                    ' semicolons, so rows "a@x" and "" give "a@x;;" and then "a@x". No rows give
                    ' an empty string.
                    oToEmail = oToEmail & dt(i)("CONTACT_EMAIL") & ";"
                Next

            End If

            Return oToEmail.TrimEnd(";")


        Catch ex As Exception
            ' On failure the user sees a message and an empty string is returned, so Step 2 writes
            ' an empty address for that row and continues.
            MsgBox("Error while pulling emails for Payment Notifications " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return ("")
        End Try
    End Function

    Private Function GetEmailsForVendorFromOracle(ByVal oVendorId As String) As String

        Try
            Dim oMysqlQuery As String = ""

            Dim dt As New DataTable

            ' Above DbVersion 652, the same contact-based lookup as on SQL Server is used;
            ' otherwise the address comes from a user-defined vendor field labelled 'Payment
            ' Notification Email'.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                Dim xDoc As New XElement("s")
                xDoc.Add(New XCData("

SELECT     NVL(CASE WHEN VEND_CONT_EML_DOC.CONTACT_NO = 0 THEN VENDOR.CONTACT_EMAIL ELSE VENDOR_CONTACT.CONTACT_EMAIL END, '')
                      AS CONTACT_EMAIL
FROM         VEND_CONT_EML_DOC INNER JOIN
                      VENDOR ON VEND_CONT_EML_DOC.VENDOR_ID = VENDOR.ID LEFT OUTER JOIN
                      VENDOR_CONTACT ON VEND_CONT_EML_DOC.VENDOR_ID = VENDOR_CONTACT.VENDOR_ID AND
                      VEND_CONT_EML_DOC.CONTACT_NO = VENDOR_CONTACT.CONTACT_NO
WHERE     (VEND_CONT_EML_DOC.DOCUMENT_TYPE = :oDOCUMENT_TYPE) AND (VEND_CONT_EML_DOC.VENDOR_ID = :oVENDOR_ID)

 "))

                oMysqlQuery = xDoc.Value


                Using cnn As New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)

                    Using cmd As New Oracle.ManagedDataAccess.Client.OracleCommand(oMysqlQuery, cnn)
                        cmd.BindByName = True
                        ' The command timeout is 1200 seconds here, against 20 seconds in the SQL
                        ' Server lookup.
                        cmd.CommandTimeout = 1200

                        cmd.Parameters.Add(":oDOCUMENT_TYPE", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                        cmd.Parameters(":oDOCUMENT_TYPE").Value = "VND"
                        cmd.Parameters.Add(":oVENDOR_ID", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                        cmd.Parameters(":oVENDOR_ID").Value = oVendorId

                        Using da As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(cmd)
                            da.Fill(dt)

                        End Using
                    End Using
                End Using
            Else
                Dim xDoc As New XElement("s")
                xDoc.Add(New XCData("

SELECT        USER_DEF_FIELDS_1.STRING_VAL AS CONTACT_EMAIL
FROM            USER_DEF_FIELDS USER_DEF_FIELDS INNER JOIN
                         USER_DEF_FIELDS USER_DEF_FIELDS_1 ON USER_DEF_FIELDS.PROGRAM_ID = USER_DEF_FIELDS_1.PROGRAM_ID AND
                         USER_DEF_FIELDS.ID = USER_DEF_FIELDS_1.ID
WHERE        (USER_DEF_FIELDS_1.DOCUMENT_ID = :oVENDOR_ID) AND (USER_DEF_FIELDS.PROGRAM_ID = 'VMVNDMNT') AND (USER_DEF_FIELDS.DOCUMENT_ID IS NULL)
                         AND (USER_DEF_FIELDS.LABEL = 'Payment Notification Email')

 "))

                oMysqlQuery = xDoc.Value

                Using cnn As New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)

                    Using cmd As New Oracle.ManagedDataAccess.Client.OracleCommand(oMysqlQuery, cnn)
                        cmd.BindByName = True
                        cmd.CommandTimeout = 1200

                        cmd.Parameters.Add(":oVENDOR_ID", Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2)
                        cmd.Parameters(":oVENDOR_ID").Value = oVendorId

                        Using da As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(cmd)
                            da.Fill(dt)

                        End Using
                    End Using
                End Using
            End If


            Dim oToEmail = ""
            If (dt.Rows.Count > 0) Then
                For i = 0 To (dt.Rows.Count - 1)
                    oToEmail = oToEmail & dt(i)("CONTACT_EMAIL") & ";"
                Next

            End If

            ' Joined the same way as the SQL Server lookup: addresses are separated by ';' and
            ' trailing semicolons are removed.
            Return oToEmail.TrimEnd(";")


        Catch ex As Exception
            MsgBox("Error while pulling emails for Payment Notifications from Oracle " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return ("")
        End Try
    End Function

End Class
