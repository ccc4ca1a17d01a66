' Builds MT103-style wire transfer text files from disbursements read by SQL, then records in the
' database which payments each file holds. Picking an account validates its settings through
' Step_2, which sets oReadyToRun. Refreshing runs Step_1, which reloads CASH_DISBURSEMENT and
' marks rows lacking bank data. The create button runs Step_3, which turns each flagged row into
' tagged text rows in TORSATRA_WIRE_TRANSFER_MT103 and writes them to a dated subfolder. Only when
' the user confirms is PAYMENT_FILENAME stamped with the prefix flag and file name; otherwise the
' file is renamed as cancelled.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO
Imports BravoBex
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Public Class F_11_WireTransfers
    ''' <summary>
    ''' Scratch buffer for building the multi-line missing-bank-info message in Step_3; reused
    ''' across calls and overwritten each time.
    ''' </summary>
    Private oMSG As String = ""
    ''' <summary>
    ''' Shared text for error messages that are both logged with LOG_TO_FILE and shown to the user.
    ''' </summary>
    Private oLOG_MSG As String = ""
    ''' <summary>
    ''' Marks a payment as already placed in a file. It is written at the start of PAYMENT_FILENAME,
    ''' matched by LIKE in the SQL to produce WasAlreadyInACHFile, and stripped again when looking
    ''' up a file on disk.
    ''' </summary>
    Private ReadOnly oTORSATRA_PREFIX_FLAG As String = "..."
    ''' <summary>
    ''' Set by Step_2_PrepareToRunWireTransfer: True only when every required setting of the chosen
    ''' account passed. Step_1 reads it right after calling Step_0 and stops if it is False.
    ''' </summary>
    Private oReadyToRun As Boolean = True
    ''' <summary>
    ''' While True, CmboWireTransfersAccounts_ValueChanged returns at once. This stops the value
    ''' changes caused by clearing and refilling the combo items from clearing data and
    ''' re-validating part way through a reload.
    ''' </summary>
    Private oReloadingAccounts As Boolean = False


    Private Sub F_11_WireTransfers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Filling the combo can select its only item. That raises ValueChanged, which clears
            ' data and validates settings before the rest of Load has run.
            LoadWireTransferSettings()

            DT_ChequeDate.Value = Today.Date
            ' The settlement date defaults to tomorrow. DT_SetlementDate_ValueChanged only rejects
            ' dates before today.
            DT_SettlementDate.Value = Today.Date.AddDays(1)

            ' When the reset checkbox set this flag, the saved layout is skipped once so the grid
            ' keeps its designer layout, and the flag is cleared. FormClosing still saves a layout
            ' each time the form closes.
            If oRESET_GRID_LAYOUTS_WIRE_TRANSFER Then
                oRESET_GRID_LAYOUTS_WIRE_TRANSFER = False
            Else
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(DGV_CASH_DISBURSEMENT_WIRE)
            End If

            For Each F In Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Bands(0).Summaries
                F.Appearance.TextHAlign = HAlign.Right
                ' Summary totals are right-aligned with a dollar sign and thousands separators,
                ' for example 1234.5 shows as $1,234.50.
                F.DisplayFormat = "${0:###,###,###.00}"
            Next

            ' The callback keeps LBL_TOT_ROWS_DGV in step with the grid; AfterRowFilterChanged and
            ' ClearData call the same method.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_CASH_DISBURSEMENT_WIRE, True, AddressOf UpdateGridRowCountLabelAction)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_WIRE_TRANSFER_RECORDS_HIDDEN, True)
            ' Adds the PAYEE_REF_CODE edit handlers. Load runs once per form instance, so the
            ' handlers are attached once.
            AddtionalFormatGridForWireTransfers(DGV_CASH_DISBURSEMENT_WIRE)

        Catch EX As Exception
            MsgBox("Error while opening Wire Transfer module " + vbCrLf + EX.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try

    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        TorroRo.InfraWinHelperExtensions.TorsatraAddMagicToDgv(Me.DGV_CASH_DISBURSEMENT_WIRE, Me.LBL_TOT_ROWS_DGV)
    End Sub


    Private Sub F_11_WireTransfers_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(DGV_CASH_DISBURSEMENT_WIRE)
    End Sub

    Private Sub DGV_CASH_DISBURSEMENT_WIRE_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_CASH_DISBURSEMENT_WIRE.AfterRowActivate

        Try
            ' Group-by rows carry no PAYMENT_FILENAME cell, so they are skipped.
            If DGV_CASH_DISBURSEMENT_WIRE.ActiveRow.IsGroupByRow Then Exit Sub

            'TBFileLink
            Dim oPATH_FOR_WIRE_TRANSFER_FILES As String = ""

            ' The folder comes from the settings of the account chosen in the combo. If that
            ' account has no folder path, the path stays empty and the search below finds nothing.
            Select Case CmboWireTransfersAccounts.Value
                Case "WireTransferMT103_1_Settings"
                    If AppSettings.WireTransferMT103_1_Settings.WireTransferFilesFolderPath IsNot Nothing Then oPATH_FOR_WIRE_TRANSFER_FILES = AppSettings.WireTransferMT103_1_Settings.WireTransferFilesFolderPath + "\"
                Case "WireTransferMT103_2_Settings"
                    If AppSettings.WireTransferMT103_2_Settings.WireTransferFilesFolderPath IsNot Nothing Then oPATH_FOR_WIRE_TRANSFER_FILES = AppSettings.WireTransferMT103_2_Settings.WireTransferFilesFolderPath + "\"
            End Select

            Dim oFileName As String = ""

            If Not IsNothing(DGV_CASH_DISBURSEMENT_WIRE.ActiveRow.Cells("PAYMENT_FILENAME").Value) Then
                ' The stored file name is the prefix flag followed by the file name without
                ' extension. Removing the flag and the "ACH_"/"IAT_" markers leaves the bare name,
                ' which GetSubfolderPathToFile then searches for with ".txt" added.
                oFileName = DGV_CASH_DISBURSEMENT_WIRE.ActiveRow.Cells("PAYMENT_FILENAME").Value.ToString.Replace(oTORSATRA_PREFIX_FLAG, "").Replace("ACH_", "").Replace("IAT_", "")
            End If
            Select Case CmboWireTransfersAccounts.Value
                Case "WireTransferMT103_1_Settings", "WireTransferMT103_2_Settings"
                    ' The link box shows the folder that holds the file, not the file itself. It
                    ' becomes empty when the file is not found under the account's folder.
                    TBFileLink.Text = GetSubfolderPathToFile(oPATH_FOR_WIRE_TRANSFER_FILES, oFileName)
            End Select

        Catch ex As Exception
            MsgBox("Error while selecting wire transfer row... " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try

    End Sub

  
    Private Sub CmboWireTransfersAccounts_BeforeDropDown(sender As Object, e As CancelEventArgs) Handles CmboWireTransfersAccounts.BeforeDropDown
        ' The current choice is saved because LoadWireTransferSettings clears the items, which can
        ' drop the selected value.
        Dim oCurrentValue As Object = CmboWireTransfersAccounts.Value
        oReloadingAccounts = True
        Try
            ' Settings may have changed since the last drop-down, so the items are rebuilt from
            ' AppSettings each time the list opens.
            LoadWireTransferSettings()
            ' The previous value is restored only if it is still one of the rebuilt items. An
            ' account whose friendly name was cleared stays unselected.
            If oCurrentValue IsNot Nothing AndAlso Not Object.Equals(CmboWireTransfersAccounts.Value, oCurrentValue) Then
                For Each oItem As ValueListItem In CmboWireTransfersAccounts.Items
                    If Object.Equals(oItem.DataValue, oCurrentValue) Then CmboWireTransfersAccounts.Value = oCurrentValue
                Next
            End If
        Finally
            ' The guard is released in Finally so a failed reload cannot leave ValueChanged
            ' switched off for good.
            oReloadingAccounts = False
        End Try
        ' ValueChanged was suppressed during the reload. When the final value differs from the one
        ' saved, the handler is run here once, so data is cleared and the new account's settings
        ' are validated.
        If Not Object.Equals(CmboWireTransfersAccounts.Value, oCurrentValue) Then CmboWireTransfersAccounts_ValueChanged(sender, EventArgs.Empty)
    End Sub

    Private Sub CmboWireTransfersAccounts_ValueChanged(sender As Object, e As EventArgs) Handles CmboWireTransfersAccounts.ValueChanged
        ' Ignores the intermediate changes made while items are being rebuilt in
        ' CmboWireTransfersAccounts_BeforeDropDown.
        If oReloadingAccounts Then Exit Sub
        Try
            ' The loaded rows belong to the previous account, so they are dropped before the new
            ' account's settings are checked. Rows are not reloaded until the user refreshes.
            ClearData()
            Step_0_CheckSettings()
        Catch ex As Exception
            MsgBox("Error while changing Wire Transfer accounts " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try

    End Sub

    Private Sub DT_ChequeDate_ValueChanged(sender As Object, e As EventArgs) Handles DT_ChequeDate.ValueChanged
        ' Rows were selected with CHECK_DATE >= the old date, so they are cleared and must be
        ' refreshed for the new date.
        ClearData()
    End Sub


    Private Sub TBFileLink_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TBFileLink.MouseDown

        Try
            ' Focus is moved off the read-only link box before the dialog opens.
            LabelHyperlink.Focus()

            ' The box holds a folder path, set either from a row's file location or from the
            ' folder of a file just written. It is empty when no file was found, and then this
            ' message is shown.
            If Not My.Computer.FileSystem.DirectoryExists(TBFileLink.Text) Then
                MsgBox("The selected document can't be found...", MsgBoxStyle.Information, Title:="TORSATRA365")
                Exit Sub
            End If

            OpenFileDialog1.Reset()
            OpenFileDialog1.InitialDirectory = TBFileLink.Text

            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                ' Opens the chosen file with whatever program the shell associates with it.
                Process.Start(OpenFileDialog1.FileName)
            End If

        Catch ex As Exception
            MsgBox("Error while clicking link. " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            If CHK_SELECT_ALL_FILTERED.Checked Then
                ' Checking flags only the rows that pass the current filter. Unchecking clears
                ' every data row, filtered out or not.
                Dim oRows As UltraGridRow() = Me.DGV_CASH_DISBURSEMENT_WIRE.Rows.GetFilteredInNonGroupByRows
                For x As Integer = 0 To oRows.Length - 1
                    oRows(x).Cells("Flag").Value = True
                Next
            Else
                For Each R In Me.DGV_CASH_DISBURSEMENT_WIRE.Rows.GetAllNonGroupByRows
                    R.Cells("Flag").Value = False
                Next
            End If
            ' Accepts the Flag edits so the table shows no pending changes. Step_3 reads Flag from
            ' the table either way.
            Me.DsWire.CASH_DISBURSEMENT.AcceptChanges()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged

        If CHKB_RESET_GRID_LAYOUT.Checked Then
            ' Only checking acts. The form closes and, on the next open, Load skips the saved
            ' layout once.
            oRESET_GRID_LAYOUTS_WIRE_TRANSFER = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If

    End Sub

    Private Sub DT_SetlementDate_ValueChanged(sender As Object, e As EventArgs) Handles DT_SettlementDate.ValueChanged
        ' Only dates before today are reset to today; today and later are accepted.
        If DT_SettlementDate.Value < Now.Date Then
            MsgBox("The Settlement date cannot be prior to today's date", MsgBoxStyle.Information, "TORSATRA365")
            DT_SettlementDate.Value = Now.Date
        End If
    End Sub

    Private Sub LBL_SHOWACH_GRID_DoubleClick(sender As Object, e As EventArgs) Handles LBL_SHOW_WT_GRID.DoubleClick

        ' The hidden grid shows the generated file rows. Its Excel export button is toggled with
        ' it, so both are always visible together.
        DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Visible = Not DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Visible
        Btn_Exp_Excel_WT_DETAILS.Visible = Not Btn_Exp_Excel_WT_DETAILS.Visible

        If DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Visible Then
            DGV_WIRE_TRANSFER_RECORDS_HIDDEN.BringToFront()
        Else
            DGV_WIRE_TRANSFER_RECORDS_HIDDEN.SendToBack()
        End If

    End Sub

    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)
        Try
            Process.Start("https://portal.example/requests/addrequest")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub F_11_WireTransfers_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the picture centred horizontally as the form resizes, offset 44 pixels left of the
        ' middle of the form width.
        PictureBox1.Location = New Point(x:=Me.Width / 2 - 44, y:=5)
    End Sub

    Private Sub DGV_CASH_DISBURSEMENT_WIRE_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_CASH_DISBURSEMENT_WIRE.AfterRowFilterChanged
        Me.UpdateGridRowCountLabelAction()
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        TorroRo.InfraWinHelperExtensions.TorsatraGetDgvRowCount(Me.DGV_CASH_DISBURSEMENT_WIRE, Me.LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
    End Sub

    ''' <summary>
    ''' Empties both the loaded disbursements and any generated file rows, then refreshes the row
    ''' count label, which shows zero.
    ''' </summary>
    Private Sub ClearData()
        Try
            Me.DsWire.CASH_DISBURSEMENT.Clear()
            Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Clear()
            UpdateGridRowCountLabelAction()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only accounts with a non-empty friendly name are offered. The item's data value is the
    ''' settings key that the Select Case blocks elsewhere in this form switch on.
    ''' </summary>
    Private Sub LoadWireTransferSettings()
        Try
            CmboWireTransfersAccounts.Items.Clear()
            If AppSettings.WireTransferMT103_1_Settings.FriendlyName IsNot Nothing Then
                If AppSettings.WireTransferMT103_1_Settings.FriendlyName <> "" Then
                    CmboWireTransfersAccounts.Items.Add("WireTransferMT103_1_Settings", AppSettings.WireTransferMT103_1_Settings.FriendlyName)
                End If
            End If
            If AppSettings.WireTransferMT103_2_Settings.FriendlyName IsNot Nothing Then
                If AppSettings.WireTransferMT103_2_Settings.FriendlyName <> "" Then
                    CmboWireTransfersAccounts.Items.Add("WireTransferMT103_2_Settings", AppSettings.WireTransferMT103_2_Settings.FriendlyName)
                End If
            End If

            ' With exactly one configured account it is selected automatically; with two, or none,
            ' the user must choose.
            If CmboWireTransfersAccounts.Items.Count = 1 Then CmboWireTransfersAccounts.SelectedIndex = 0

        Catch ex As Exception
            MsgBox("Error while loading Wire transfers settings " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads disbursements for the selected account. Nothing happens if no account is selected.
    ''' </summary>
    Private Sub RefreshChecks()
        Select Case CmboWireTransfersAccounts.Value
            Case "WireTransferMT103_1_Settings"
                Step_1_GetUnprocessedChequesMainEntry(AppSettings.WireTransferMT103_1_Settings)
            Case "WireTransferMT103_2_Settings"
                Step_1_GetUnprocessedChequesMainEntry(AppSettings.WireTransferMT103_2_Settings)
        End Select
    End Sub

    Private Sub Step_0_CheckSettings()
        Try
            ' With no account selected, oReadyToRun keeps whatever value it had from the last
            ' validation.
            If CmboWireTransfersAccounts.Value Is Nothing Then Exit Sub

            Select Case CmboWireTransfersAccounts.Value
                Case "WireTransferMT103_1_Settings"
                    Step_2_PrepareToRunWireTransfer(AppSettings.WireTransferMT103_1_Settings)
                Case "WireTransferMT103_2_Settings"
                    Step_2_PrepareToRunWireTransfer(AppSettings.WireTransferMT103_2_Settings)
            End Select

        Catch ex As Exception
            MsgBox("Error while checking settings " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the settings again before every load, so a setting cleared since the account was
    ''' chosen stops the refresh.
    ''' </summary>
    Private Sub Step_1_GetUnprocessedChequesMainEntry(oWireTransferMT103Settings As VelviDex.Settings.WireTransferMT103Settings)
        Try
            Step_0_CheckSettings()

            If Not oReadyToRun Then
                MsgBox("Some settings are missing. Please verify and try again.", MsgBoxStyle.Information, Title:="TORSATRA365")
                Exit Sub
            End If

            ' Both tables are emptied first so generated rows from an earlier run cannot mix with
            ' the new list.
            ClearData()

            Step1_1a_GetUnprocessedChequesSQL(oWireTransferMT103Settings)
            UpdateGridRowCountLabelAction()

            If Me.DsWire.CASH_DISBURSEMENT.Count > 0 Then
                For x As Int32 = 0 To Me.DsWire.CASH_DISBURSEMENT.Count - 1
                    ' A row is marked when the bank name, account number or IBAN is null or empty.
                    ' The SQL returns IBAN through ISNULL, so only its empty check can trigger.
                    ' Step_3 refuses to build a file while any flagged new row carries this mark.
                    If Me.DsWire.CASH_DISBURSEMENT(x).IsVEND_BANK_NAMENull OrElse Me.DsWire.CASH_DISBURSEMENT(x).VEND_BANK_NAME = "" OrElse Me.DsWire.CASH_DISBURSEMENT(x).IsVEND_BANK_ACC_NONull OrElse Me.DsWire.CASH_DISBURSEMENT(x).VEND_BANK_ACC_NO = "" OrElse Me.DsWire.CASH_DISBURSEMENT(x).IsVEND_BANK_IBANNull OrElse Me.DsWire.CASH_DISBURSEMENT(x).VEND_BANK_IBAN = "" Then
                        Me.DsWire.CASH_DISBURSEMENT(x).MissingBankInfo = True
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBox("Error while gathering new checks from Visual " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    Private Sub Step1_1a_GetUnprocessedChequesSQL(oWireTransferMT103Settings As VelviDex.Settings.WireTransferMT103Settings)
        Try

            Dim oSQL As String = ""
            Dim oStandardEntryClassCodeFilter As String = ""

            ' The query text is assigned only in this branch.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 9999 Then
                Dim oLoadEmployeesSql = <s><![CDATA[

--declare @oBANK_ACCOUNT_ID as varchar (15)
--set @oBANK_ACCOUNT_ID = 'CIBC_USD'

--declare @oCHECK_DATE as date
--set @oCHECK_DATE = '01/01/2010'

--declare @oPAYMENT_METHOD as varchar (1)
--set @oPAYMENT_METHOD = 'F'

--declare @oTORSATRA_PREFIX_FLAG as varchar (4) -- this is prefix used to flag those payments included in ACH file
--set @oTORSATRA_PREFIX_FLAG = 'TORSATRA.'

--declare @oStandardEntryClassCodeFilter as varchar (3) --Using the same Customizable UDF Originally created for ACH CCD and PPD, to filter based on VendorUserDefinableFilter
--set @oStandardEntryClassCodeFilter = '%'

SELECT        CASH_DISBURSEMENT.BANK_ACCOUNT_ID, CASH_DISBURSEMENT.CURRENCY_ID, CASH_DISBURSEMENT.CONTROL_NO, CASH_DISBURSEMENT.VENDOR_ID, CASH_DISBURSEMENT.NAME AS PAYEE_NAME,
                         CASH_DISBURSEMENT.VEND_BANK_ACCT_ID, ISNULL(CASH_DISBURSEMENT.CHECK_NO, CASH_DISBURSEMENT.CONTROL_NO) AS CHECK_NO, CASH_DISBURSEMENT.AMOUNT, CASH_DISBURSEMENT.CHECK_DATE,
                         CASH_DISBURSEMENT.PAYMENT_BATCH_NO, CASH_DISBURSEMENT.CURRENCY_ID AS CHECK_CURRENCY_ID, CASH_DISBURSEMENT.STATUS, VENDOR_BANK1.BANK_ID AS VEND_BANK_BANK_ID,
                         VENDOR_BANK1.DESCRIPTION AS VEND_BANK_DESCRIPTION, VENDOR_BANK1.NAME AS VEND_BANK_NAME, ISNULL(VENDOR_BANK1.ADDR_1, '') AS VEND_BANK_ADDR_1, ISNULL(VENDOR_BANK1.ADDR_2, '')
                         AS VEND_BANK_ADDR_2, ISNULL(VENDOR_BANK1.ADDR_3, '') AS VEND_BANK_ADDR_3, ISNULL(VENDOR_BANK1.CITY, '') AS VEND_BANK_CITY, ISNULL(VENDOR_BANK1.STATE, '') AS VEND_BANK_STATE,
                         ISNULL(VENDOR_BANK1.ZIPCODE, '') AS VEND_BANK_ZIPCODE, ISNULL(VENDOR_BANK1.COUNTRY, '') AS VEND_BANK_COUNTRY, ISNULL(VENDOR_BANK1.COUNTRY_ID, '') AS VEND_BANK_COUNTRY_ID,
                         ISNULL(VENDOR_BANK1.IBAN, '') AS VEND_BANK_IBAN, ISNULL(VENDOR_BANK1.SWIFT, '') AS VEND_BANK_SWIFT, VENDOR_BANK1.ACCOUNT_NO AS VEND_BANK_ACC_NO, CASH_DISBURSEMENT.PAYMENT_FILENAME,
                         CASE WHEN PAYMENT_FILENAME LIKE @oTORSATRA_PREFIX_FLAG + '%' THEN 'Y' ELSE 'N' END AS WasAlreadyInACHFile, CASH_DISBURSEMENT.PAYMENT_METHOD, ISNULL(VENDOR.PRIORITY, '') AS VEND_PRIORITY,
                         ISNULL(A.VendorStandardEntryClassCode, '') AS VendorStandardEntryClassCode, ISNULL(CASH_DISBURSEMENT.ADDR_1, '') AS ADDR_1, ISNULL(CASH_DISBURSEMENT.ADDR_2, '') AS ADDR_2,
                         ISNULL(CASH_DISBURSEMENT.ADDR_3, '') AS ADDR_3, ISNULL(CASH_DISBURSEMENT.CITY, '') AS CITY, ISNULL(CASH_DISBURSEMENT.STATE, '') AS STATE, ISNULL(CASH_DISBURSEMENT.ZIPCODE, '') AS ZIPCODE,
                         ISNULL(CASH_DISBURSEMENT.COUNTRY, '') AS COUNTRY, ISNULL(CASH_DISBURSEMENT.PAYEE_REF_CODE, '') AS PAYEE_REF_CODE
FROM            CASH_DISBURSEMENT LEFT OUTER JOIN
                             (SELECT        USER_DEF_FIELDS.DOCUMENT_ID AS VENDOR_ID, USER_DEF_FIELDS.STRING_VAL AS VendorStandardEntryClassCode
                               FROM            USER_DEF_FIELDS INNER JOIN
                                                             (SELECT        ID
                                                               FROM            USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                                                               WHERE        (DOCUMENT_ID IS NULL) AND (PROGRAM_ID = 'VMVNDMNT') AND (LABEL = 'TORSATRA ACH Class Code')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
                               WHERE        (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))) AS A ON CASH_DISBURSEMENT.VENDOR_ID = A.VENDOR_ID LEFT OUTER JOIN
                         VENDOR ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR.ID LEFT OUTER JOIN
                             (SELECT        VENDOR_ID, BANK_ID, NAME, DESCRIPTION, IBAN, SWIFT, ACCOUNT_NO, BRANCH_ID, IS_DEFAULT, COUNTRY_ID, ADDR_1, ADDR_2, ADDR_3, CITY, STATE, ZIPCODE, COUNTRY
                               FROM            VENDOR_BANK
                               WHERE        (IS_DEFAULT = 1)) AS VENDOR_BANK1 ON CASH_DISBURSEMENT.VENDOR_ID = VENDOR_BANK1.VENDOR_ID
WHERE        (CASH_DISBURSEMENT.PAYMENT_METHOD LIKE @oPAYMENT_METHOD) AND (CASH_DISBURSEMENT.BANK_ACCOUNT_ID LIKE @oBANK_ACCOUNT_ID) AND (CASH_DISBURSEMENT.STATUS <> 'X') AND
                         (NOT (CASH_DISBURSEMENT.PAYMENT_BATCH_NO IS NULL)) AND (CASH_DISBURSEMENT.PAYMENT_BATCH_NO > 0) AND (CASH_DISBURSEMENT.CHECK_DATE >= @oCHECK_DATE) AND
                         (ISNULL(A.VendorStandardEntryClassCode, '') LIKE @oStandardEntryClassCodeFilter) AND (VENDOR_BANK1.IS_DEFAULT = 1)
ORDER BY CASH_DISBURSEMENT.CONTROL_NO
 ]]></s>
                ' The SQL selects disbursements whose payment method and bank account match the
                ' settings by LIKE, are not status 'X', have a positive batch number, date on or
                ' after the chosen date, and match the class-code filter. Because
                ' VENDOR_BANK1.IS_DEFAULT = 1 is tested in WHERE, vendors without a default bank
                ' row are left out. CHECK_NO falls back to CONTROL_NO, and WasAlreadyInACHFile is
                ' 'Y' when PAYMENT_FILENAME starts with the prefix flag.
                oSQL = oLoadEmployeesSql.Value

            End If

            Dim cmdSql As New SqlClient.SqlCommand
            cmdSql.CommandText = oSQL
            cmdSql.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
            cmdSql.Parameters.Add("@oCHECK_DATE", SqlDbType.DateTime)
            cmdSql.Parameters.Add("@oPAYMENT_METHOD", SqlDbType.VarChar)
            cmdSql.Parameters.Add("@oTORSATRA_PREFIX_FLAG", SqlDbType.VarChar)
            cmdSql.Parameters.Add("@oStandardEntryClassCodeFilter", SqlDbType.VarChar)

            ' With no vendor filter, '%' is used. Since the class code is returned through ISNULL
            ' as '', it matches every vendor, including those without the user-defined field.
            If oWireTransferMT103Settings.VendorUserDefinableFilter Is Nothing OrElse oWireTransferMT103Settings.VendorUserDefinableFilter = "" Then
                oStandardEntryClassCodeFilter = "%"
            Else
                oStandardEntryClassCodeFilter = oWireTransferMT103Settings.VendorUserDefinableFilter
            End If


            cmdSql.Parameters("@oBANK_ACCOUNT_ID").Value = oWireTransferMT103Settings.WireVisualBankAccountId
            ' Only the date part is sent, so every disbursement dated on the chosen day or later
            ' is returned whatever its time.
            cmdSql.Parameters("@oCHECK_DATE").Value = CDate(DT_ChequeDate.Value).Date
            cmdSql.Parameters("@oPAYMENT_METHOD").Value = oWireTransferMT103Settings.PaymentMethodUsedToFilterWireTransfers.ToString
            ' The same prefix value is used when stamping files in
            ' WerePaymentIncludedInWireTransferFileSuccessfulyFlaggedInVisual, so the 'Y'/'N'
            ' column stays in step with what this form writes.
            cmdSql.Parameters("@oTORSATRA_PREFIX_FLAG").Value = oTORSATRA_PREFIX_FLAG
            cmdSql.Parameters("@oStandardEntryClassCodeFilter").Value = oStandardEntryClassCodeFilter

            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(Me.DsWire.CASH_DISBURSEMENT, cmdSql, AppSettings.ConnectionStringSysadmSql, True)
            cmdSql = Nothing

        Catch ex As Exception
            MsgBox("Error while gathering new checks from Visual (SQL) " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the account's settings one at a time. The first missing or badly formed value
    ''' shows a message, sets oReadyToRun to False and stops, so only the first problem is reported
    ''' per call.
    ''' </summary>
    Private Sub Step_2_PrepareToRunWireTransfer(WireTransferMT103Settings As VelviDex.Settings.WireTransferMT103Settings)

        Try
            oReadyToRun = True

            ' The grid columns are adjusted each time an account is validated, before any setting
            ' is checked.
            Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Bands(0).Columns("VEND_BANK_COUNTRY_ID").Hidden = True
            Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Bands(0).Columns("VEND_BANK_SWIFT").Header.Caption = "SWIFT"
            Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Bands(0).Columns("VEND_BANK_IBAN").Header.Caption = "IBAN"

            oReadyToRun = True
            If WireTransferMT103Settings.WireTransferFilesFolderPath Is Nothing Then
                MsgBox("Please define the Wire Transfer Files Folder Path under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If WireTransferMT103Settings.WireVisualBankAccountId Is Nothing Then
                MsgBox("Please define the Wire Transfer Visual Bank Account Id under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If WireTransferMT103Settings.OrderingCustomer Is Nothing Then
                MsgBox("Please define the Ordering Customer Visual under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            ' Tag 57 must be present and start with ':57A:', ':57C:' or ':57D:'; for example
            ' ':57B:...' fails. The rest of the text is a template filled in later by
            ' ReplacePlaceholderwithActualValueFromVisual.
            If WireTransferMT103Settings.AccountWithInstitutionTag57 Is Nothing OrElse (Not WireTransferMT103Settings.AccountWithInstitutionTag57.StartsWith(":57A:") AndAlso Not WireTransferMT103Settings.AccountWithInstitutionTag57.StartsWith(":57C:") AndAlso Not WireTransferMT103Settings.AccountWithInstitutionTag57.StartsWith(":57D:")) Then
                MsgBox("Please define the Tag 57 format under settings and try again. This setting must start with ':57A:' or ':57C:' or ':57D:' followed  by the beneficiary bank information.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            ' Tag 59 and Tag 70 follow the same rule as Tag 57, each with its own required prefix.
            If WireTransferMT103Settings.BeneficiaryCustomerTag59 Is Nothing OrElse Not WireTransferMT103Settings.BeneficiaryCustomerTag59.StartsWith(":59:") Then
                MsgBox("Please define the Tag 59 format under settings and try again. This setting must start with ':59:' followed  by the beneficiary customer information.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If WireTransferMT103Settings.RemittanceInformationTag70 Is Nothing OrElse Not WireTransferMT103Settings.RemittanceInformationTag70.StartsWith(":70:") Then
                MsgBox("Please define the Tag 70 format under settings and try again. This setting must start with ':70:' followed  by the Remittance Information.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            ' The title is updated only when every check passed.
            LblTitle.Text = "Wire Transfer MT103 - Bank Account: " & WireTransferMT103Settings.WireVisualBankAccountId

        Catch ex As Exception
            MsgBox("Error while verifying Wire Transfer MT103 settings " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure stops everything: empty list, nothing
    ''' flagged, flagged new rows missing bank data, flagged rows already in a file, then no
    ''' candidates left. Only rows that are flagged, not already in a file and not missing bank info
    ''' become payments.
    ''' </summary>
    Private Sub Step_3_ProcessFlaggedAndCreateWireTransferFile(oWireTransferMT103Settings As VelviDex.Settings.WireTransferMT103Settings)

        Try

            ' An empty table means no refresh was run or nothing matched.
            If Me.DsWire.CASH_DISBURSEMENT.Count = 0 Then
                MsgBox("There are no new checks to export...", MsgBoxStyle.Information, Title:="TORSATRA365")
                Exit Sub
            End If

            '========================================================
            'Check for Empty FLAGS
            '========================================================

            If (From F In Me.DsWire.CASH_DISBURSEMENT Where F.Flag Select F.CONTROL_NO).Count = 0 Then
                MsgBox("There are no flagged checks...", MsgBoxStyle.Information, Title:="TORSATRA365")
                Exit Sub
            End If

            '========================================================
            'Check for Mismatched Bank or Checking Account Information
            '========================================================

            Dim MissingBankInfo = (From M In Me.DsWire.CASH_DISBURSEMENT Where M.Flag And M.WasAlreadyInACHFile = "N" And M.MissingBankInfo Select M.CONTROL_NO, M.CHECK_NO, M.PAYEE_NAME)
            If MissingBankInfo.Count > 0 Then
                oMSG = "The Vendor's bank account information is missing or not complete for the following Flagged checks:" & vbCrLf
                oMSG += "----------------------------------------------------------------------" & vbCrLf
                For Each V In MissingBankInfo
                    oMSG += "Control#: " & V.CONTROL_NO & vbTab & "Vendor: " & V.PAYEE_NAME & vbCrLf
                Next
                oMSG += "----------------------------------------------------------------------" & vbCrLf
                oMSG += "Please correct these errors and try again." & vbCrLf
                oMSG += "Bank Name, Account # and Institution Id are required fields." & vbCrLf
                oMSG += "No Wire Transfer file will be created."
                MsgBox(oMSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
                Exit Sub
            End If

            '========================================================
            'Check for payments already added to another WireTransfer file
            '========================================================
            Me.DsWire.CASH_DISBURSEMENT.AcceptChanges()

            ' Flagged rows already stamped with the prefix flag are never silently skipped; they
            ' block the whole run until the user unflags them.
            Dim AlreadyInACHFile = (From Y In Me.DsWire.CASH_DISBURSEMENT Where Y.Flag And Y.WasAlreadyInACHFile = "Y" Select Y.CONTROL_NO, Y.CHECK_NO)
            If AlreadyInACHFile.Count > 0 Then
                MsgBox("There are " & AlreadyInACHFile.Count & " flagged checks that were already included in an Wire Transfer file (see 'Already in Wire Transfer' column)." + vbCrLf + "Please modify your selection and try again.", MsgBoxStyle.Information, Title:="TORSATRA365")
                Exit Sub
            End If

            '========================================================
            'Check for No Candidates
            '========================================================
            If (From h In Me.DsWire.CASH_DISBURSEMENT Where h.Flag And h.WasAlreadyInACHFile = "N" And Not h.MissingBankInfo Select h.CONTROL_NO).Count = 0 Then
                MsgBox("There are No candidate checks for Wire Transfers", MsgBoxStyle.Information, Title:="TORSATRA365")
                Exit Sub
            End If


            Dim oWTFilePrefix As String
            ' Each module name gets its own prefix. Any other value shares "WTXX_", and file
            ' numbers are then counted across all such files.
            Select Case oWireTransferMT103Settings.ModuleName.ToString
                Case "WIRE1"
                    oWTFilePrefix = "WTX1_"
                Case "WIRE2"
                    oWTFilePrefix = "WTX2_"
                Case Else
                    oWTFilePrefix = "WTXX_"
            End Select

            ' The number is fetched before anything is written. It is only counted as used once
            ' PAYMENT_FILENAME is stamped after the user confirms.
            Dim oFileCreationNumber As String = GetNextEftFileNumber(oWTFilePrefix)

            Dim oPAYMENTS = From Payment In Me.DsWire.CASH_DISBURSEMENT Where Payment.Flag And Payment.WasAlreadyInACHFile = "N" And Not Payment.MissingBankInfo
                            Select Payment

            ' Each payment expands into one row per block or tag: 12 rows, plus one more each for
            ' 21F and 23E when enabled, so 12 to 14 per payment. Row order is the order of the
            ' text in the file.
            For Each P In oPAYMENTS
                Dim row As DsWire.TORSATRA_WIRE_TRANSFER_MT103Row
                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 1"
                ' Blocks 1 to 3 are wrapped in braces with the configured text.
                ' WasWireTransferFileCreatedOK joins rows starting with "{" without a line break,
                ' so the header blocks and "{4:" share one line.
                row.Block_1_SendingFinancialInstitutionInformation = "{1:" & oWireTransferMT103Settings.SendingFinancialInstitutionInformation & "}"
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 2"
                row.Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation = "{2:" & oWireTransferMT103Settings.ReceivingFinancialInstitutionInformation & "}"
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 3"
                row.Block_3_AdditionalTagInformation = "{3:" & oWireTransferMT103Settings.AdditionalTagInformation & "}"
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - Beginning"
                row.Block_4_Beginning = "{4:"
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - Tag 20"
                ' Every payment in the file gets the same sender's reference taken from the
                ' settings.
                row.Block_4_Tag_20 = ":20:" & oWireTransferMT103Settings.SendersReferenceTag20
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)


                ' 21F is added only when an exchange rate contract id is set; blank or
                ' whitespace-only values omit the row.
                If Not String.IsNullOrWhiteSpace(oWireTransferMT103Settings.ExchangeRateContractId) Then
                    'Optional Tag 21F (Exchange Rate Contract Identifice)
                    row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                    row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                    row.TORSATRA_CREATED_DATE = Now
                    row.TORSATRA_CREATED_BY = USUARIO
                    row.TORSATRA_RECORD_TYPE = "Block 4 - Tag 21F"
                    row.Block_4_Tag_21F = ":21F:" & oWireTransferMT103Settings.ExchangeRateContractId
                    Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)
                End If

                ' The 23E row exists only for priority payments and then always reads ':23E:URGP';
                ' the else branch inside is never reached.
                If oWireTransferMT103Settings.PriorityPaymentTag23E Then
                    '':23E:URGP  Can be used for Priority payments
                    row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                    row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                    row.TORSATRA_CREATED_DATE = Now
                    row.TORSATRA_CREATED_BY = USUARIO
                    row.TORSATRA_RECORD_TYPE = "Block 4 - Tag 23E"
                    If oWireTransferMT103Settings.PriorityPaymentTag23E Then
                        row.Block_4_Tag_23E = ":23E:URGP"
                    Else
                        row.Block_4_Tag_23E = ":23E:"
                    End If
                    Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)
                End If

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - Tag 32A"

                Dim oTAG_32A As String = ""
                Dim oDateVal As String = ""
                Dim oCurrVal As String = "USD"
                Dim oAmountVal As String = ""

                'Example 32A:160105USD500,00
                'Value date		YYMMDD	        6	Required	The date that the beneficiary’s bank will credit the beneficiary.
                'Currency	        3 character 	3	Required	Currency of amount, should be ISO compliant currency code. 
                'Amount	            Number	        n..15	    Required	Amount to be transferred.

                Dim oSettlementDate As Date = DT_SettlementDate.Value
                ' Takes the last two digits of the year and two-digit month and day, giving YYMMDD
                ' from the settlement date, not the cheque date. For example March 7 gives month
                ' "03" and day "07".
                oDateVal = oSettlementDate.Year.ToString.PadLeft(2, "0").Substring(2, 2) & oSettlementDate.Month.ToString.PadLeft(2, "0") & oSettlementDate.Day.ToString.PadLeft(2, "0")

                ' "USD" and "(USD) $" both become USD, "CAD" and "CND" both become CND, and any
                ' other currency code is passed through unchanged.
                Select Case P.CHECK_CURRENCY_ID
                    Case "USD", "(USD) $"
                        oCurrVal = "USD"
                    Case "CAD", "CND"
                        oCurrVal = "CND"
                    Case Else
                        oCurrVal = P.CHECK_CURRENCY_ID
                End Select

                ' Thousands separators are removed and the decimal point becomes a comma. With a
                ' culture that groups with commas and uses a period decimal, 1234.5 gives
                ' "1,234.50", then "1234.50", then "1234,50", so the tag ends in USD1234,50.
                oAmountVal = P.AMOUNT.ToString("N2").Replace(",", "").Replace(".", ",")
                oTAG_32A = oDateVal & oCurrVal & oAmountVal
                row.Block_4_Tag_32A = ":32A:" & oTAG_32A

                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - Tag 50"
                row.Block_4_Tag_50 = ":50K:" & oWireTransferMT103Settings.OrderingCustomer
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - 57"
                ' Tags 57, 59 and 70 are built from their setting templates, with any token naming
                ' a CASH_DISBURSEMENT column replaced by this payment's value.
                row.Block_4_Tag_57 = ReplacePlaceholderwithActualValueFromVisual(oWireTransferMT103Settings.AccountWithInstitutionTag57, P)
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - 59"
                row.Block_4_Tag_59 = ReplacePlaceholderwithActualValueFromVisual(oWireTransferMT103Settings.BeneficiaryCustomerTag59, P)
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - 70"
                row.Block_4_Tag_70 = ReplacePlaceholderwithActualValueFromVisual(oWireTransferMT103Settings.RemittanceInformationTag70, P)
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - Tag 71A"

                ' Only "OUR" (any case) gives OUR. "BEN", a missing value or anything else gives
                ' BEN.
                Select Case If(oWireTransferMT103Settings.Tag71ADetailsOfCharges, "").ToUpper
                    Case "OUR"
                        row.Block_4_Tag_71A = ":71A:OUR"
                    Case "BEN"
                        row.Block_4_Tag_71A = ":71A:BEN"
                    Case Else
                        row.Block_4_Tag_71A = ":71A:BEN"
                End Select

                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                row = Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.NewRow()
                row.TORSATRA_BANK_ACCOUNT_ID = oWireTransferMT103Settings.WireVisualBankAccountId
                row.TORSATRA_CREATED_DATE = Now
                row.TORSATRA_CREATED_BY = USUARIO
                row.TORSATRA_RECORD_TYPE = "Block 4 - End"
                ' The closing "-}" and two line breaks end this payment's message. The next
                ' payment's "{1:" row follows straight after, since rows starting with "{" get no
                ' extra break.
                row.Block_4_End = "-}" & vbCrLf & vbCrLf
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Rows.Add(row)

                'Flag as "IncludedInACHFile"
                Dim oResult() As DataRow = Me.DsWire.CASH_DISBURSEMENT.Select("CONTROL_NO =" & P.CONTROL_NO)
                ' The mark stays in the in-memory table and is what
                ' WerePaymentIncludedInWireTransferFileSuccessfulyFlaggedInVisual reads to choose
                ' which rows to update in the database.
                If oResult(0) IsNot Nothing Then oResult(0)("IncludedInACHFile") = True

            Next


            ' This is the length of each row's file text, excluding TORSATRA_ columns, with null
            ' cells counting as 0. It is kept for the hidden grid and its Excel export, not
            ' written to the file.
            For r As Int32 = 0 To Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Count - 1
                Dim oTotalChars As Int16 = 0

                For Each DC As DataColumn In Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Columns
                    If Not DC.ColumnName.StartsWith("TORSATRA_") Then
                        oTotalChars += CType(Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103(r)(DC).ToString.Length, Int16)
                    End If
                Next
                Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103(r).TORSATRA_TOTAL_LINE_CHARS = oTotalChars
            Next

            ' Shows the generated row count in the caption of the hidden grid.
            DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Text = "WT File rows: " & Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Rows.FilteredInNonGroupByRowCount

            Dim oYear As String = Now.Year
            Dim oMonth As String = Now.Month.ToString.PadLeft(2, "0")
            Dim oDay As String = Now.Day.ToString.PadLeft(2, "0")

            ' Files go into a subfolder named after today's date as yyyy-MM-dd, created on first
            ' use. The date comes from the clock, not the settlement date.
            Dim oSubFolderName As String = oYear & "-" & oMonth & "-" & oDay
            Dim oSubFolderFullName As String = oWireTransferMT103Settings.WireTransferFilesFolderPath + "\" + oSubFolderName

            If Not My.Computer.FileSystem.DirectoryExists(oSubFolderFullName) Then
                My.Computer.FileSystem.CreateDirectory(oSubFolderFullName)
            End If

            Dim oFileName As String = oWTFilePrefix + oFileCreationNumber + ".txt"

            Dim oFileWithPath As String = oSubFolderFullName + "\" + oFileName

            ' The confirmation is asked only after the file was written. If writing failed,
            ' nothing is renamed or stamped.
            If WasWireTransferFileCreatedOK(oFileWithPath, Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103) Then
                Dim Answer As DialogResult
                Answer = MessageBox.Show("Was the Wire Transfer file successfully created?" + vbCrLf + "If you respond yes, the checks included in this file will be marked in Visual as included in the Wire Transfer file and the File Creation Number will be increased by 1", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If Answer = DialogResult.Yes Then
                    ' Only the name without ".txt" is passed; the stamping function adds the
                    ' prefix flag and cuts it to 15 characters.
                    If Not WerePaymentIncludedInWireTransferFileSuccessfulyFlaggedInVisual(Path.GetFileNameWithoutExtension(oFileName), oWireTransferMT103Settings) Then
                        MsgBox("The Wire Transfer file creation process was not successful ", MsgBoxStyle.Information, Title:="TORSATRA365")
                        FlagFileNameAsCancelled(oFileWithPath)
                    End If
                Else
                    ' No or Cancel both rename the file as cancelled and reload, so the payments
                    ' stay unstamped and can be sent again.
                    FlagFileNameAsCancelled(oFileWithPath)
                    RefreshChecks()
                End If
            End If

        Catch ex As Exception
            oLOG_MSG = "Error while processing new checks (Wire Transfers).  " + vbCrLf + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try

    End Sub



    Private Sub AddtionalFormatGridForWireTransfers(oGrid As UltraWinGrid.UltraGrid)

        Try

            ' Double-click opens PAYEE_REF_CODE for editing and any edit is tinted. The edited
            ' value lives only in the DataTable, since the only database update in this form
            ' writes PAYMENT_FILENAME. It can still reach the file through a tag template that
            ' names PAYEE_REF_CODE.
            AddHandler oGrid.DoubleClickCell, AddressOf CellDoubleClickAllowEdits
            AddHandler oGrid.CellChange, AddressOf GenericGridCellChange
            oGrid.DisplayLayout.Bands(0).Columns("PAYEE_REF_CODE").Header.ToolTipText = "Double-click on the desired cell to edit/add notes to the Block 4 - Tag 20. This changes are only temporary for the creation of the Wire Transfer file and will not be saved to the database."

            Dim appEmailBack As New Appearance
            appEmailBack.Image = My.Resources.information
            appEmailBack.ImageHAlign = HAlign.Left
            ' Any failure here, such as a missing column key, is swallowed so the grid still
            ' opens.
            oGrid.DisplayLayout.Bands(0).Columns("emailAddress").Header.Appearance = appEmailBack


        Catch ex As Exception

        End Try

    End Sub

    Private Sub CellDoubleClickAllowEdits(sender As Object, e As DoubleClickCellEventArgs)
        'When user double-click on a cell, the ad-hoc comment is open for editing.
        Try
            ' Only PAYEE_REF_CODE becomes editable; double-clicks on other cells do nothing here.
            If e.Cell.Column.Key = "PAYEE_REF_CODE" Then
                ' IgnoreRowColActivation lets this cell's own Activation win over read-only column
                ' or row settings, so just this one cell opens for editing.
                e.Cell.IgnoreRowColActivation = True
                e.Cell.Activation = Activation.AllowEdit
                e.Cell.Activate()
                ' Enters edit mode, selects the whole text so typing replaces it, then enters edit
                ' mode again. The bold red look marks the cell as edited by hand.
                TryCast(sender, UltraWinGrid.UltraGrid).PerformAction(UltraGridAction.EnterEditMode)
                TryCast(sender, UltraWinGrid.UltraGrid).PerformAction(UltraGridAction.SelectAllText)
                TryCast(sender, UltraWinGrid.UltraGrid).PerformAction(UltraGridAction.EnterEditMode)
                e.Cell.Appearance.FontData.Bold = DefaultableBoolean.True
                e.Cell.Appearance.ForeColor = Color.Red
            End If
        Catch ex As Exception
            'Do not alert the user 
        End Try
    End Sub

    Private Sub GenericGridCellChange(sender As Object, e As CellEventArgs)
        ' Any edited cell is tinted so hand changes stand out before the file is built.
        e.Cell.Appearance.BackColor = Color.LightSteelBlue
    End Sub


    Private Sub BtnRefreshChecks_Click(sender As Object, e As EventArgs) Handles BtnRefreshChecks.Click
        RefreshChecks()
    End Sub

    Private Sub BtnCreateWTFile_Click(sender As Object, e As EventArgs) Handles BtnCreateWTFile.Click
        'Create Wire Transfer file from selected payments

        'Clear 
        Me.DsWire.TORSATRA_WIRE_TRANSFER_MT103.Clear()

        Select Case CmboWireTransfersAccounts.Value
            Case "WireTransferMT103_1_Settings"
                Step_3_ProcessFlaggedAndCreateWireTransferFile(AppSettings.WireTransferMT103_1_Settings)
            Case "WireTransferMT103_2_Settings"
                Step_3_ProcessFlaggedAndCreateWireTransferFile(AppSettings.WireTransferMT103_2_Settings)
        End Select

    End Sub

  
    Private Sub Btn_Exp_Excel_WT_DETAILS_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel_WT_DETAILS.Click
        TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_WIRE_TRANSFER_RECORDS_HIDDEN, "", False, False)
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_CASH_DISBURSEMENT_WIRE, "", False, False)
    End Sub

    Private Function WasWireTransferFileCreatedOK(oFileWithPath As String, oTable As DataTable) As Boolean
        Try
            Dim oFinalText As String = ""
            Dim oSingleTExt As String = ""

            ' An empty table returns False, so the caller asks nothing and renames nothing.
            If oTable.Rows.Count = 0 Then Return False

            ' Each row has only one block or tag column filled, and the TORSATRA_ columns are
            ' bookkeeping, so each row contributes exactly one piece of text. Null cells are
            ' skipped.
            For r As Int32 = 0 To oTable.Rows.Count - 1
                oSingleTExt = ""
                For Each DC As DataColumn In oTable.Columns
                    If Not DC.ColumnName.StartsWith("TORSATRA_") Then
                        If Not IsDBNull(oTable(r)(DC)) Then
                            oSingleTExt &= oTable(r)(DC)
                        End If
                    End If
                Next
                ' Rows that start with "{" (blocks 1 to 3 and "{4:") are joined directly, and
                ' every tag and the end row start on a new line. Each message therefore reads
                ' "{1:...}{2:...}{3:...}{4:" followed by tag lines and "-}".
                If oSingleTExt.StartsWith("{") Then
                    oFinalText += "" + oSingleTExt
                Else
                    oFinalText += vbCrLf + oSingleTExt
                End If
            Next

            oFinalText.TrimEnd("\\")

            ' False as the second argument overwrites any file of the same name instead of
            ' appending.
            Dim outFile As StreamWriter = New StreamWriter(oFileWithPath, False)
            outFile.Write(oFinalText)
            outFile.Close()

            ' Points the link box at the new file's folder so the user can open it at once.
            TBFileLink.Text = Path.GetDirectoryName(oFileWithPath)
            MsgBox("Wire Transfer file saved as:  " & oFileWithPath, MsgBoxStyle.Information, Title:="QUASATOR")
            Return True
        Catch ex As Exception
            oLOG_MSG = "Error while creating Wire Transfer file. " + vbCrLf + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
            Return False
        End Try
    End Function

    Private Function WerePaymentIncludedInWireTransferFileSuccessfulyFlaggedInVisual(oFileName As String, oWireTransferMT103Settings As VelviDex.Settings.WireTransferMT103Settings) As Boolean
        Try
            Dim oSQLSuccess As Boolean = True

            'EXTRACT settings from the payment selected in the DGV_WIRE_TRANSFER_RECORDS
            '---------------------------------------------------------------------------
            Dim KeyData = (From C In Me.DsWire.CASH_DISBURSEMENT Where C.IncludedInACHFile Select C.CONTROL_NO, C.BANK_ACCOUNT_ID)
            ' Exit Function returns False when no row was marked, and the caller then treats the
            ' run as failed and renames the file as cancelled.
            If KeyData.Count = 0 Then Exit Function

            Dim oFullFileNameVisual As String = oTORSATRA_PREFIX_FLAG + oFileName

            '15 is MAX
            If oFullFileNameVisual.Length > 15 Then
                ' The stored name is cut to 15 characters. A longer prefix-plus-name loses its
                ' tail, and the prefix must still fit at the start for WasAlreadyInACHFile to
                ' match.
                oFullFileNameVisual = oFullFileNameVisual.Substring(0, 15)
            End If


            Dim oSQLWERTFileCreatedSuccessfulScript = <s><![CDATA[

--declare @oPAYMENT_FILENAME AS VARCHAR (15)
--declare @oBANK_ACCOUNT_ID AS VARCHAR (15)
--declare @oCONTROL_NO AS INT

--SET @oPAYMENT_FILENAME = 'SOMETHNG'
--SET  @oBANK_ACCOUNT_ID = 'BANKBOS'
--SET @oCONTROL_NO = 20

SET NOCOUNT OFF;
UPDATE    CASH_DISBURSEMENT
SET              PAYMENT_FILENAME = @oPAYMENT_FILENAME
WHERE     (BANK_ACCOUNT_ID = @oBANK_ACCOUNT_ID) AND (CONTROL_NO = @oCONTROL_NO)

 ]]></s>
            Dim oSql = oSQLWERTFileCreatedSuccessfulScript.Value

            Using oVisualCon = New SqlClient.SqlConnection(AppSettings.ConnectionStringSysadmSql)
                Dim oVisualCmd = New SqlClient.SqlCommand(oSql, oVisualCon)

                oVisualCmd.Parameters.Add("@oPAYMENT_FILENAME", SqlDbType.VarChar)
                oVisualCmd.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
                oVisualCmd.Parameters.Add("@oCONTROL_NO", SqlDbType.Int)

                oVisualCon.Open()

                For Each R In KeyData

                    oVisualCmd.Parameters("@oPAYMENT_FILENAME").Value = oFullFileNameVisual
                    oVisualCmd.Parameters("@oBANK_ACCOUNT_ID").Value = R.BANK_ACCOUNT_ID
                    oVisualCmd.Parameters("@oCONTROL_NO").Value = R.CONTROL_NO

                    ' Each payment must update exactly one row. Any other count is logged and
                    ' shown, but the loop goes on with the rest and the function ends up returning
                    ' False.
                    Dim RowsAffected As Int32 = oVisualCmd.ExecuteNonQuery
                    If RowsAffected <> 1 Then
                        oSQLSuccess = False
                        oLOG_MSG = "There was problem updating CASH_DISBURSEMENT table for " + vbCrLf + "BANK_ACCOUNT_ID: " + R.BANK_ACCOUNT_ID + vbCrLf + " CONTROL_NO: " & R.CONTROL_NO & vbCrLf + " File Name: " & oFullFileNameVisual + vbCrLf + "Total records updated: " & RowsAffected & " (expected: 1)."
                        LOG_TO_FILE(oLOG_MSG)
                        MsgBox(oLOG_MSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
                    End If
                Next

                ' Reloading clears the table, including the IncludedInACHFile marks. Stamped
                ' payments come back with WasAlreadyInACHFile = 'Y', so they cannot be flagged
                ' into another file.
                Step_1_GetUnprocessedChequesMainEntry(oWireTransferMT103Settings)

                ' Returning from inside Using still closes the connection.
                Return oSQLSuccess

            End Using

        Catch ex As Exception
            oLOG_MSG = "Error while adding reference file name to checks just added to Wire Transfers file. " + vbCrLf + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
            Return False
        End Try
    End Function

    Private Sub FlagFileNameAsCancelled(oIatFileWithPath As String)
        Try
            ' The cancelled name keeps the folder and base name and adds "--CANCELLED--" before
            ' ".txt".
            Dim oCancelledFile As String = Path.GetDirectoryName(oIatFileWithPath) + "\" + Path.GetFileNameWithoutExtension(oIatFileWithPath) + "--CANCELLED--.txt"
            If File.Exists(oCancelledFile) Then
                ' An older cancelled file with the same name is deleted first, because RenameFile
                ' throws when the target already exists.
                File.Delete(oCancelledFile)
            End If
            My.Computer.FileSystem.RenameFile(oIatFileWithPath, Path.GetFileNameWithoutExtension(oIatFileWithPath) + "--CANCELLED--.txt")
        Catch ex As Exception
            oLOG_MSG = "Error while flagging file as cancelled in the network folder. " + vbCrLf + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
        End Try
    End Sub

    Private Function GetNextEftFileNumber(oWTFilePrefix As String) As String
        Try
            Dim oNextFileNumber = <s><![CDATA[

            SELECT        ISNULL(MAX(CAST(SUBSTRING(PAYMENT_FILENAME, 9, 4) AS int)), 0) + 1 AS NEXT_FILE_NO
FROM            CASH_DISBURSEMENT
WHERE        (PAYMENT_FILENAME LIKE @oWT_FILTER_MASK + '%')

 ]]></s>
            Dim oSql = oNextFileNumber.Value
            Dim oCmd As New SqlCommand
            oCmd.Parameters.Add("@oWT_FILTER_MASK", SqlDbType.VarChar)
            ' Only names starting with the prefix flag plus this module's prefix are counted, so
            ' each module keeps its own sequence.
            oCmd.Parameters("@oWT_FILTER_MASK").Value = oTORSATRA_PREFIX_FLAG + oWTFilePrefix
            oCmd.CommandText = oSql
            ' The number is read from four characters starting at position 9 of PAYMENT_FILENAME,
            ' cast to int, and the maximum plus one is returned. With no matching rows ISNULL
            ' gives 0, so the result is 1.
            Dim oNextFile = BMScommon.SqlScriptsExecutor.GenericExecuteScalarSql(oCmd, AppSettings.ConnectionStringSysadmSql, 600)

            If Not IsNothing(oNextFile) Then
                If TypeOf (oNextFile) Is Int32 Then
                    ' Numbers are padded to four digits, so 41 gives "0041". Past 9999 the
                    ' sequence wraps to "0001". A null or non-integer result also gives "0001".
                    If CInt(oNextFile) > 9999 Then
                        Return "0001"
                    Else
                        Return oNextFile.ToString.PadLeft(4, "0")
                    End If
                Else
                    Return "0001" 'default to 1
                End If
            Else
                Return "0001" 'default to 1
            End If

        Catch ex As Exception
            oLOG_MSG = "Error while getting next WT file number" + vbCrLf + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, Title:="TORSATRA365")
            ' Any failure, such as a stored name whose four characters are not numeric, ends the
            ' lookup with "0001" after logging.
            Return "0001"
        End Try
    End Function

    Private Function GetSubfolderPathToFile(ByVal InitialPath As String, ByVal FileToFind As String) As String

        Try
            Dim MyofDirList As New List(Of String)
            ' Searches the folder and every subfolder, so files in any dated subfolder are found,
            ' and the first match's folder is used. An empty or missing folder path throws and is
            ' caught, giving "".
            MyofDirList.AddRange(System.IO.Directory.GetFiles(InitialPath, FileToFind + ".txt", System.IO.SearchOption.AllDirectories))

            If MyofDirList.Count > 0 Then
                Return Path.GetDirectoryName(MyofDirList(0))
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function ReplacePlaceholderwithActualValueFromVisual(oPlaceHoldersToReplace As String, P As DsWire.CASH_DISBURSEMENTRow) As String
        Try
            'Example of oPlaceHoldersToReplace  ":57A:{BENE_BANK_SWIFT}{BENE_BANK_ACC_NO}"
            Dim oExcludeList = {vbCrLf, vbLf, " ", "/", ":57A:", ":57C:", ":57D:", ":59:", ":70:"}
            Dim oTempVal As String
            ' The template is split on line breaks, spaces, "/" and the tag prefixes. Each piece
            ' that equals a column name is replaced everywhere in the template with that row's
            ' value. For ":57A:VEND_BANK_SWIFT/VEND_BANK_ACC_NO", both names are swapped for the
            ' payment's SWIFT and account number, and the "/" stays.
            For Each Place In oPlaceHoldersToReplace.Split(oExcludeList, StringSplitOptions.RemoveEmptyEntries)
                oTempVal = "" 'Reset
                If P.Table.Columns.Contains(Place) Then
                    oTempVal = P.Item(Place).ToString
                    oPlaceHoldersToReplace = oPlaceHoldersToReplace.Replace(Place, oTempVal)
                End If
            Next
            ' The two-character text "\n" becomes "\r\n", and each bare line feed becomes
            ' Environment.NewLine.
            oPlaceHoldersToReplace = oPlaceHoldersToReplace.Replace("\n", "\r\n").Replace(vbLf, Environment.NewLine)
            Return oPlaceHoldersToReplace
        Catch ex As Exception
            MsgBox("Error while replacing placeholder values. " + vbCrLf + ex.Message, MsgBoxStyle.Critical, Title:="TORSATRA365")
            ' A failed replacement shows a message and returns "", which leaves that tag's row
            ' empty in the file.
            Return ""
        End Try
    End Function


End Class
