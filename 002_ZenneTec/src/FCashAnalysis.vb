' Windows Forms screen that lists cash disbursements and cash receipts for one bank account from a
' SQL Server database picked in a combo. The list is filtered by a date range, an optional cheque
' number and whether uncleared items are included. Load fills the database list and calls
' STARTING, which builds the shared connection string, reads the database version and reloads bank
' accounts; any later filter change empties both result tables. The Refresh tool runs RefreshData,
' which validates input, locks the filters and runs the disbursement query and then the receipt
' query on worker tasks, each filling a dataset table and optionally running active extended
' queries. Both workers report through one shared progress object, and a report above 1000 closes
' the progress window.
Imports System.ComponentModel
Imports BravoBex.AppSettings
Imports BravoBex
Imports TorroRo.InfraWinHelper
Imports TorroRo.LogicExtender.LogicExtenderHelper
Imports BrariTra.MonthEnd
Imports BMScommon.SqlScriptsExecutor

Public Class FCashAnalysis
    ''' <summary>
    ''' Connection string for the selected database. STARTING rebuilds it on every database change,
    ''' and it is read by both refresh methods, the bank account adapter and the extended-query
    ''' step.
    ''' </summary>
    Dim CstringSysadmCashAnalysis As String
    ''' <summary>
    ''' Database metadata holder. STARTING refreshes it, and both refresh methods branch on its
    ''' DbVersion to pick the query text with or without SITE_ID.
    ''' </summary>
    Dim oVisualInfoAllApps As BMScommon.VisualInfoAllApps
    ''' <summary>
    ''' Stays False until Load has set up the grids, so STARTING does nothing if the database combo
    ''' raises ValueChanged while it is being filled.
    ''' </summary>
    Dim FormLoaded As Boolean = False
    ''' <summary>
    ''' Guards RefreshData against a second run while one is awaiting. It is set only after
    ''' validation passes and is cleared in the Finally block.
    ''' </summary>
    Dim RefreshRunning As Boolean = False

    ''' <summary>
    ''' Progress window created for each refresh. ProgressChange updates it and closes it on the
    ''' final report; RefreshData closes it itself when an error occurs.
    ''' </summary>
    Private WithEvents m_Progress As FProgress

    ''' <summary>
    ''' Progress(Of T) captures the UI synchronization context when RefreshData creates it, so
    ''' ProgressChange runs on the UI thread even though the reports come from Task.Run workers.
    ''' </summary>
    Dim oProgressIndicator As Progress(Of TorroRo.ProgressMsgWithPercentage)
    ''' <summary>
    ''' Single message object reused for every report: each step overwrites Msg and Percentage
    ''' before calling Report.
    ''' </summary>
    Dim oProgressMsgWithPercentage As TorroRo.ProgressMsgWithPercentage

    Private Sub FCash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oVisualInfoAllApps = New BMScommon.VisualInfoAllApps

            ' The setting holds comma-separated database names, and the first entry, trimmed, is
            ' selected by default.
            CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
            CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0).Trim

            ' The reset button sets oRESET_GRID_LAYOUTS_FCash before the form closes. When it is
            ' True the saved layouts are skipped, so the grids open with their designer layout. It
            ' is cleared straight after, so the following open loads saved layouts again.
            If Not oRESET_GRID_LAYOUTS_FCash Then
                LoadGridLayoutCommon(DGV_CASH_DISBURSEMENTS)
                LoadGridLayoutCommon(DGV_CASH_RECEIPTS)
            End If
            oRESET_GRID_LAYOUTS_FCash = False

            ' Both grids share one filter UI provider component.
            DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
            DGV_CASH_RECEIPTS.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1

            ' The label text follows the checkbox: with uncleared items included the dates bound
            ' the posting date, otherwise they bound the clearing date. The CheckedChanged handler
            ' and both refresh methods use the same mapping.
            If CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = True Then
                LBL_DATE_START.Text = "Posting Date Start:"
                LBL_DATE_END.Text = "Posting Date End:"
            Else
                LBL_DATE_START.Text = "Clearing Date Start:"
                LBL_DATE_END.Text = "Clearing Date End:"
            End If


            ' Hides the caption buttons, so the window cannot be closed, minimized or maximized
            ' from its title bar.
            ControlBox = False
            MaximizeBox = False
            MinimizeBox = False

            Format_DGV_and_Summaries_Common(DGV_CASH_DISBURSEMENTS, True)
            Format_DGV_and_Summaries_Common(DGV_CASH_RECEIPTS, True)

            ' FormLoaded must be True before STARTING is called, because STARTING returns
            ' immediately while the flag is False.
            FormLoaded = True
            STARTING()

        Catch ex As Exception
            MsgBox("Error while refreshing opening Cash Analysis." & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub FCash_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Layouts are saved even when the form is closed through the reset button; the reset still
        ' works because the next Load skips reading them.
        My.Settings.Save()
        SaveGridLayoutCommon(DGV_CASH_DISBURSEMENTS)
        SaveGridLayoutCommon(DGV_CASH_RECEIPTS)
    End Sub
    ''' <summary>
    ''' Switching between posting-date and clearing-date filtering makes the loaded rows stale, so
    ''' the tables are emptied and the user must refresh again.
    ''' </summary>
    Private Sub CHK_INCLUDE_UNCLEARED_CHEQUES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_INCLUDE_UNCLEARED_CHEQUES.CheckedChanged
        If CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = True Then
            LBL_DATE_START.Text = "Posting Date Start:"
            LBL_DATE_END.Text = "Posting Date End:"
        Else
            LBL_DATE_START.Text = "Clearing Date Start:"
            LBL_DATE_END.Text = "Clearing Date End:"
        End If
        CLEAR_DATA()
    End Sub
    ''' <summary>
    ''' One handler serves both grids: a filter change on either grid recounts the captions of both
    ''' tabs.
    ''' </summary>
    Private Sub DGV_CASH_DISBURSEMENTS_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_CASH_DISBURSEMENTS.AfterRowFilterChanged, DGV_CASH_RECEIPTS.AfterRowFilterChanged
        UpdateRowsCount()
    End Sub
    ''' <summary>
    ''' Shared by every filter input. Any change empties both result tables, so the grids never show
    ''' rows for inputs other than the current ones. Only a database change also reruns STARTING to
    ''' reconnect and reload bank accounts.
    ''' </summary>
    Private Sub CAL_END_ValueChanged(sender As Object, e As EventArgs) Handles CAL_START.ValueChanged, CAL_END.ValueChanged, CMBO_BANK_ACC.ValueChanged, CMBO_DATABASES.ValueChanged, TB_CHEQUE_NO.ValueChanged
        CLEAR_DATA()
        If sender Is CMBO_DATABASES Then STARTING()
    End Sub
    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        ' Any tab other than the one keyed "Cash Disbursements" is treated as the receipts tab.
        If UltraTabControl1.SelectedTab.Key = "Cash Disbursements" Then
            LblTitle.Text = "Cash Disbursements"
        Else
            LblTitle.Text = "Cash Receipts"
        End If
    End Sub
    ''' <summary>
    ''' Runs from Load and whenever the selected database changes. It points the form at the selected database, reads its version for the
    ''' SITE_ID choice, reloads bank accounts and resets both dates to today.
    ''' </summary>
    Private Sub STARTING()
        Try
            ' Calls made during Load, before the grids are set up, are ignored; Load calls this
            ' again once FormLoaded is True.
            If Not FormLoaded Then Exit Sub

            ' Connects as SYSADM to the server named in settings and to the database currently
            ' shown in the combo, with a 15 second connect timeout.
            CstringSysadmCashAnalysis = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"

            oVisualInfoAllApps.ConnectionStringSysadmSql = CstringSysadmCashAnalysis
            oVisualInfoAllApps.RefreshVisualInfo()

            ' Versions below 709 use queries that do not select SITE_ID, so the column is hidden
            ' in both grids. Both refresh methods choose their query by the same threshold.
            If oVisualInfoAllApps.DbVersion < 709 Then
                'hide site col
                Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                Me.DGV_CASH_RECEIPTS.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
            Else
                Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
                Me.DGV_CASH_RECEIPTS.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
            End If


            ' The adapter's connection is repointed before Fill, so the bank account list comes
            ' from the newly selected database.
            Me.BANK_ACCOUNTTableAdapter.Connection.ConnectionString = CstringSysadmCashAnalysis
            Me.BANK_ACCOUNTTableAdapter.Fill(Me.DsCashAnalysis.BANK_ACCOUNT)

            ' If the dates actually change, their ValueChanged handler empties any rows loaded
            ' from the previous database.
            CAL_START.Value = Today
            CAL_END.Value = Today

        Catch ex As Exception
            MsgBox("Error while changing databases" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub called from the toolbar. After validation it locks the inputs and awaits the two
    ''' workers one after the other, then formats both grids and updates the caption counts.
    ''' </summary>
    Private Async Sub RefreshData()
        If RefreshRunning Then Exit Sub
        ' Created here on the UI thread, so reports posted from the worker tasks are marshalled
        ' back to it.
        oProgressIndicator = New Progress(Of TorroRo.ProgressMsgWithPercentage)(AddressOf ProgressChange)
        oProgressMsgWithPercentage = New TorroRo.ProgressMsgWithPercentage
        ' Text shorter than two characters, including empty text, counts as no account selected.
        ' The query parameter later takes the combo's Value, not its Text.
        If CMBO_BANK_ACC.Text.Length < 2 Then
            MsgBox("Please select a Bank Account.", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        ' Example: "12A" is rejected, while "1234" passes and later limits disbursements to cheque
        ' 1234. Empty text skips this check.
        If TB_CHEQUE_NO.TextLength > 0 And Not (IsNumeric(TB_CHEQUE_NO.Text)) Then
            MsgBox("The Check field can only contain numbers", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        m_Progress = New FProgress
        m_Progress.Show()
        ' Tracks whether EndUpdate is still owed. The Catch block ends the grid updates only if
        ' the success path has not already done so, so EndUpdate runs once for each BeginUpdate.
        Dim bGridsUpdating As Boolean = True
        DGV_CASH_DISBURSEMENTS.BeginUpdate()
        DGV_CASH_RECEIPTS.BeginUpdate()
        ' Set only after validation, so the early exits above never leave the flag stuck at True.
        RefreshRunning = True
        ' Disables every control whose change handler empties the tables or switches database, so
        ' none of them can change while the workers fill the tables.
        SetFilterInputsEnabled(False)
        Try
            ' Receipts start only after disbursements finish, and both Object results are
            ' discarded. RefreshCashDisbursements shows its own message and returns on error, so
            ' the run goes on to receipts. RefreshCashReceipts rethrows, which lands in the Catch
            ' below.
            Await Task.Run(Function() RefreshCashDisbursements(oProgressIndicator))
            Await Task.Run(Function() RefreshCashReceipts(oProgressIndicator))
            ' Grid painting resumes only after both tables are filled; the centering and
            ' formatting calls below then run on the filled rows.
            DGV_CASH_DISBURSEMENTS.EndUpdate()
            DGV_CASH_RECEIPTS.EndUpdate()
            bGridsUpdating = False
            CenterVerticallyCellsNotMerged(DGV_CASH_DISBURSEMENTS)
            CenterVerticallyCellsNotMerged(DGV_CASH_RECEIPTS)
            Format_DGV_AfterLogicExtender(DGV_CASH_DISBURSEMENTS)
            Format_DGV_AfterLogicExtender(DGV_CASH_RECEIPTS)
            UpdateRowsCount()
        Catch ex As Exception
            If bGridsUpdating Then
                DGV_CASH_DISBURSEMENTS.EndUpdate()
                DGV_CASH_RECEIPTS.EndUpdate()
            End If
            ' The progress window normally closes on the final 9999 report; on error that report
            ' is never sent, so the window is closed here.
            If Not IsNothing(m_Progress) Then
                m_Progress.Close()
                m_Progress = Nothing
            End If
            MsgBox("Error while Refreshing Cash data. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' Exit Sub still runs the Finally block, which re-enables the filters and clears
            ' RefreshRunning.
            Exit Sub
        Finally
            SetFilterInputsEnabled(True)
            RefreshRunning = False
        End Try
    End Sub
    ''' <summary>
    ''' Builds the date, cleared-flag and cheque-number filters from the form, picks the query text
    ''' by database version and fills CASH_DISB. It then runs the active extended queries for its
    ''' grid and reports progress at 10, 25 and 40.
    ''' </summary>
    Private Function RefreshCashDisbursements(oProgress As IProgress(Of TorroRo.ProgressMsgWithPercentage)) As Object
        Try
            Dim clear_DateStart As Date
            Dim clear_DateEnd As Date

            Dim post_DateStart As Date
            Dim post_DateEnd As Date

            Dim clearedStr As String

            'CHECK DATES AND SET VARIABLES ACCORDING TO UNCLEARED CHEQUES CHK
            If CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = True Then
                post_DateStart = CAL_START.Value
                post_DateEnd = CAL_END.Value
                ' The wide bounds use 1/1, which reads the same whichever day-month order the
                ' culture applies when the string is converted to Date.
                clear_DateStart = "1/1/1900"
                clear_DateEnd = "1/1/2200"
                clearedStr = "%"
            Else
                post_DateStart = "1/1/1900"
                post_DateEnd = "1/1/2200"
                clear_DateStart = CAL_START.Value
                clear_DateEnd = CAL_END.Value
                clearedStr = "Y"
            End If

            Dim cheque_NoStart As Integer
            Dim cheque_NoEnd As Integer

            ' Empty field: 0 to 999999999 covers every cheque number. Otherwise both bounds equal
            ' the typed number, so BETWEEN 1234 AND 1234 matches one cheque. Rows with a NULL
            ' CHECK_NO still pass through the query's OR CHECK_NO IS NULL.
            If TB_CHEQUE_NO.TextLength < 1 Then
                cheque_NoStart = 0
                cheque_NoEnd = 999999999
            Else
                ' A number outside the Integer range fails this conversion and ends in this
                ' method's Catch.
                cheque_NoStart = TB_CHEQUE_NO.Value
                cheque_NoEnd = TB_CHEQUE_NO.Value
            End If

            oProgressMsgWithPercentage.Msg = "Getting Cash Disbursements"
            oProgressMsgWithPercentage.Percentage = 10
            oProgress.Report(oProgressMsgWithPercentage)
            Dim sSqlDisbursements1 As String
            ' Both query texts filter the same way; the newer one also selects SITE_ID and nests
            ' the ACCOUNT join differently. The DECLARE and SET lines inside are SQL comments; the
            ' real values come from the parameters added below. One row is returned per voucher
            ' line paid, so ChequeAmount repeats on each line of the same cheque. Disbursements
            ' with a VOID_DATE are excluded, and a missing cleared or posting date counts as the
            ' current time.
            If oVisualInfoAllApps.DbVersion < 709 Then
                ' VENDOR_PAYMENT_FILTER comes from a user-defined field. The inner subquery finds
                ' the definition row (DOCUMENT_ID NULL) for program VMVNDMNT with the given label.
                ' The outer part takes the value rows that share its ID, keyed by vendor, and
                ' vendors with no value get NULL. CHECK_NO_REF falls back to CONTROL_NO when
                ' CHECK_NO is NULL.
                sSqlDisbursements1 = <s><![CDATA[
  --DECLARE	@oCHECK_NO_START INT
--		,@oCHECK_NO_END INT
--		,@oBANK_ACCOUNT_ID VARCHAR(15)
--		,@oCLEARED VARCHAR(15)
--		,@oCLEARED_DATE_START DATETIME
--		,@oCLEARED_DATE_END DATETIME
--		,@oPOSTING_DATE_START DATETIME
--		,@oPOSTING_DATE_END DATETIME

--SET @oCHECK_NO_START = 0
--SET @oCHECK_NO_END = 99999999
--SET @oBANK_ACCOUNT_ID = 'BankBos'
--SET @oCLEARED = '%'
--SET @oCLEARED_DATE_START = '1/1/2000'
--SET @oCLEARED_DATE_END = '1/1/2100'
--SET @oPOSTING_DATE_START = '1/1/2010'
--SET @oPOSTING_DATE_END = '1/1/2020'

SELECT        CASH_DISBURSEMENT.PAYMENT_METHOD, CASH_DISBURSEMENT.CHECK_DATE, CASH_DISBURSEMENT.CONTROL_NO, CASH_DISBURSEMENT.CHECK_NO, ISNULL(CASH_DISBURSEMENT.CHECK_NO, 
                         CASH_DISBURSEMENT.CONTROL_NO) AS CHECK_NO_REF, CASH_DISBURSEMENT.PAYMENT_FILENAME, CASH_DISBURSEMENT.STATUS, CASH_DISBURSEMENT.BANK_ACCOUNT_ID, CASH_DISBURSEMENT.VENDOR_ID, 
                         CASH_DISBURSEMENT.AMOUNT AS ChequeAmount, CASH_DISBURSEMENT.CURRENCY_ID AS ChequeCurrency, CASH_DISBURSEMENT.VOID_DATE, PAYABLE.VOUCHER_ID, PAYABLE_LINE.LINE_NO AS VOUCHER_LN, 
                         PAYABLE_LINE.PURC_ORDER_ID, PAYABLE_LINE.PURC_ORDER_LINE_NO, PAYABLE_LINE.AMOUNT AS VoucherAmount, PAYABLE_LINE.FIXED_CHARGE AS VoucherFixedCharge, 
                         PAYABLE_LINE.AMOUNT + PAYABLE_LINE.FIXED_CHARGE AS VoucherTotalAmount, PAYABLE.CURRENCY_ID AS VoucherCurrency, PAYABLE_LINE.GL_ACCOUNT_ID AS VoucherGLAccountId, 
                         ACCOUNT.DESCRIPTION AS VoucherGLAccountDesc, PAYABLE_LINE.REFERENCE AS VoucherRef, PURC_ORDER_LINE.PART_ID, PURC_ORDER_LINE.SERVICE_ID, PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID, 
                         CASH_DISBURSEMENT.NAME AS VendorName, ISNULL(CASH_DISBURSEMENT.CLEARED, '') AS Cleared, CASH_DISBURSEMENT.CLEARED_DATE, CASH_DISBURSEMENT.POSTING_DATE, 
                         VENDOR.PAYMENT_METHOD AS VENDOR_PAYMENT_METHOD, A.VendorStandardEntryClassCode AS VENDOR_PAYMENT_FILTER
FROM            ACCOUNT RIGHT OUTER JOIN
                         PAYABLE LEFT OUTER JOIN
                         VENDOR ON PAYABLE.VENDOR_ID = VENDOR.ID RIGHT OUTER JOIN
                         CASH_DISBURSEMENT LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS VendorStandardEntryClassCode
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'TORSATRA ACH Class Code')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS A ON CASH_DISBURSEMENT.VENDOR_ID = A.VENDOR_ID LEFT OUTER JOIN
                         CASH_DISBURSE_LINE ON CASH_DISBURSEMENT.BANK_ACCOUNT_ID = CASH_DISBURSE_LINE.BANK_ACCOUNT_ID AND CASH_DISBURSEMENT.CONTROL_NO = CASH_DISBURSE_LINE.CONTROL_NO ON 
                         PAYABLE.VOUCHER_ID = CASH_DISBURSE_LINE.VOUCHER_ID LEFT OUTER JOIN
                         PURC_ORDER_LINE RIGHT OUTER JOIN
                         PAYABLE_LINE ON PURC_ORDER_LINE.LINE_NO = PAYABLE_LINE.PURC_ORDER_LINE_NO AND PURC_ORDER_LINE.PURC_ORDER_ID = PAYABLE_LINE.PURC_ORDER_ID ON 
                         PAYABLE.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID ON ACCOUNT.ID = PAYABLE_LINE.GL_ACCOUNT_ID
WHERE        (CASH_DISBURSEMENT.VOID_DATE IS NULL) AND (CASH_DISBURSEMENT.CHECK_NO BETWEEN @oCHECK_NO_START AND @oCHECK_NO_END OR
                         CASH_DISBURSEMENT.CHECK_NO IS NULL) AND (CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (ISNULL(CASH_DISBURSEMENT.CLEARED, '') LIKE @oCLEARED) AND 
                         (ISNULL(CASH_DISBURSEMENT.CLEARED_DATE, GETDATE()) BETWEEN @oCLEARED_DATE_START AND @oCLEARED_DATE_END) AND (ISNULL(CASH_DISBURSEMENT.POSTING_DATE, GETDATE()) BETWEEN 
                         @oPOSTING_DATE_START AND @oPOSTING_DATE_END)
 ]]></s>.Value
            Else
                'SITE_ID version:
                sSqlDisbursements1 = <s><![CDATA[

--DECLARE	@oCHECK_NO_START INT
--		,@oCHECK_NO_END INT
--		,@oBANK_ACCOUNT_ID VARCHAR(15)
--		,@oCLEARED VARCHAR(15)
--		,@oCLEARED_DATE_START DATETIME
--		,@oCLEARED_DATE_END DATETIME
--		,@oPOSTING_DATE_START DATETIME
--		,@oPOSTING_DATE_END DATETIME

--SET @oCHECK_NO_START = 0
--SET @oCHECK_NO_END = 99999999
--SET @oBANK_ACCOUNT_ID = 'BankBos'
--SET @oCLEARED = '%'
--SET @oCLEARED_DATE_START = '1/1/2000'
--SET @oCLEARED_DATE_END = '1/1/2100'
--SET @oPOSTING_DATE_START = '1/1/2010'
--SET @oPOSTING_DATE_END = '1/1/2020'

SELECT        CASH_DISBURSEMENT.SITE_ID, CASH_DISBURSEMENT.PAYMENT_METHOD, CASH_DISBURSEMENT.CHECK_DATE, CASH_DISBURSEMENT.CONTROL_NO, CASH_DISBURSEMENT.CHECK_NO, 
                         ISNULL(CASH_DISBURSEMENT.CHECK_NO, CASH_DISBURSEMENT.CONTROL_NO) AS CHECK_NO_REF, CASH_DISBURSEMENT.PAYMENT_FILENAME, CASH_DISBURSEMENT.STATUS, 
                         CASH_DISBURSEMENT.BANK_ACCOUNT_ID, CASH_DISBURSEMENT.VENDOR_ID, CASH_DISBURSEMENT.AMOUNT AS ChequeAmount, CASH_DISBURSEMENT.CURRENCY_ID AS ChequeCurrency, 
                         CASH_DISBURSEMENT.VOID_DATE, PAYABLE.VOUCHER_ID, PAYABLE_LINE.LINE_NO AS VOUCHER_LN, PAYABLE_LINE.PURC_ORDER_ID, PAYABLE_LINE.PURC_ORDER_LINE_NO, 
                         PAYABLE_LINE.AMOUNT AS VoucherAmount, PAYABLE_LINE.FIXED_CHARGE AS VoucherFixedCharge, PAYABLE_LINE.AMOUNT + PAYABLE_LINE.FIXED_CHARGE AS VoucherTotalAmount, 
                         PAYABLE.CURRENCY_ID AS VoucherCurrency, PAYABLE_LINE.GL_ACCOUNT_ID AS VoucherGLAccountId, ACCOUNT.DESCRIPTION AS VoucherGLAccountDesc, PAYABLE_LINE.REFERENCE AS VoucherRef, 
                         PURC_ORDER_LINE.PART_ID, PURC_ORDER_LINE.SERVICE_ID, PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID, CASH_DISBURSEMENT.NAME AS VendorName, ISNULL(CASH_DISBURSEMENT.CLEARED, N'') AS Cleared, 
                         CASH_DISBURSEMENT.CLEARED_DATE, CASH_DISBURSEMENT.POSTING_DATE, VENDOR.PAYMENT_METHOD AS VENDOR_PAYMENT_METHOD, A.VendorStandardEntryClassCode AS VENDOR_PAYMENT_FILTER
FROM            PAYABLE LEFT OUTER JOIN
                         VENDOR ON PAYABLE.VENDOR_ID = VENDOR.ID RIGHT OUTER JOIN
                         CASH_DISBURSEMENT LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS VendorStandardEntryClassCode
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'TORSATRA ACH Class Code')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS A ON CASH_DISBURSEMENT.VENDOR_ID = A.VENDOR_ID LEFT OUTER JOIN
                         CASH_DISBURSE_LINE ON CASH_DISBURSEMENT.BANK_ACCOUNT_ID = CASH_DISBURSE_LINE.BANK_ACCOUNT_ID AND CASH_DISBURSEMENT.CONTROL_NO = CASH_DISBURSE_LINE.CONTROL_NO ON 
                         PAYABLE.VOUCHER_ID = CASH_DISBURSE_LINE.VOUCHER_ID LEFT OUTER JOIN
                         PURC_ORDER_LINE RIGHT OUTER JOIN
                         ACCOUNT RIGHT OUTER JOIN
                         PAYABLE_LINE ON ACCOUNT.ID = PAYABLE_LINE.GL_ACCOUNT_ID ON PURC_ORDER_LINE.LINE_NO = PAYABLE_LINE.PURC_ORDER_LINE_NO AND 
                         PURC_ORDER_LINE.PURC_ORDER_ID = PAYABLE_LINE.PURC_ORDER_ID ON PAYABLE.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID
WHERE        (CASH_DISBURSEMENT.VOID_DATE IS NULL) AND (CASH_DISBURSEMENT.CHECK_NO BETWEEN @oCHECK_NO_START AND @oCHECK_NO_END OR
                         CASH_DISBURSEMENT.CHECK_NO IS NULL) AND (CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (ISNULL(CASH_DISBURSEMENT.CLEARED, N'') LIKE @oCLEARED) AND 
                         (ISNULL(CASH_DISBURSEMENT.CLEARED_DATE, GETDATE()) BETWEEN @oCLEARED_DATE_START AND @oCLEARED_DATE_END) AND (ISNULL(CASH_DISBURSEMENT.POSTING_DATE, GETDATE()) BETWEEN 
                         @oPOSTING_DATE_START AND @oPOSTING_DATE_END)

 ]]></s>.Value
            End If

            ' No connection is set on the command; the fill helper receives the connection string
            ' separately.
            Dim cmd As New System.Data.SqlClient.SqlCommand
            cmd.CommandText = sSqlDisbursements1

            'started adding params
            cmd.Parameters.Add("@oCHECK_NO_START", SqlDbType.Int)
            cmd.Parameters.Add("@oCHECK_NO_END", SqlDbType.Int)
            cmd.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
            cmd.Parameters.Add("@oCLEARED", SqlDbType.VarChar)
            cmd.Parameters.Add("@oCLEARED_DATE_START", SqlDbType.DateTime)
            cmd.Parameters.Add("@oCLEARED_DATE_END", SqlDbType.DateTime)
            cmd.Parameters.Add("@oPOSTING_DATE_START", SqlDbType.DateTime)
            cmd.Parameters.Add("@oPOSTING_DATE_END", SqlDbType.DateTime)

            cmd.Parameters("@oCHECK_NO_START").Value = cheque_NoStart
            cmd.Parameters("@oCHECK_NO_END").Value = cheque_NoEnd
            ' The bank account is compared with LIKE, so the combo value is matched as a pattern
            ' rather than by equality.
            cmd.Parameters("@oBANK_ACCOUNT_ID").Value = CMBO_BANK_ACC.Value
            cmd.Parameters("@oCLEARED").Value = clearedStr
            cmd.Parameters("@oCLEARED_DATE_START").Value = clear_DateStart
            cmd.Parameters("@oCLEARED_DATE_END").Value = clear_DateEnd
            cmd.Parameters("@oPOSTING_DATE_START").Value = post_DateStart
            cmd.Parameters("@oPOSTING_DATE_END").Value = post_DateEnd

            ' Fills the CASH_DISB table that the disbursements grid shows.
            GenericTableFillerSql(DsCashAnalysis.CASH_DISB, cmd, CstringSysadmCashAnalysis, True)
            cmd = Nothing
            ' Half-second pause on the worker thread before the next progress report.
            System.Threading.Thread.Sleep(500)
            oProgressMsgWithPercentage.Msg = "Running Logic Extender"
            oProgressMsgWithPercentage.Percentage = 25
            oProgress.Report(oProgressMsgWithPercentage)
            ' Extended queries run only when some are configured, and only active ones for the
            ' Audits_Financial module are passed for the disbursements grid. The LINQ query is
            ' evaluated when the helper enumerates it.
            If AppSettings.ExtendedQueries.Count > 0 Then
                Dim oExtendedQueriesListFcash = From x As BravoBex.LogicExtender.ExtendedQuery In AppSettings.ExtendedQueries Where x.Module = Settings_eBoard.AppModule.Audits_Financial And x.IsActive = True
                AddInfoWithLogicExtenderCommon(oExtendedQueriesListFcash, DsCashAnalysis.CASH_DISB, DGV_CASH_DISBURSEMENTS, CstringSysadmCashAnalysis, Nothing, oProgress)
            End If
            oProgressMsgWithPercentage.Msg = "Finished Logic Extender"
            oProgressMsgWithPercentage.Percentage = 40
            oProgress.Report(oProgressMsgWithPercentage)
        Catch ex As Exception
            ' Errors here are shown and swallowed: the function returns Nothing, and RefreshData
            ' goes on to receipts with whatever CASH_DISB holds.
            MsgBox("Error while refreshing data..." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "TORSATRA365")
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Receipt counterpart of RefreshCashDisbursements. It fills CASH_RECEIPTS with the same date
    ''' and cleared mapping but no cheque filter, reports 50, 70 and 100, then sends the 9999
    ''' closing report.
    ''' </summary>
    Private Function RefreshCashReceipts(oProgress As IProgress(Of TorroRo.ProgressMsgWithPercentage)) As Object
        Try
            Dim clear_DateStart As Date
            Dim clear_DateEnd As Date

            Dim post_DateStart As Date
            Dim post_DateEnd As Date

            Dim clearedStr As String

            'CHECK DATES AND SET VARIABLES ACCORDING TO UNCLEARED CHEQUES CHK
            If CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = True Then
                post_DateStart = CAL_START.Value
                post_DateEnd = CAL_END.Value
                clear_DateStart = "1/1/1900"
                clear_DateEnd = "1/1/2200"
                clearedStr = "%"
            Else
                post_DateStart = "1/1/1900"
                post_DateEnd = "1/1/2200"
                clear_DateStart = CAL_START.Value
                clear_DateEnd = CAL_END.Value
                clearedStr = "Y"
            End If

            oProgressMsgWithPercentage.Msg = "Getting Cash Receipts"
            oProgressMsgWithPercentage.Percentage = 50
            oProgress.Report(oProgressMsgWithPercentage)
            Dim sSqlReceipts1 As String
            ' The two texts differ only in CASH_RECEIPT.SITE_ID. Receipts with STATUS 'X' are
            ' excluded, a missing posting date is returned as the current time, and rows are
            ' ordered by posting date, customer, check date and check id.
            If oVisualInfoAllApps.DbVersion < 709 Then
                'no site_id
                sSqlReceipts1 = <s><![CDATA[

--DECLARE	@oBANK_ACCOUNT_ID VARCHAR(15)
--		,@oCLEARED VARCHAR(15)
--		,@oPOSTING_DATE_START DATETIME
--		,@oPOSTING_DATE_END DATETIME

--SET @oBANK_ACCOUNT_ID = 'BankBos'
--SET @oCLEARED = '%'
--SET @oPOSTING_DATE_START = '1/1/2010'
--SET @oPOSTING_DATE_END = '1/1/2020'

SELECT        CASH_RECEIPT.BANK_ACCOUNT_ID, ISNULL(CASH_RECEIPT.POSTING_DATE, GETDATE()) AS POSTING_DATE, BANK_DEPOSIT.DEPOSIT_ID, ISNULL(BANK_DEPOSIT.CLEARED, '') AS Cleared,
                         BANK_DEPOSIT.CLEARED_DATE, CASH_RECEIPT.CUSTOMER_ID, CUSTOMER.NAME AS CustomerName, CASH_RECEIPT.CHECK_DATE, CASH_RECEIPT.CHECK_ID,
                         CASH_RECEIPT.AMOUNT AS CHECK_AMOUNT, CASH_RECEIPT.CURRENCY_ID AS CHECK_CURRENCY_ID, CUSTOMER.USER_1 AS CUSTOMER_USER_1
FROM            BANK_DEPOSIT RIGHT OUTER JOIN
                         CUSTOMER RIGHT OUTER JOIN
                         CASH_RECEIPT ON CUSTOMER.ID = CASH_RECEIPT.CUSTOMER_ID ON BANK_DEPOSIT.BANK_ACCOUNT_ID = CASH_RECEIPT.BANK_ACCOUNT_ID AND
                         BANK_DEPOSIT.DEPOSIT_ID = CASH_RECEIPT.DEPOSIT_ID
WHERE        (CASH_RECEIPT.STATUS <> 'X') AND (CASH_RECEIPT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (ISNULL(CASH_RECEIPT.POSTING_DATE, GETDATE()) BETWEEN @oPOSTING_DATE_START AND
                         @oPOSTING_DATE_END) AND (ISNULL(BANK_DEPOSIT.CLEARED, '') LIKE @oCLEARED) AND (ISNULL(BANK_DEPOSIT.CLEARED_DATE, GETDATE()) BETWEEN @oCLEARED_DATE_START AND
                         @oCLEARED_DATE_END)
ORDER BY POSTING_DATE, CASH_RECEIPT.CUSTOMER_ID, CASH_RECEIPT.CHECK_DATE, CASH_RECEIPT.CHECK_ID

 ]]></s>.Value
            Else
                'with site_id
                sSqlReceipts1 = <s><![CDATA[

 SELECT        CASH_RECEIPT.SITE_ID, CASH_RECEIPT.BANK_ACCOUNT_ID, ISNULL(CASH_RECEIPT.POSTING_DATE, GETDATE()) AS POSTING_DATE, BANK_DEPOSIT.DEPOSIT_ID, ISNULL(BANK_DEPOSIT.CLEARED, '')
                         AS Cleared, BANK_DEPOSIT.CLEARED_DATE, CASH_RECEIPT.CUSTOMER_ID, CUSTOMER.NAME AS CustomerName, CASH_RECEIPT.CHECK_DATE, CASH_RECEIPT.CHECK_ID,
                         CASH_RECEIPT.AMOUNT AS CHECK_AMOUNT, CASH_RECEIPT.CURRENCY_ID AS CHECK_CURRENCY_ID, CUSTOMER.USER_1 AS CUSTOMER_USER_1
FROM            BANK_DEPOSIT RIGHT OUTER JOIN
                         CUSTOMER RIGHT OUTER JOIN
                         CASH_RECEIPT ON CUSTOMER.ID = CASH_RECEIPT.CUSTOMER_ID ON BANK_DEPOSIT.BANK_ACCOUNT_ID = CASH_RECEIPT.BANK_ACCOUNT_ID AND
                         BANK_DEPOSIT.DEPOSIT_ID = CASH_RECEIPT.DEPOSIT_ID
WHERE        (CASH_RECEIPT.STATUS <> 'X') AND (CASH_RECEIPT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (ISNULL(CASH_RECEIPT.POSTING_DATE, GETDATE()) BETWEEN @oPOSTING_DATE_START AND
                         @oPOSTING_DATE_END) AND (ISNULL(BANK_DEPOSIT.CLEARED, '') LIKE @oCLEARED) AND (ISNULL(BANK_DEPOSIT.CLEARED_DATE, GETDATE()) BETWEEN @oCLEARED_DATE_START AND
                         @oCLEARED_DATE_END)
ORDER BY POSTING_DATE, CASH_RECEIPT.CUSTOMER_ID, CASH_RECEIPT.CHECK_DATE, CASH_RECEIPT.CHECK_ID

 ]]></s>.Value
            End If


            Dim cmd As New System.Data.SqlClient.SqlCommand
            cmd.CommandText = sSqlReceipts1

            'started adding params
            cmd.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
            ' There are no cheque parameters: the receipt query has no cheque-number filter, so
            ' TB_CHEQUE_NO affects disbursements only.
            cmd.Parameters.Add("@oCLEARED", SqlDbType.VarChar)
            cmd.Parameters.Add("@oCLEARED_DATE_START", SqlDbType.DateTime)
            cmd.Parameters.Add("@oCLEARED_DATE_END", SqlDbType.DateTime)
            cmd.Parameters.Add("@oPOSTING_DATE_START", SqlDbType.DateTime)
            cmd.Parameters.Add("@oPOSTING_DATE_END", SqlDbType.DateTime)

            cmd.Parameters("@oBANK_ACCOUNT_ID").Value = CMBO_BANK_ACC.Value
            cmd.Parameters("@oCLEARED").Value = clearedStr
            cmd.Parameters("@oCLEARED_DATE_START").Value = clear_DateStart
            cmd.Parameters("@oCLEARED_DATE_END").Value = clear_DateEnd
            cmd.Parameters("@oPOSTING_DATE_START").Value = post_DateStart
            cmd.Parameters("@oPOSTING_DATE_END").Value = post_DateEnd

            ' Fills the CASH_RECEIPTS table bound to the receipts grid.
            GenericTableFillerSql(DsCashAnalysis.CASH_RECEIPTS, cmd, CstringSysadmCashAnalysis, True)
            cmd = Nothing

            System.Threading.Thread.Sleep(500)
            oProgressMsgWithPercentage.Msg = "Running Logic Extender"
            oProgressMsgWithPercentage.Percentage = 70
            oProgress.Report(oProgressMsgWithPercentage)
            ' Only active extended queries for the Receivables module are applied to the receipts
            ' grid.
            If AppSettings.ExtendedQueries.Count > 0 Then
                Dim oExtendedQueriesListFcash = From x As BravoBex.LogicExtender.ExtendedQuery In AppSettings.ExtendedQueries Where x.Module = Settings_eBoard.AppModule.Receivables And x.IsActive = True
                AddInfoWithLogicExtenderCommon(oExtendedQueriesListFcash, DsCashAnalysis.CASH_RECEIPTS, DGV_CASH_RECEIPTS, CstringSysadmCashAnalysis, Nothing, oProgress)

            End If
            oProgressMsgWithPercentage.Msg = "Finished Logic Extender"
            ' At 100 the bar is full. After a one-second pause 9999 is reported, and
            ' ProgressChange treats any value above 1000 as the signal to close the progress
            ' window.
            oProgressMsgWithPercentage.Percentage = 100
            oProgress.Report(oProgressMsgWithPercentage)
            System.Threading.Thread.Sleep(1000)
            oProgressMsgWithPercentage.Msg = "Finished Process"
            oProgressMsgWithPercentage.Percentage = 9999
            oProgress.Report(oProgressMsgWithPercentage)
        Catch ex As Exception
            ' Unlike the disbursements step, the error is rethrown after the message.
            ' RefreshData's Catch then ends the grid updates, closes the progress window and shows
            ' a second message.
            MsgBox("Error while refreshing CASH RECEIPTS." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "TORSATRA365")
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Empties both dataset tables and with them the bound grids. The caption counts are refreshed
    ''' only when the tab control already has tabs, because UpdateRowsCount looks tabs up by key.
    ''' </summary>
    Private Sub CLEAR_DATA()
        Me.DsCashAnalysis.CASH_DISB.Clear()
        Me.DsCashAnalysis.CASH_RECEIPTS.Clear()
        If UltraTabControl1.Tabs.Count = 0 Then
        Else
            UpdateRowsCount()
        End If
    End Sub

    ''' <summary>
    ''' Locks or unlocks every filter input together; RefreshData calls it with False before the
    ''' workers start and with True in its Finally block.
    ''' </summary>
    Private Sub SetFilterInputsEnabled(bEnabled As Boolean)
        CAL_START.Enabled = bEnabled
        CAL_END.Enabled = bEnabled
        CMBO_BANK_ACC.Enabled = bEnabled
        CMBO_DATABASES.Enabled = bEnabled
        TB_CHEQUE_NO.Enabled = bEnabled
        CHK_INCLUDE_UNCLEARED_CHEQUES.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through the Progress(Of T) reporter. A percentage above 1000 is the
    ''' closing signal sent at the end of receipts; any other report updates the window's message
    ''' and bar. Once m_Progress is Nothing, later reports are ignored.
    ''' </summary>
    Private Sub ProgressChange(oMyProgress As TorroRo.ProgressMsgWithPercentage)
        If Not IsNothing(m_Progress) Then
            If oMyProgress.Percentage > 1000 Then
                ' Making the window fully transparent before Close hides it at once.
                m_Progress.Opacity = 0
                m_Progress.Close()
                m_Progress = Nothing
            Else
                m_Progress.SHOW_PROGRESS(oMyProgress.Msg, oProgressMsgWithPercentage.Percentage)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Tab captions carry row counts. Each caption goes to GetDgvRowCount_Common2 with its base
    ''' title and grid, and the resulting TempString replaces the caption. Tabs are found by key, so
    ''' both keys must exist.
    ''' </summary>
    Private Sub UpdateRowsCount()
        Dim oursHeader As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim TempString As String = ""
        oursHeader = UltraTabControl1.Tabs("Cash Disbursements")
        TempString = oursHeader.Text
        GetDgvRowCount_Common2(TempString, "Cash Disbursements", DGV_CASH_DISBURSEMENTS, False, False, False)
        oursHeader.Text = TempString
        oursHeader = UltraTabControl1.Tabs("Cash Receipts")
        TempString = oursHeader.Text
        GetDgvRowCount_Common2(TempString, "Cash Receipts", DGV_CASH_RECEIPTS, False, False, False)
        oursHeader.Text = TempString
    End Sub

    ''' <summary>
    ''' Dispatches on the tool key. Refresh starts RefreshData without awaiting it, so the click
    ''' returns while the queries run.
    ''' </summary>
    Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick
        Dim toolClicked As Infragistics.Win.UltraWinToolbars.ToolBase = e.Tool
        Select Case toolClicked.Key
            Case "Refresh"
                RefreshData()
            Case "Export to Excel"
                ' Export and print act on the grid of the selected tab.
                If UltraTabControl1.SelectedTab.Key = "Cash Disbursements" Then
                    ExcelExporterCommon(DGV_CASH_DISBURSEMENTS, "", False)
                Else
                    ExcelExporterCommon(DGV_CASH_RECEIPTS, "", False)
                End If

            Case "Print"


                Try
                    If UltraTabControl1.SelectedTab.Key = "Cash Disbursements" Then
                        ' PUBLIC_GENERIC_DGV is a shared variable that is set to the selected grid
                        ' before the preview opens.
                        PUBLIC_GENERIC_DGV = DGV_CASH_DISBURSEMENTS
                    Else
                        PUBLIC_GENERIC_DGV = DGV_CASH_RECEIPTS
                    End If
                    PUBLIC_GENERIC_DGV.PrintPreview()
                Catch ex As Exception
                    MsgBox("Error while generating quick print" & vbCrLf & ex.Message)
                End Try

            Case "Remove Filters"
                ' Clears the band 0 column filters on both grids regardless of the selected tab,
                ' then recounts the captions.
                DGV_CASH_DISBURSEMENTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_CASH_RECEIPTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                UpdateRowsCount()
        End Select
    End Sub
    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        ' Sets the flag and closes the form. FormClosing still saves the current layouts, but the
        ' next Load skips reading them and then clears the flag.
        oRESET_GRID_LAYOUTS_FCash = True
        Me.Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout... ", MsgBoxStyle.Information, "TORSATRA365")
    End Sub

End Class
