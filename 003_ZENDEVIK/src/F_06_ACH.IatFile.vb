Option Explicit On
Option Strict Off

Imports ZENDEVIK.Module1
Imports System.Data.SqlClient
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    Private Sub ProcessFlaggedAndCreateIATFile()
        ' 2022-01-26: based on ProcessFlaggedAndCreateAchFile

        Try
            ' Cleared first so rows from an earlier run in this session are not written again.
            DsACH.TORSATRA_IAT.Clear()

            If DsACH.CASH_DISBURSEMENT.Count = 0 Then
                MsgBox("There are no new checks to export...", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "TORSATRA365")
                Return
            End If

            Dim FlaggedCount = (From F In DsACH.CASH_DISBURSEMENT Where F.Flag Select F.CONTROL_NO).Count()
            If FlaggedCount = 0 Then
                MsgBox("There are no flagged checks...", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "TORSATRA365")
                Return
            End If
            '======================================
            ' 1) at least one of the flagged checks has incomplete bank account information

            Dim oTraceNumber As String

            ' Nothing becomes "", so the trace number gets eight spaces of prefix instead of
            ' PadRight throwing.
            If AppSettings.IatConfigSettings.TraceNumberPrefix Is Nothing Then
                oTraceNumber = ""
            Else
                oTraceNumber = AppSettings.IatConfigSettings.TraceNumberPrefix
            End If

            ' Any flagged, unsent check with missing bank details stops the whole run. Nothing is
            ' exported partially.
            Dim q01 = From M In DsACH.CASH_DISBURSEMENT Where M.Flag = True And M.WasAlreadyInACHFile = "N" And M.MissingBankInfo

            Dim q02 = From M In q01 Select M.CONTROL_NO, M.CHECK_NO, M.PAYEE_NAME

            If q02.Count > 0 Then
                oMSG = "The Vendor's bank account information is missing or not complete for the following Flagged checks:" & vbCrLf
                oMSG = oMSG & "----------------------------------------------------------------------" & vbCrLf
                For Each row In q02
                    oMSG = oMSG & "Control#: " & row.CONTROL_NO & vbTab &
                                    "Vendor: " & row.PAYEE_NAME & vbCrLf
                Next

                oMSG = oMSG & "----------------------------------------------------------------------" & vbCrLf
                oMSG = oMSG & "Please correct these errors and try again." & vbCrLf

                oMSG = oMSG & "Bank Name, Account#, Routing# and Bank Country Id are required fields." & vbCrLf
                oMSG = oMSG & "No IAT file will be created."

                MsgBox(oMSG, MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "TORSATRA365")
                Return
            End If

            '======================================
            ' 2) at least one of the flagged checks was already included in an IAT file
            Dim q03 = From Y In DsACH.CASH_DISBURSEMENT
                      Where Y.Flag = True And Y.WasAlreadyInACHFile = "Y"

            Dim q04 = From Y In q03 Select Y.CONTROL_NO, Y.CHECK_NO
            ' A flagged check that was already sent stops the run rather than being skipped, so no
            ' check goes into a second file.
            If q04.Count > 0 Then
                ' At this stage there is no possible solution to this situation 
                ' this process will not completed until a solution is identified
                ' at this stage the command will stop with an information message
                ' on screen
                MsgBox("There are " & q04.Count.ToString & " flagged checks that were already included in an IAT file (see 'Already in ACH/IAT/EFT' column)." & vbCrLf &
                       "Please modify your selection and try again.",
                       MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "TORSATRA365")
                Return
            End If

            '===============================================================
            'at this point there are no flagged checks that were already included in an IAT file before
            'so it is probable that there are candidate checks to include in the ACH file
            '============================================================

            ' 3) if there are no candidate checks for IAT
            Dim q05 = From h In DsACH.CASH_DISBURSEMENT
                      Where h.Flag = True And h.WasAlreadyInACHFile = "N" And Not h.MissingBankInfo
            ' Uses the same filter as the batches and entries below. Empty here means the flagged
            ' rows have a WasAlreadyInACHFile value other than "N".
            If q05.Select(Function(h) h.CONTROL_NO).Count = 0 Then
                MsgBox("There are No candidate checks for IAT", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "TORSATRA365")
                Return
            End If

            '=========================
            ' procede to create File

            Dim sDate_EffectiveEntrySchedule, sDate_SettlementDate As String

            sDate_SettlementDate = ""

            Dim tdValue As Date = DT_SettlementDate.Value
            ' Takes the last two digits of the four-digit year, then zero-padded month and day,
            ' giving YYMMDD. PadLeft(2) has no effect on the year.
            sDate_SettlementDate = tdValue.Year.ToString.PadLeft(2, "0").Substring(2, 2) & tdValue.Month.ToString.PadLeft(2, "0") & tdValue.Day.ToString.PadLeft(2, "0")

            Dim iCounter_batches As Short = 0
            Dim iCounter_Transactions As Integer = 0
            Dim iCounter_BatchTransactions As Integer = 0
            Dim iCounter_Lines As Integer = 0

            ' Entry Hash accumulators: sum of the receiving DFI identifications
            ' of the current batch and of the whole file
            Dim dReceivingDFIIdentification As Long = 0
            Dim dReceivingDFIIdentificationAll As Long = 0

            Dim dTotalDollarAmount As Decimal = 0
            Dim dTotalDollarAmountAll As Decimal = 0

            Dim dTORSATRADollarAmount As Decimal = 0
            Dim iTORSATRACounter_Addenda As Integer = 0
            Dim iMsgCounter_Addenda As Integer = 0

            ' TORSATRA_IAT stores all the sections of the ACH/IAT file;
            ' the table follows the bank's consolidated ACH file layout
            '
            Dim RowGrid As UltraGridRow

            '============================================
            ' 1) File Header RECORD
            ' If you follow the fields and the order of these records in direct relationship with the
            ' original design, altering a document will be much easier.
            Dim row_IAT_File_Header As DsACH.TORSATRA_IATRow = DsACH.TORSATRA_IAT.NewRow
            row_IAT_File_Header.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            row_IAT_File_Header.TORSATRA_CREATED_DATE = Now
            row_IAT_File_Header.TORSATRA_CREATED_BY = USUARIO

            row_IAT_File_Header.TORSATRA_RECORD_TYPE = "File Header Record"

            ' 2022-01-17: Revised against the File Header file layout
            ' every record follows the same procedure:
            ' the record fields include data, pads, trims etc.
            row_IAT_File_Header.All_RecordTypeCode = "1"
            row_IAT_File_Header.Fhr_PriorityCode = "01"
            ' A leading space plus nine characters fills the ten-character field.
            row_IAT_File_Header.Fhr_ImmediateDestination = " " & AppSettings.IatConfigSettings.ImmediateDestination.ToString.PadRight(9, " ").Substring(0, 9)
            row_IAT_File_Header.Fhr_ImmediateOrigin = AppSettings.IatConfigSettings.ImmediateOrigin.PadRight(10, " ").Substring(0, 10)
            ' Same YYMMDD layout taken from the current clock. The time below is HHmm in 24-hour
            ' form.
            row_IAT_File_Header.Fhr_FileCreationDate = Now.Year.ToString.PadLeft(2, "0").Substring(2, 2) & Now.Month.ToString.PadLeft(2, "0") & Now.Day.ToString.PadLeft(2, "0")
            row_IAT_File_Header.Fhr_FileCreationTime = Now.Hour.ToString.PadLeft(2, "0") & Now.Minute.ToString.PadLeft(2, "0")
            row_IAT_File_Header.Fhr_FileIDModifier = "A"
            row_IAT_File_Header.Fhr_RecordSize = "094"
            row_IAT_File_Header.Fhr_BlockingFactor = "10"
            row_IAT_File_Header.Fhr_FormatCode = "1"

            row_IAT_File_Header.Fhr_ImmediateDestinationName = AppSettings.IatConfigSettings.ImmediateDestinationName.PadRight(23, " ").Substring(0, 23).ToUpper
            row_IAT_File_Header.Fhr_ImmediateOriginName = AppSettings.IatConfigSettings.ImmediateOriginName.PadRight(23, " ").Substring(0, 23)
            ' Eight spaces.
            row_IAT_File_Header.Fhr_ReferenceCode = String.Empty.PadRight(8, " ").Substring(0, 8)

            DsACH.TORSATRA_IAT.Rows.Add(row_IAT_File_Header)

            iCounter_Lines += 1

            ' Start Reading the Checks to be included on this file
            ' 1 Get payment Batches
            '
            '     >>> Checks without bank information are excluded and then must be expected to be
            '     included in a future batch with complete banking information.
            '
            '     >>> So there will be a single batch for each payment batch number

            Dim qACH_candidates_Batches = (From ACH_File In DsACH.CASH_DISBURSEMENT
                                 Where ACH_File.Flag = True And ACH_File.WasAlreadyInACHFile = "N" And Not ACH_File.MissingBankInfo
                                 Group ACH_File By ACH_File.PAYMENT_BATCH_NO Into b = Group).Select(Function(batchGroup) batchGroup.PAYMENT_BATCH_NO).OrderBy(Function(batchNo) batchNo)

            iCounter_batches = 0
            iMsgCounter_Addenda = 0

            ' One BATCH By payment batch
            '
            For Each iPaymentBatchNo In qACH_candidates_Batches

                iCounter_batches += 1

                ' Per-batch totals reset here. The file-wide totals dTotalDollarAmountAll,
                ' dReceivingDFIIdentificationAll and iMsgCounter_Addenda, and the trace sequence
                ' iCounter_Transactions, keep accumulating across batches.
                dTotalDollarAmount = 0
                dReceivingDFIIdentification = 0
                iTORSATRACounter_Addenda = 0

                ' Strictly follows the field structure declared on
                ' the TORSATRA IAT Format DataTable
                '================================================
                ' 3) BATCH Header Record
                Dim row_IAT_Batch_Header As DsACH.TORSATRA_IATRow = DsACH.TORSATRA_IAT.NewRow
                row_IAT_Batch_Header.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
                row_IAT_Batch_Header.TORSATRA_CREATED_DATE = Now
                row_IAT_Batch_Header.TORSATRA_CREATED_BY = USUARIO
                row_IAT_Batch_Header.TORSATRA_RECORD_TYPE = "Batch Header Record"

                row_IAT_Batch_Header.All_RecordTypeCode = "5"

                ' Convert.ToInt32 throws on a non-numeric ServiceClassCode and drops any leading
                ' zeros before the value is padded right to three characters.
                row_IAT_Batch_Header.Bhr_ServiceClassCode = Convert.ToInt32(AppSettings.IatConfigSettings.ServiceClassCode).ToString.PadRight(3, " ").Substring(0, 3)
                row_IAT_Batch_Header.Bhr_IatIndicator = String.Empty.PadRight(16, " ").Substring(0, 16)
                ' These Substring calls have no padding, and so do the country and currency codes
                ' below. A setting shorter than the length taken throws, and the run ends in the
                ' Catch.
                row_IAT_Batch_Header.Bhr_ForeignExchangeIndicator = AppSettings.IatConfigSettings.ForeignExchangeIndicator.Substring(0, 2)
                row_IAT_Batch_Header.Bhr_ForeignExchangeReferenceIndicator = AppSettings.IatConfigSettings.ForeignExchangeReferenceIndicator.Substring(0, 1)

                ' Checked for Nothing first because PadRight on Nothing would throw. A blank
                ' setting gives fifteen spaces.
                If AppSettings.IatConfigSettings.ForeignExchangeReference Is Nothing OrElse AppSettings.IatConfigSettings.ForeignExchangeReference = "" Then
                    row_IAT_Batch_Header.Bhr_ForeignExchangeReference = String.Empty.PadRight(15, " ").Substring(0, 15)
                Else
                    row_IAT_Batch_Header.Bhr_ForeignExchangeReference = AppSettings.IatConfigSettings.ForeignExchangeReference.PadRight(15, " ").Substring(0, 15)
                End If


                row_IAT_Batch_Header.Bhr_IsoDestinationCountryCode = AppSettings.IatConfigSettings.IsoDestinationCountryCode.Substring(0, 2)
                row_IAT_Batch_Header.Bhr_OriginatorIdentification = AppSettings.IatConfigSettings.OriginatorIdentification.PadRight(10, " ").Substring(0, 10)
                row_IAT_Batch_Header.Bhr_StandardEntryClassCode = "IAT"
                row_IAT_Batch_Header.Bhr_CompanyEntryDescription = AppSettings.IatConfigSettings.CompanyEntryDescription.PadRight(10, " ").Substring(0, 10)
                row_IAT_Batch_Header.Bhr_IsoOriginatingCurrencyCode = AppSettings.IatConfigSettings.IsoOriginatingCurrencyCode.Substring(0, 3)
                row_IAT_Batch_Header.Bhr_IsoDestinationCurrencyCode = AppSettings.IatConfigSettings.IsoDestinationCurrencyCode.Substring(0, 3)
                row_IAT_Batch_Header.Bhr_EffectiveEntryDate = sDate_SettlementDate.PadLeft(6, "0").Substring(0, 6)
                row_IAT_Batch_Header.Bhr_SettlementDate = String.Empty.PadRight(3, " ").Substring(0, 3)
                row_IAT_Batch_Header.Bhr_OriginatorStatusCode = "1"
                row_IAT_Batch_Header.Bhr_OriginatingDFIIdentification = AppSettings.IatConfigSettings.GatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeader.PadLeft(8, " ").Substring(0, 8)
                ' A sequence within this file, not PAYMENT_BATCH_NO. It must equal Bcr_BatchNumber
                ' in the matching control record.
                row_IAT_Batch_Header.Bhr_BatchNumber = iCounter_batches.ToString.PadLeft(7, "0").Substring(0, 7)

                DsACH.TORSATRA_IAT.Rows.Add(row_IAT_Batch_Header)
                iCounter_Lines += 1

                ' Read CheckList
                ' Select only the flagged checks per payment batch number
                ' that were not included in a prior ACH/IAT/EFT file
                ' and process each check to be included on the batch
                '
                ' Each query only processes one batch at a time

                Dim qACH_candidates_Checks = From ACH_File In DsACH.CASH_DISBURSEMENT
                         Where ACH_File.PAYMENT_BATCH_NO = iPaymentBatchNo _
                            AndAlso ACH_File.Flag = True _
                            AndAlso ACH_File.WasAlreadyInACHFile = "N" _
                            AndAlso Not ACH_File.MissingBankInfo
                         Select
                            ACH_File.CURRENCY_ID,
                            ACH_File.AMOUNT,
                            ACH_File.CHECK_DATE,
                            ACH_File.CONTROL_NO,
                            ACH_File.PAYEE_NAME,
                            ACH_File.STATUS,
                            ACH_File.VEND_BANK_ACC_NO,
                            ACH_File.VEND_BANK_IBAN,
                            ACH_File.VEND_BANK_NAME,
                            ACH_File.VEND_BANK_COUNTRY_ID,
                            ACH_File.PAYEE_REF_CODE,
                            ACH_File.ADDR_1,
                            ACH_File.ADDR_2,
                            ACH_File.ADDR_3,
                            ACH_File.ZIPCODE,
                            ACH_File.CITY,
                            ACH_File.STATE,
                            ACH_File.COUNTRY
                         Order By CONTROL_NO

                ' Ordered by CONTROL_NO, so trace sequence numbers follow control-number order
                ' within the batch.
                For Each rowACH_Process In qACH_candidates_Checks

                    iCounter_Transactions += 1

                    iCounter_BatchTransactions += 1
                    dTotalDollarAmount += rowACH_Process.AMOUNT
                    dTotalDollarAmountAll += rowACH_Process.AMOUNT

                    ' Strictly follows the field structure declared on
                    ' the TORSATRA IAT Format DataTable
                    '================================================

                    ' 4) BATCH detail Record
                    Dim row_IAT_Detail As DsACH.TORSATRA_IATRow = DsACH.TORSATRA_IAT.NewRow
                    row_IAT_Detail.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
                    row_IAT_Detail.TORSATRA_CONTROL_NO = rowACH_Process.CONTROL_NO
                    row_IAT_Detail.TORSATRA_created_date = Now
                    row_IAT_Detail.TORSATRA_created_by = USUARIO

                    row_IAT_Detail.TORSATRA_RECORD_TYPE = "Entry Detail Record"

                    row_IAT_Detail.All_RecordTypeCode = "6"

                    row_IAT_Detail.Edr_TransactionCode = Convert.ToInt32(AppSettings.IatConfigSettings.TransactionCode).ToString.PadRight(2, " ").Substring(0, 2)
                    ' The IBAN is padded to nine characters so Substring(8, 1) below cannot run
                    ' past the end. The first eight characters are the receiving DFI id and the
                    ' ninth is the check digit, e.g. "123456789" gives "12345678" and "9".
                    row_IAT_Detail.Edr_ReceivingDFIIdentification = rowACH_Process.VEND_BANK_IBAN.PadRight(9, " ").Substring(0, 8)
                    row_IAT_Detail.Edr_CheckDigit = rowACH_Process.VEND_BANK_IBAN.PadRight(9, " ").Substring(8, 1)
                    ' "0007" must match the seven Insert_Addenda calls below. Adding or removing
                    ' an addenda means changing this value and the counter increments together.
                    row_IAT_Detail.Edr_NumberofAddendaRecords = "0007"
                    row_IAT_Detail.Edr_Reserved = String.Empty.PadRight(13, " ").Substring(0, 13)
                    ' Amount becomes cents with no separators: 1234.5 gives "1,234.50", then
                    ' "123450", then "0000123450". Where a culture groups with "." and uses ","
                    ' for decimals, both are still stripped. An amount needing more than ten
                    ' digits keeps only its leftmost ten.
                    row_IAT_Detail.Edr_Amount = rowACH_Process.AMOUNT.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0").Substring(0, 10)
                    row_IAT_Detail.Edr_DFIAccountNumber = rowACH_Process.VEND_BANK_ACC_NO.PadRight(17, " ").Substring(0, 17)
                    row_IAT_Detail.Edr_Reserved2 = String.Empty.PadRight(20, " ").Substring(0, 20)
                    row_IAT_Detail.Edr_GatewayOperatorOFACScreeningIndicator = String.Empty.PadRight(1, " ").Substring(0, 1)
                    row_IAT_Detail.Edr_SecondaryOFACScreeningIndicator = String.Empty.PadRight(1, " ").Substring(0, 1)
                    row_IAT_Detail.Edr_AddendaRecordIndicator = "1"
                    ' The prefix is padded or cut to eight characters and followed by a
                    ' seven-digit sequence. For example, prefix "1234" on the third entry gives
                    ' "1234    0000003". The sequence runs across all batches in the file, so
                    ' trace numbers do not repeat within it.
                    row_IAT_Detail.Edr_TraceNumber = oTraceNumber.PadRight(8, " ").Substring(0, 8) & iCounter_Transactions.ToString.PadLeft(7, "0").Substring(0, 7)
                    ' The eight-character id must parse as a number. Otherwise CInt throws and the
                    ' run ends in the Catch before any file is written.
                    dReceivingDFIIdentification += CInt(row_IAT_Detail.Edr_ReceivingDFIIdentification)
                    dReceivingDFIIdentificationAll += CInt(row_IAT_Detail.Edr_ReceivingDFIIdentification)

                    DsACH.TORSATRA_IAT.Rows.Add(row_IAT_Detail)

                    ' Each check adds 1 detail plus 7 addenda = 8 to both counters, so a batch of
                    ' 3 checks reports 24 in Bcr_EntryAddendaCount.
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    iCounter_Lines += 8 ' detail record plus its seven addenda records

                    Call Insert_Addenda_1(iCounter_Transactions, rowACH_Process.CONTROL_NO, row_IAT_Detail.Edr_Amount, rowACH_Process.PAYEE_NAME)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    Call Insert_Addenda_2(iCounter_Transactions, rowACH_Process.CONTROL_NO)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    Call Insert_Addenda_3(iCounter_Transactions, rowACH_Process.CONTROL_NO)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    Call Insert_Addenda_4(iCounter_Transactions, rowACH_Process.CONTROL_NO)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    Call Insert_Addenda_5(iCounter_Transactions, rowACH_Process.CONTROL_NO, rowACH_Process.VEND_BANK_NAME, rowACH_Process.VEND_BANK_IBAN, rowACH_Process.VEND_BANK_COUNTRY_ID)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    Call Insert_Addenda_6(iCounter_Transactions, rowACH_Process.CONTROL_NO, rowACH_Process.PAYEE_REF_CODE, rowACH_Process.ADDR_1 + " " + rowACH_Process.ADDR_2 + " " + rowACH_Process.ADDR_3)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1
                    Call Insert_Addenda_7(iCounter_Transactions, rowACH_Process.CONTROL_NO, rowACH_Process.CITY, rowACH_Process.STATE, rowACH_Process.COUNTRY, rowACH_Process.ZIPCODE)
                    iTORSATRACounter_Addenda += 1
                    iMsgCounter_Addenda += 1

                    ' This marks the in-memory row for this run only. The flag in Visual is set
                    ' only after the user confirms below.
                    Dim row() As DataRow = Me.DsACH.CASH_DISBURSEMENT.Select("CONTROL_NO =" & rowACH_Process.CONTROL_NO)

                    If row(0) IsNot Nothing Then
                        row(0)("IncludedInACHFile") = True
                    End If

                    '=====================================================
                    ' And also Flag As Included in ACH File
                    '
                    ' Addenda Record  Addenda Records are required for IAT entries, 
                    ' Entries capture information about the parties to the transactions. 
                    ' In a transaction, parties are the receivers, ODFIs and RDFIs and 
                    ' in some cases, beneficiaries and intermediaries.

                Next ' For each Row Check Process For < Loop Batch

                '================================================
                ' 5) BATCH control Record
                Dim row_IAT_Batch_control As DsACH.TORSATRA_IATRow = DsACH.TORSATRA_IAT.NewRow
                row_IAT_Batch_control.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
                row_IAT_Batch_control.TORSATRA_created_date = Now
                row_IAT_Batch_control.TORSATRA_created_by = USUARIO
                row_IAT_Batch_control.TORSATRA_RECORD_TYPE = "Batch Control Record"

                ' Registers Service Class Transaction Count
                row_IAT_Batch_control.All_RecordTypeCode = "8"

                row_IAT_Batch_control.Bcr_ServiceClassCode = Convert.ToInt32(AppSettings.IatConfigSettings.ServiceClassCode).ToString.PadRight(3, " ").Substring(0, 3)
                row_IAT_Batch_control.Bcr_EntryAddendaCount = iTORSATRACounter_Addenda.ToString.PadLeft(6, "0").Substring(0, 6)
                ' The entry hash field is ten digits. Longer sums keep their rightmost ten and
                ' shorter ones are zero-padded, e.g. 246913578 becomes "0246913578".
                If dReceivingDFIIdentification.ToString.Length > 10 Then
                    row_IAT_Batch_control.Bcr_EntryHash = dReceivingDFIIdentification.ToString.Substring(dReceivingDFIIdentification.ToString.Length - 10)
                Else
                    row_IAT_Batch_control.Bcr_EntryHash = dReceivingDFIIdentification.ToString.PadLeft(10, "0").Substring(0, 10)
                End If

                ' The setting decides which total field carries the sum, and the other field gets
                ' twelve zeros. The file control record applies the same rule, so both must stay
                ' in step.
                If AppSettings.IatConfigSettings.ShowTotalDollarAmountsAsCreditsInRecords8And9 = False Then
                    row_IAT_Batch_control.Bcr_TotalDebitEntryDollarAmount = dTotalDollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                    row_IAT_Batch_control.Bcr_TotalDCreditEntryDollarAmount = "0".PadLeft(12, "0").Substring(0, 12)
                Else
                    row_IAT_Batch_control.Bcr_TotalDebitEntryDollarAmount = "0".PadLeft(12, "0").Substring(0, 12)
                    row_IAT_Batch_control.Bcr_TotalDCreditEntryDollarAmount = dTotalDollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                End If

                row_IAT_Batch_control.Bcr_CompanyIdentification = AppSettings.IatConfigSettings.OriginatorIdentification.PadLeft(10, "0").Substring(0, 10)
                row_IAT_Batch_control.Bcr_MessageAuthenticationCode = String.Empty.PadRight(19, " ").Substring(0, 19)
                row_IAT_Batch_control.Bcr_Reserved = String.Empty.PadRight(6, " ").Substring(0, 6)
                row_IAT_Batch_control.Bcr_OriginatingDFIIdentification = AppSettings.IatConfigSettings.GatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl.PadLeft(8, "0").Substring(0, 8)
                row_IAT_Batch_control.Bcr_BatchNumber = iCounter_batches.ToString.PadLeft(7, "0").Substring(0, 7)

                ' ExcludeBatchControlRecord leaves the type 8 row out of the file.
                If AppSettings.IatConfigSettings.ExcludeBatchControlRecord = False Then
                    DsACH.TORSATRA_IAT.Rows.Add(row_IAT_Batch_control)
                    iCounter_Lines += 1
                End If

            Next ' For each payment batch

            '================================================
            '9) File control Record

            Dim row_IAT_File_Control As DsACH.TORSATRA_IATRow = DsACH.TORSATRA_IAT.NewRow
            row_IAT_File_Control.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            row_IAT_File_Control.TORSATRA_CREATED_DATE = Now
            row_IAT_File_Control.TORSATRA_CREATED_BY = USUARIO
            row_IAT_File_Control.TORSATRA_RECORD_TYPE = "File Control Record"

            row_IAT_File_Control.All_RecordTypeCode = "9"

            ' One per payment batch processed above.
            row_IAT_File_Control.Fcr_BatchCount = iCounter_batches.ToString.PadLeft(6, "0").Substring(0, 6)

            ' Counts the file control record before converting to blocks.
            iCounter_Lines += 1
            ' Blocks hold ten records (Fhr_BlockingFactor "10"), so the count rounds up: 23
            ' counted lines give Math.Ceiling(2.3) = 3 blocks. From here iCounter_Lines holds the
            ' block count, not the line count.
            iCounter_Lines = Math.Ceiling(iCounter_Lines / 10)
            row_IAT_File_Control.Fcr_BlockCount = iCounter_Lines.ToString.PadLeft(6, "0").Substring(0, 6)

            ' File-wide entry and addenda count: two batches of three checks give 48.
            row_IAT_File_Control.Fcr_EntryAddendaCount = iMsgCounter_Addenda.ToString.PadLeft(8, "0").Substring(0, 8)

            ' Same ten-digit rule as the batch entry hash.
            If dReceivingDFIIdentificationAll.ToString.Length > 10 Then
                row_IAT_File_Control.Fcr_EntryHash = dReceivingDFIIdentificationAll.ToString.Substring(dReceivingDFIIdentificationAll.ToString.Length - 10)
            Else
                row_IAT_File_Control.Fcr_EntryHash = dReceivingDFIIdentificationAll.ToString.PadLeft(10, "0").Substring(0, 10)
            End If

            If AppSettings.IatConfigSettings.ShowTotalDollarAmountsAsCreditsInRecords8And9 = False Then
                row_IAT_File_Control.Fcr_TotalDebitEntryDollarAmountinFile = dTotalDollarAmountAll.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                row_IAT_File_Control.Fcr_TotalCreditEntryDollarAmountinFile = "0".PadLeft(12, "0").Substring(0, 12)
            Else
                row_IAT_File_Control.Fcr_TotalDebitEntryDollarAmountinFile = "0".PadLeft(12, "0").Substring(0, 12)
                row_IAT_File_Control.Fcr_TotalCreditEntryDollarAmountinFile = dTotalDollarAmountAll.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
            End If

            row_IAT_File_Control.Fcr_Reserved = String.Empty.PadRight(39, " ").Substring(0, 39)

            DsACH.TORSATRA_IAT.Rows.Add(row_IAT_File_Control)

            ' accumulate the amount of characters per line
            ' skipping all table control fields that have the prefix "TORSATRA_"
            ' and store it in TORSATRA_TOTAL_LINE_CHARS on each TORSATRA_IAT row
            '
            For i = 0 To DsACH.TORSATRA_IAT.Count - 1
                ' Sums the text lengths of every non-TORSATRA_ column in the row. Fields of other
                ' record types count too unless their text is empty, so the total can be compared
                ' with Fhr_RecordSize "094" only on that basis.
                Dim iTORSATRAAccumulatedLen As Short = 0

                For Each column As DataColumn In DsACH.TORSATRA_IAT.Columns
                    If Not column.ColumnName.StartsWith("TORSATRA_") Then
                        iTORSATRAAccumulatedLen += Me.DsACH.TORSATRA_IAT.Item(i).Item(column).ToString.Length
                    End If
                Next

                Me.DsACH.TORSATRA_IAT(i).TORSATRA_TOTAL_LINE_CHARS = iTORSATRAAccumulatedLen
            Next

            ' Counts the rows the grid shows after filtering, excluding group-by rows.
            DGV_ACH.Text = "IAT File rows: " & DGV_ACH.Rows.FilteredInNonGroupByRowCount

            ' Output File
            Dim oOutPath As String
            Dim oOutFileName As String = "IAT.txt"
            Dim DateFolder As String
            Dim oYear As String
            Dim oMonth As String
            Dim oDay As String

            oYear = Now.Year
            oMonth = Now.Month.ToString.PadLeft(2, "0")
            oDay = Now.Day.ToString.PadLeft(2, "0")

            DateFolder = oYear & "-" & oMonth & "-" & oDay

            oOutPath = AppSettings.IatConfigSettings.IatFilesFolderPath & "\" & DateFolder
            If My.Computer.FileSystem.DirectoryExists(oOutPath) = False Then
                My.Computer.FileSystem.CreateDirectory(oOutPath)
            End If

            ' The final name is IAT_yyyyMMdd_HHmmss.txt inside a yyyy-MM-dd folder. Two runs
            ' within the same second get the same name.
            oOutFileName = oOutPath & "\" & oOutFileName.Replace(".txt", "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & ".txt")

            If CreateAchIatEftFile(oOutFileName, DsACH.TORSATRA_IAT) = True Then
                ' The routing record is prepended after the file is written. It is not a
                ' TORSATRA_IAT row, so it is left out of the line count, the block count and the
                ' line-length totals.
                If (Not String.IsNullOrWhiteSpace(AppSettings.IatConfigSettings.FileTransmissionRoutingRecord)) Then
                    Dim oFileContent As String = System.IO.File.ReadAllText(oOutFileName)
                    oFileContent = AppSettings.IatConfigSettings.FileTransmissionRoutingRecord & vbCrLf & oFileContent
                    System.IO.File.WriteAllText(oOutFileName, oFileContent)
                End If


                ' Only Yes leads to flagging in Visual. No, Cancel or closing the box all mark the
                ' file as cancelled.
                Dim msgboxRes = MessageBox.Show("Was the IAT file successfully created?" & vbCrLf & " If you respond yes, the checks included in this file will be flagged in Visual as included in ACH/IAT/EFT file.", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If msgboxRes = System.Windows.Forms.DialogResult.Yes Then
                    ' At this point the ach/iat file is considered to be successfully created
                    ' this function is the one in charge of flagging the documents included in the ach/IAT/EFT transmission
                    ' as "included in ACH/IAT/EFT" for visual
                    '
                    Dim wereChecksFlaggedAfterChecksWereAddedToTheIATFile = WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual(Path.GetFileNameWithoutExtension(oOutFileName))
                    ' When flagging fails, the file is marked cancelled as well.
                    If Not wereChecksFlaggedAfterChecksWereAddedToTheIATFile Then
                        MsgBox("The IAT file creation process was not successful ", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "TORSATRA365")
                        Call FlagFileNameAsCancelled(oOutFileName)
                    End If

                Else
                    Call FlagFileNameAsCancelled(oOutFileName)
                End If

            End If
        Catch ex As Exception
            ' Any failure above ends here, including a short setting or a non-numeric bank id.
            ' Rows already added to TORSATRA_IAT remain until the next run clears them.
            oLOG_MSG = "Error while processing new checks (IAT). " & vbCrLf & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, vbApplicationModal + vbCritical + vbOKOnly, "TORSATRA365")
        End Try

    End Sub

End Class
