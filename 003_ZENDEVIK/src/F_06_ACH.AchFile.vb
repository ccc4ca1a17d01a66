' Builds an ACH payment file in the NACHA layout from the checks flagged in the form's
' CASH_DISBURSEMENT table, writes it to a dated folder, then asks the user whether the checks
' should be recorded as paid by ACH. ProcessFlaggedAndCreateACHFile first validates the selection.
' It then fills the TORSATRA_ACH table in strict record order: one file header, then for each
' payment batch a batch header, its entry details, an optional balancing entry and a batch
' control, and finally one file control. Counters for entries, entry hashes, dollar totals and
' records carry across that loop and feed the control records, so rows must be added in this
' order. The finished table goes to CreateAchIatEftFile, and the user's answer chooses between
' WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual and FlagFileNameAsCancelled.
Imports System.IO
Imports VelviDex.Settings

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    ' *******************************************************
    ' Called when user clicks the ProcessNewChecks button
    '    1: It creates an ACH file for all flagged checks in grid
    '    2: It marks them in Visual as part of the newly created ACH file
    ' *******************************************************
    Private Sub ProcessFlaggedAndCreateACHFile(oAchSettings As VelviDex.Settings.AchSettings)

        ' Validation runs first, and each check that fails shows a message and leaves the method,
        ' so no file is written in those cases.
        Try


            Dim oStandardEntryClassCode As String
            ' The form's class option is consulted only when the settings say PPD; its value is
            ' then used as the class code itself. The "%" review value is refused because it is
            ' not a class code. Any other setting writes the enum member's name as text.
            If oAchSettings.StandardEntryClassCode = StandardEntryClassCodeEnum.PPD Then
                If OP_ACHClassCode.Value = "%" Then
                    MsgBox("In order to create the ACH file, select Vendors (CCD) or Individuals (PPD). The 'Review Records' option is only used for auditing purposes.", MsgBoxStyle.Information, "TORSATRA")
                    Return
                End If
                oStandardEntryClassCode = OP_ACHClassCode.Value
            Else
                oStandardEntryClassCode = oAchSettings.StandardEntryClassCode.ToString
            End If

            ' Clearing the generated rows first keeps a second run from appending to the records
            ' of the previous file.
            Me.DsACH.TORSATRA_ACH.Clear()
            If Me.DsACH.CASH_DISBURSEMENT.Count = 0 Then
                MsgBox("There are no new checks to export...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' A flagged row counts here even if it was already sent or lacks bank data; the next
            ' two checks reject those cases with their own messages.
            If (Me.DsACH.CASH_DISBURSEMENT.Where(Function(F) F.Flag).Select(Function(F) F.CONTROL_NO).Count = 0) Then
                MsgBox("There are no flagged checks...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            'Make sure all selected rows have a bank info
            Dim oMissingBankInfo = From M In Me.DsACH.CASH_DISBURSEMENT Where M.Flag = True And M.WasAlreadyInACHFile = "N" And M.MissingBankInfo = True Select M.CONTROL_NO, M.CHECK_NO, M.PAYEE_NAME
            ' Missing bank data blocks the whole run: the message lists each offending control
            ' number and payee, and nothing is generated for the valid checks either.
            If oMissingBankInfo.Count > 0 Then
                oMSG = "The Vendor's bank account information is missing or not complete for the following Flagged checks:" & vbCrLf
                oMSG += "----------------------------------------------------------------------" & vbCrLf
                For Each oItem In oMissingBankInfo
                    oMSG += "Control#: " & oItem.CONTROL_NO & vbTab & "Vendor: " & oItem.PAYEE_NAME & vbCrLf
                Next
                oMSG += "----------------------------------------------------------------------" & vbCrLf
                oMSG += "Please correct these errors and try again." & vbCrLf
                oMSG += "Bank Name, Account# and Routing# are required fields." & vbCrLf
                oMSG += "No ACH file will be created."
                MsgBox(oMSG, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "TORSATRA365")
                Exit Sub
            End If

            'This should not happnen but just in case
            Dim oFlaggedAlreadyInAchFile = From Y In Me.DsACH.CASH_DISBURSEMENT Where Y.Flag = True And Y.WasAlreadyInACHFile = "Y" Select Y.CONTROL_NO, Y.CHECK_NO
            ' Flagged rows already marked "Y" stop the run instead of being silently skipped.
            If oFlaggedAlreadyInAchFile.Count > 0 Then
                MsgBox("There are " & oFlaggedAlreadyInAchFile.Count & " flagged checks that were already included in an ACH file (see 'Already in ACH/IAT/EFT' column)." & vbCrLf & "Please modify your selection and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' This is the same filter that selects entries below (flagged, "N", bank info
            ' present), so an empty result means the loops would produce no entry records.
            If Me.DsACH.CASH_DISBURSEMENT.Where(Function(h) h.Flag = True And h.WasAlreadyInACHFile = "N" And h.MissingBankInfo = False).Select(Function(h) h.CONTROL_NO).Count = 0 Then
                MsgBox("There are No candidate checks for ACH", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            'Define a few counters, etc. for ACH file
            Dim oEffectiveEntryDate As String = ""
            ' Batch-level values (oEntryAddendaCount, oEntryHash,
            ' oTotalDebitEntryDollarAmountinFile) restart for each batch. The oFile values and
            ' oTotalCreditEntryDollarAmountinFile accumulate across all batches for the file
            ' control record. oBlockCount counts records until it is converted to blocks at the
            ' end.
            Dim oCompanyDescriptiveDate As String = ""
            Dim oBatchNumber As Short = 0
            Dim oEntryAddendaCount As Integer = 0
            Dim oFileEntryAddendaCount As Integer = 0
            Dim oEntryHash As Long = 0
            Dim oFileEntryHash As Long = 0
            Dim oTotalDebitEntryDollarAmountinFile As Decimal = 0
            Dim oTotalCreditEntryDollarAmountinFile As Decimal = 0
            Dim oBlockCount As Integer = 0

            'Start the TORSATRA_ACH table with first line: Fhr - File header record
            Dim oAchFhr As DsACH.TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
            ' The TORSATRA_ columns hold bookkeeping (bank account id, timestamp, user) and are
            ' left out of the character count later; the other columns hold the fixed-width field
            ' values.
            oAchFhr.TORSATRA_BANK_ACCOUNT_ID = oAchSettings.AchVisualBankAccountId
            oAchFhr.TORSATRA_CREATED_DATE = Now
            oAchFhr.TORSATRA_CREATED_BY = USUARIO
            oAchFhr.TORSATRA_RECORD_TYPE = "File Header Record"

            ' Record type codes 1, 5, 6, 8 and 9 mark file header, batch header, entry detail,
            ' batch control and file control records, which is the order in which rows are added.
            oAchFhr.All_RecordTypeCode = "1"
            oAchFhr.Fhr_PriorityCode = "01"
            ' The destination is a leading space plus nine digits, ten characters in all. A
            ' shorter value is zero-filled on the left and a longer one keeps its first nine
            ' characters, so "12345678" becomes " 012345678".
            oAchFhr.Fhr_ImmediateDestination = " " & oAchSettings.ImmediateDestination.ToString.PadLeft(9, "0").Substring(0, 9)
            oAchFhr.Fhr_ImmediateOrigin = oAchSettings.ImmediateOrigin.PadLeft(10, "0").Substring(0, 10)
            ' Takes the last two digits of the four-digit year plus the two-digit month and day,
            ' giving YYMMDD; the time below is HHMM on the 24-hour clock.
            oAchFhr.Fhr_FileCreationDate = Now.Year.ToString.PadLeft(2, "0").Substring(2, 2) & Now.Month.ToString.PadLeft(2, "0") & Now.Day.ToString.PadLeft(2, "0")
            oAchFhr.Fhr_FileCreationTime = Now.Hour.ToString.PadLeft(2, "0") & Now.Minute.ToString.PadLeft(2, "0")
            oAchFhr.Fhr_FileIDModifier = "A"
            ' Record size 094 and blocking factor 10 are the layout constants that the block count
            ' at the end relies on.
            oAchFhr.Fhr_RecordSize = "094"
            oAchFhr.Fhr_BlockingFactor = "10"
            oAchFhr.Fhr_FormatCode = "1"
            oAchFhr.Fhr_ImmediateDestinationName = oAchSettings.ImmediateDestinationName.PadRight(23, " ").Substring(0, 23).ToUpper
            oAchFhr.Fhr_ImmediateOriginName = oAchSettings.ImmediateOriginName.PadRight(23, " ").Substring(0, 23)
            oAchFhr.Fhr_ReferenceCode = String.Empty.PadRight(8, " ").Substring(0, 8)

            Me.DsACH.TORSATRA_ACH.Rows.Add(oAchFhr)
            ' Every added record increments oBlockCount, and the file control record is counted
            ' just before the total is converted to blocks.
            oBlockCount = oBlockCount + 1

            'Group flagged checks by batch
            Dim oDisbursementListsByBatch = Me.DsACH.CASH_DISBURSEMENT.Where(Function(b) b.Flag = True And b.WasAlreadyInACHFile = "N" And b.MissingBankInfo = False).GroupBy(Function(b) b.PAYMENT_BATCH_NO, Function(PAYMENT_BATCH_NO, b) New With {.PAYMENT_BATCH_NO = PAYMENT_BATCH_NO, .List = b}).Select(Function(b) b.PAYMENT_BATCH_NO).OrderBy(Function(PAYMENT_BATCH_NO) PAYMENT_BATCH_NO)

            Dim oSettlementDate = CDate(DT_SettlementDate.Value)
            ' The settlement date picker supplies the YYMMDD effective entry date, and the same
            ' text is reused as the company descriptive date for every batch.
            oEffectiveEntryDate = oSettlementDate.Year.ToString.PadLeft(2, "0").Substring(2, 2) & oSettlementDate.Month.ToString.PadLeft(2, "0") & oSettlementDate.Day.ToString.PadLeft(2, "0")
            oCompanyDescriptiveDate = oEffectiveEntryDate


            oBatchNumber = 0
            For Each oPaymentBatchNo In oDisbursementListsByBatch
                oBatchNumber = oBatchNumber + 1
                ' Per-batch totals restart here. The credit total is not reset, so it ends as the
                ' file-wide sum used in the file control record.
                oTotalDebitEntryDollarAmountinFile = 0
                oEntryAddendaCount = 0
                oEntryHash = 0

                '----------------------------------Bhr - Batch header record------------------------
                Dim oAchBhr As DsACH.TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                oAchBhr.TORSATRA_BANK_ACCOUNT_ID = oAchSettings.AchVisualBankAccountId
                oAchBhr.TORSATRA_CREATED_DATE = Now
                oAchBhr.TORSATRA_CREATED_BY = USUARIO
                oAchBhr.TORSATRA_RECORD_TYPE = "Batch Header Record"
                oAchBhr.All_RecordTypeCode = "5"
                ' The service class setting is written as its integer value in three characters,
                ' the same way the batch control record writes it, so the two match.
                oAchBhr.Bhr_ServiceClassCode = Convert.ToInt32(oAchSettings.ServiceClassCode).ToString.PadRight(3, " ").Substring(0, 3)
                oAchBhr.Bhr_CompanyName = oAchSettings.CompanyName.PadRight(16, " ").Substring(0, 16)
                oAchBhr.Bhr_CompanyDiscretionaryData = String.Empty.PadRight(20, " ").Substring(0, 20)
                oAchBhr.Bhr_CompanyIdentification = oAchSettings.CompanyIdentification.PadLeft(10, "0").Substring(0, 10)
                oAchBhr.Bhr_StandardEntryClassCode = oStandardEntryClassCode.ToUpper.PadRight(3, " ").Substring(0, 3)
                oAchBhr.Bhr_CompanyEntryDescription = oAchSettings.CompanyEntryDescription.PadRight(10, " ").Substring(0, 10)
                oAchBhr.Bhr_CompanyDescriptiveDate = oCompanyDescriptiveDate.PadLeft(6, "0").Substring(0, 6)
                oAchBhr.Bhr_EffectiveEntryDate = oEffectiveEntryDate.PadLeft(6, "0").Substring(0, 6)
                oAchBhr.Bhr_SettlementDate = String.Empty.PadRight(3, " ").Substring(0, 3)
                oAchBhr.Bhr_OriginatorStatusCode = "1"
                oAchBhr.Bhr_OriginatingDFIIdentification = oAchSettings.OriginatingDFIIdentification.PadLeft(8, "0").Substring(0, 8)
                ' The batch number is the loop counter zero-padded to seven digits, so the second
                ' batch is "0000002"; the batch control repeats it.
                oAchBhr.Bhr_BatchNumber = oBatchNumber.ToString.PadLeft(7, "0").Substring(0, 7)

                Me.DsACH.TORSATRA_ACH.Rows.Add(oAchBhr)
                oBlockCount = oBlockCount + 1

                '----------------------------------Edr - Entry detail record------------------------
                For Each oCheck In Me.DsACH.CASH_DISBURSEMENT.Where(Function(t) t.Flag = True And t.WasAlreadyInACHFile = "N" And t.MissingBankInfo = False And t.PAYMENT_BATCH_NO = oPaymentBatchNo).Select(Function(c) New With {.CURRENCY_ID = c.CURRENCY_ID, .AMOUNT = c.AMOUNT, .CHECK_DATE = c.CHECK_DATE, .CONTROL_NO = c.CONTROL_NO, .PAYEE_NAME = c.PAYEE_NAME, .STATUS = c.STATUS, .VEND_BANK_ACC_NO = c.VEND_BANK_ACC_NO, .VEND_BANK_IBAN = c.VEND_BANK_IBAN, .VEND_BANK_SWIFT = c.VEND_BANK_SWIFT}).OrderBy(Function(b) b.CONTROL_NO)
                    ' Entries are taken in CONTROL_NO order within the batch. Each entry adds to
                    ' both the batch count and the file count, and its amount goes into both
                    ' running totals.
                    oEntryAddendaCount = oEntryAddendaCount + 1
                    oFileEntryAddendaCount = oFileEntryAddendaCount + 1
                    oTotalDebitEntryDollarAmountinFile = oTotalDebitEntryDollarAmountinFile + oCheck.AMOUNT
                    oTotalCreditEntryDollarAmountinFile = oTotalCreditEntryDollarAmountinFile + oCheck.AMOUNT

                    Dim oAchEdr As DsACH.TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                    oAchEdr.TORSATRA_BANK_ACCOUNT_ID = oAchSettings.AchVisualBankAccountId
                    oAchEdr.TORSATRA_CONTROL_NO = oCheck.CONTROL_NO
                    oAchEdr.TORSATRA_CREATED_DATE = Now
                    oAchEdr.TORSATRA_CREATED_BY = USUARIO
                    oAchEdr.TORSATRA_RECORD_TYPE = "Entry Detail Record"
                    oAchEdr.All_RecordTypeCode = "6"
                    ' Transaction code 22 is a checking-account credit in the NACHA layout; the
                    ' balancing entry below uses 27, the matching debit.
                    oAchEdr.Edr_TransactionCode = "22"

                    ' The VEND_BANK_IBAN value is split into an eight-character receiving DFI
                    ' identification and a one-character check digit. Padding to ten first keeps
                    ' Substring from failing on shorter values, so "123456789" gives "12345678"
                    ' and "9".
                    oAchEdr.Edr_ReceivingDFIIdentification = oCheck.VEND_BANK_IBAN.PadRight(10, " ").Substring(0, 8)
                    oAchEdr.Edr_CheckDigit = oCheck.VEND_BANK_IBAN.PadRight(10, " ").Substring(8, 1)
                    oAchEdr.Edr_DFIAccountNumber = oCheck.VEND_BANK_ACC_NO.PadRight(17, " ").Substring(0, 17)
                    ' Amounts become whole cents without separators: 1234.5 formats as "1,234.50",
                    ' then "123450", then "0000123450".
                    oAchEdr.Edr_Amount = oCheck.AMOUNT.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0").Substring(0, 10)
                    ' The payee name fills both the 15-character identification number and the
                    ' 22-character receiving company name.
                    oAchEdr.Edr_IdentificationNumber = oCheck.PAYEE_NAME.PadRight(15, " ").Substring(0, 15)
                    oAchEdr.Edr_ReceivingCompanyName = oCheck.PAYEE_NAME.PadRight(22, " ").Substring(0, 22)
                    ' A blank setting gives two spaces; otherwise the setting is written as it
                    ' stands.
                    If String.IsNullOrWhiteSpace(oAchSettings.DiscretionaryDataOrDestinationCountry) Then
                        oAchEdr.Edr_DiscretionaryData = String.Empty.PadRight(2, " ").Substring(0, 2)
                    Else
                        oAchEdr.Edr_DiscretionaryData = oAchSettings.DiscretionaryDataOrDestinationCountry
                    End If
                    oAchEdr.Edr_AddendaRecordIndicator = "0"
                    If oAchSettings.UseSequentialNumberForTraceDetails Then
                        ' The trace number is the first 8 digits of ImmediateDestination plus a
                        ' 7-digit sequence. The sequence runs across all batches in the file, so
                        ' the 3rd entry of the file ends in "0000003".
                        oAchEdr.Edr_TraceNumber = oAchSettings.ImmediateDestination.ToString.PadLeft(8, "0").Substring(0, 8) & oFileEntryAddendaCount.ToString.PadLeft(7, "0")
                    Else
                        ' Without sequential tracing, the trace number is fifteen spaces.
                        oAchEdr.Edr_TraceNumber = String.Empty.PadRight(15, " ").Substring(0, 15)
                    End If

                    ' The entry hash sums the eight-digit DFI identifications of all entries. CInt
                    ' needs that field to be numeric; otherwise the exception ends the whole run
                    ' in the Catch block.
                    oEntryHash = oEntryHash + CInt(oAchEdr.Edr_ReceivingDFIIdentification)
                    oFileEntryHash = oFileEntryHash + CInt(oAchEdr.Edr_ReceivingDFIIdentification)

                    Me.DsACH.TORSATRA_ACH.Rows.Add(oAchEdr)
                    oBlockCount = oBlockCount + 1

                    ' The source row is found again by CONTROL_NO, and its IncludedInACHFile
                    ' column is set in the dataset as soon as its entry is built, before the file
                    ' exists on disk.
                    Dim drACHed As DataRow() = Me.DsACH.CASH_DISBURSEMENT.Select("CONTROL_NO =" & oCheck.CONTROL_NO)
                    If drACHed(0) IsNot Nothing Then
                        drACHed(0)("IncludedInACHFile") = True
                    End If

                Next

                '------------------------Add new row for balancing transacrion----------------

                If oAchSettings.GenerateBalancedAchFile Then
                    oEntryAddendaCount = oEntryAddendaCount + 1
                    oFileEntryAddendaCount = oFileEntryAddendaCount + 1
                    Dim oAchEdrBalancing As DsACH.TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                    oAchEdrBalancing.TORSATRA_BANK_ACCOUNT_ID = oAchSettings.AchVisualBankAccountId
                    oAchEdrBalancing.TORSATRA_CREATED_DATE = Now
                    oAchEdrBalancing.TORSATRA_CREATED_BY = USUARIO
                    oAchEdrBalancing.TORSATRA_RECORD_TYPE = "Details Balanced File"
                    oAchEdrBalancing.All_RecordTypeCode = "6"
                    oAchEdrBalancing.Edr_TransactionCode = "27"
                    oAchEdrBalancing.Edr_ReceivingDFIIdentification = oAchSettings.BalancedAchFileOffSetRouting.PadRight(10, " ").Substring(0, 8)
                    oAchEdrBalancing.Edr_CheckDigit = oAchSettings.BalancedAchFileOffSetRouting.PadRight(10, " ").Substring(8, 1)
                    oAchEdrBalancing.Edr_DFIAccountNumber = oAchSettings.BalancedAchFileOffSetAccount.PadRight(17, " ").Substring(0, 17)
                    ' Uses the batch total accumulated above, so checks of 100.00 and 250.50 give
                    ' "0000035050".
                    oAchEdrBalancing.Edr_Amount = oTotalDebitEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0").Substring(0, 10)
                    oAchEdrBalancing.Edr_IdentificationNumber = String.Empty.PadRight(15, " ").Substring(0, 15)
                    oAchEdrBalancing.Edr_ReceivingCompanyName = oAchSettings.BalancedAchFileOffSetDescription.PadRight(22, " ").Substring(0, 22)
                    oAchEdrBalancing.Edr_DiscretionaryData = String.Empty.PadRight(2, " ").Substring(0, 2)
                    oAchEdrBalancing.Edr_AddendaRecordIndicator = "0"
                    If oAchSettings.UseSequentialNumberForTraceDetails Then
                        ' The balancing entry takes the next file-wide sequence number after the
                        ' batch's last check.
                        oAchEdrBalancing.Edr_TraceNumber = oAchSettings.ImmediateDestination.ToString.PadLeft(8, "0").Substring(0, 8) & oFileEntryAddendaCount.ToString.PadLeft(7, "0")
                    Else
                        oAchEdrBalancing.Edr_TraceNumber = String.Empty.PadRight(15, " ").Substring(0, 15)
                    End If

                    oEntryHash = oEntryHash + CInt(oAchEdrBalancing.Edr_ReceivingDFIIdentification)
                    oFileEntryHash = oFileEntryHash + CInt(oAchEdrBalancing.Edr_ReceivingDFIIdentification)
                    Me.DsACH.TORSATRA_ACH.Rows.Add(oAchEdrBalancing)
                    oBlockCount = oBlockCount + 1
                End If
                '-------------------------------------------------------------------------------

                Dim oAchBcr As DsACH.TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                oAchBcr.TORSATRA_BANK_ACCOUNT_ID = oAchSettings.AchVisualBankAccountId
                oAchBcr.TORSATRA_CREATED_DATE = Now
                oAchBcr.TORSATRA_CREATED_BY = USUARIO
                oAchBcr.TORSATRA_RECORD_TYPE = "Batch Control Record"
                oAchBcr.All_RecordTypeCode = "8"
                oAchBcr.Bcr_ServiceClassCode = Convert.ToInt32(oAchSettings.ServiceClassCode).ToString.PadRight(3, " ").Substring(0, 3)
                ' The entry count includes the balancing entry when one was added.
                oAchBcr.Bcr_EntryAddendaCount = oEntryAddendaCount.ToString.PadLeft(6, "0").Substring(0, 6)

                ' Only the rightmost ten digits of the hash are kept, so a sum of 12345678901 is
                ' written as "2345678901"; shorter sums are zero-filled on the left.
                If oEntryHash.ToString().Length > 10 Then
                    oAchBcr.Bcr_EntryHash = oEntryHash.ToString().Substring(oEntryHash.ToString().Length - 10)
                Else
                    oAchBcr.Bcr_EntryHash = oEntryHash.ToString().PadLeft(10, "0").Substring(0, 10)
                End If

                ' Without balancing, the batch total goes to the debit field or the credit field,
                ' as UseAchCreditInsteadOfDebit chooses, and the other field is twelve zeros. With
                ' balancing, both fields carry the same total. Amounts use the same cents
                ' conversion as the entries, twelve digits wide.
                If oAchSettings.GenerateBalancedAchFile = False Then
                    If oAchSettings.UseAchCreditInsteadOfDebit = False Then
                        oAchBcr.Bcr_TotalDebitEntryDollarAmount = oTotalDebitEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                        oAchBcr.Bcr_TotalDCreditEntryDollarAmount = "0".PadLeft(12, "0").Substring(0, 12)
                    Else
                        oAchBcr.Bcr_TotalDCreditEntryDollarAmount = oTotalDebitEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                        oAchBcr.Bcr_TotalDebitEntryDollarAmount = "0".PadLeft(12, "0").Substring(0, 12)
                    End If
                Else
                    oAchBcr.Bcr_TotalDCreditEntryDollarAmount = oTotalDebitEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                    oAchBcr.Bcr_TotalDebitEntryDollarAmount = oTotalDebitEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                End If

                oAchBcr.Bcr_CompanyIdentification = oAchSettings.CompanyIdentification.PadLeft(10, "0").Substring(0, 10)
                oAchBcr.Bcr_MessageAuthenticationCode = String.Empty.PadRight(19, " ").Substring(0, 19)
                oAchBcr.Bcr_Reserved = String.Empty.PadRight(6, " ").Substring(0, 6)
                oAchBcr.Bcr_OriginatingDFIIdentification = oAchSettings.OriginatingDFIIdentification.PadLeft(8, "0").Substring(0, 8)
                oAchBcr.Bcr_BatchNumber = oBatchNumber.ToString.PadLeft(7, "0").Substring(0, 7)

                Me.DsACH.TORSATRA_ACH.Rows.Add(oAchBcr)
                oBlockCount = oBlockCount + 1
            Next    'Loop for done for each batch

            ' The file control record closes the file after all batches; oBatchNumber now equals
            ' the number of batches written.
            Dim oAchFcr As DsACH.TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
            oAchFcr.TORSATRA_BANK_ACCOUNT_ID = oAchSettings.AchVisualBankAccountId
            oAchFcr.TORSATRA_CREATED_DATE = Now
            oAchFcr.TORSATRA_CREATED_BY = USUARIO
            oAchFcr.TORSATRA_RECORD_TYPE = "File Control Record"
            oAchFcr.All_RecordTypeCode = "9"
            oAchFcr.Fcr_BatchCount = oBatchNumber.ToString.PadLeft(6, "0").Substring(0, 6)
            oBlockCount = oBlockCount + 1
            ' Records are converted to ten-record blocks, rounded up. For example, 1 file header,
            ' 1 batch header, 3 entries, 1 batch control and 1 file control make 7 records, giving
            ' 1 block; 12 records would give 2.
            oBlockCount = CInt(Math.Ceiling(oBlockCount / 10))
            oAchFcr.Fcr_BlockCount = oBlockCount.ToString.PadLeft(6, "0").Substring(0, 6)
            oAchFcr.Fcr_EntryAddendaCount = oFileEntryAddendaCount.ToString.PadLeft(8, "0").Substring(0, 8)

            ' The same rightmost-ten-digit rule applies to the file-wide hash.
            If oFileEntryHash.ToString().Length > 10 Then
                oAchFcr.Fcr_EntryHash = oFileEntryHash.ToString().Substring(oFileEntryHash.ToString().Length - 10)
            Else
                oAchFcr.Fcr_EntryHash = oFileEntryHash.ToString().PadLeft(10, "0").Substring(0, 10)
            End If

            ' This mirrors the batch control totals at file level.
            ' oTotalCreditEntryDollarAmountinFile, the only total not reset per batch, supplies
            ' whichever field is filled.
            If oAchSettings.GenerateBalancedAchFile = False Then
                If oAchSettings.UseAchCreditInsteadOfDebit = False Then
                    oAchFcr.Fcr_TotalDebitEntryDollarAmountinFile = oTotalCreditEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                    oAchFcr.Fcr_TotalCreditEntryDollarAmountinFile = "0".PadLeft(12, "0").Substring(0, 12)
                Else
                    oAchFcr.Fcr_TotalCreditEntryDollarAmountinFile = oTotalCreditEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                    oAchFcr.Fcr_TotalDebitEntryDollarAmountinFile = "0".PadLeft(12, "0").Substring(0, 12)
                End If
            Else
                oAchFcr.Fcr_TotalDebitEntryDollarAmountinFile = oTotalCreditEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                oAchFcr.Fcr_TotalCreditEntryDollarAmountinFile = oTotalCreditEntryDollarAmountinFile.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
            End If

            oAchFcr.Fcr_Reserved = String.Empty.PadRight(39, " ").Substring(0, 39)
            Me.DsACH.TORSATRA_ACH.Rows.Add(oAchFcr)    'Add the last file control record

            'Calculate the TOTAL number of characters in each row
            For r As Integer = 0 To Me.DsACH.TORSATRA_ACH.Count - 1
                ' For each generated row, the lengths of all non-bookkeeping columns are summed
                ' into TORSATRA_TOTAL_LINE_CHARS. For a fully padded record, this equals the 94
                ' declared as Fhr_RecordSize.
                Dim oTotalLineChars As Short = 0
                For Each c As DataColumn In Me.DsACH.TORSATRA_ACH.Columns
                    ' The TORSATRA_ columns are bookkeeping and are kept out of the count.
                    If c.ColumnName.StartsWith("TORSATRA_") = False Then   'Exclude TORSATRA fields
                        oTotalLineChars += Me.DsACH.TORSATRA_ACH(r)(c).ToString.Length
                    End If
                Next
                Me.DsACH.TORSATRA_ACH(r).TORSATRA_TOTAL_LINE_CHARS = oTotalLineChars
            Next
            ' The caption shows the row count the grid reports after the table was refilled.
            DGV_ACH.Text = "ACH File rows: " & DGV_ACH.Rows.FilteredInNonGroupByRowCount


            '-------------------------------Write file to disk---------------------
            Dim oAchFileName As String = "ACH.txt"

            ' A custom prefix replaces the default base name "ACH".
            If String.IsNullOrWhiteSpace(oAchSettings.FileNameCustomPrefixOptional) = False Then
                oAchFileName = oAchSettings.FileNameCustomPrefixOptional & ".txt"
            End If

            Dim oTodayYear As String = Now.Year
            Dim ototayMonth As String = Now.Month.ToString.PadLeft(2, "0")
            Dim oTodayDay As String = Now.Day.ToString.PadLeft(2, "0")
            Dim oTodayDateString As String = oTodayYear & "-" & ototayMonth & "-" & oTodayDay
            ' Files are grouped in a per-day subfolder named yyyy-MM-dd under AchFilesFolderPath,
            ' which is created on first use.
            Dim oTodayDatePath = oAchSettings.AchFilesFolderPath & "\" & oTodayDateString

            If Not My.Computer.FileSystem.DirectoryExists(oTodayDatePath) Then
                My.Computer.FileSystem.CreateDirectory(oTodayDatePath)
            End If

            ' The ".txt" suffix gains a date and time stamp, so "ACH.txt" becomes
            ' "ACH_yyyyMMdd_HHmmss.txt"; runs in different seconds therefore get different names.
            oAchFileName = oTodayDatePath & "\" & oAchFileName.Replace(".txt", $"_{Date.Now.ToString("yyyyMMdd")}_{Date.Now.ToString("HHmmss")}.txt")

            ' Everything after this depends on CreateAchIatEftFile returning True; otherwise the
            ' method ends without prompting the user.
            If CreateAchIatEftFile(oAchFileName, Me.DsACH.TORSATRA_ACH) Then
                ' A configured transmission routing record is added as an extra first line by
                ' reading the written file back and rewriting it whole.
                If String.IsNullOrWhiteSpace(oAchSettings.FileTransmissionRoutingRecord) = False Then
                    Dim oFileContent = File.ReadAllText(oAchFileName)
                    oFileContent = oAchSettings.FileTransmissionRoutingRecord & vbCrLf & oFileContent
                    File.WriteAllText(oAchFileName, oFileContent)
                End If

                'Check with user if file was successful
                Dim SuccessfulProcessConfirmation = MessageBox.Show("Was the ACH successfully created?" & vbCrLf & "If you respond yes, the checks included in this file will be marked in Visual as included in ACH file.", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                ' Only Yes goes on to mark the payments, passing the file name without folder or
                ' extension. No and Cancel both lead to FlagFileNameAsCancelled with the full
                ' path, as does a False result from the marking call.
                If SuccessfulProcessConfirmation = DialogResult.Yes Then    'If the user if verified the ACH process was successful then flagg them in Visual
                    If WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual(Path.GetFileNameWithoutExtension(oAchFileName)) = False Then
                        MsgBox("The ACH file creation process was not successful.", MsgBoxStyle.Information, "TORSATRA365")
                        FlagFileNameAsCancelled(oAchFileName)
                    End If
                Else  'If the user if verified the process was NOT successful then flags ack ALL the file as cancelled
                    'No so make sure that we do not reflag he checks in the file
                    FlagFileNameAsCancelled(oAchFileName)
                End If
            End If

        Catch ex As Exception
            ' Any exception, including one from the file steps, only shows its message; rows
            ' already added to TORSATRA_ACH and IncludedInACHFile values already set remain in the
            ' dataset.
            oLOG_MSG = "Error while processing new checks. " & vbCrLf & ex.Message
            MsgBox(oLOG_MSG, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try


    End Sub

End Class
