Imports ZENDEVIK.DsACH

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole ACH export for the flagged checks: validate, build the records in
    ''' TORSATRA_ACH, compute the per-batch and file control totals, write the file, then ask the
    ''' user to confirm. Every validation failure exits before any record is built.
    ''' </summary>
    Private Sub ProcessFlaggedAndCreateACHFile_Original()
        Try
            Dim StandardEntryClassCode = ""

            ' Only a PPD configuration lets the user pick the class code on screen. Any other
            ' configuration takes the code from settings and ignores OP_ACHClassCode.
            If AppSettings.AchConfigSettings.StandardEntryClassCode = VelviDex.Settings.StandardEntryClassCodeEnum.PPD Then
                ' "%" is the review-only choice and cannot produce a file.
                If OP_ACHClassCode.Value = "%" Then
                    MsgBox("In order to create the ACH file, select Vendors (CCD) or Individuals (PPD). The 'Review Records' option is only used for auditing purposes.", MsgBoxStyle.Information, "TORSATRA")
                    Exit Sub

                End If
                StandardEntryClassCode = OP_ACHClassCode.Value
            Else
                StandardEntryClassCode = AppSettings.AchConfigSettings.StandardEntryClassCode.ToString
            End If

            ' Cleared first so a second run in the same session does not append to the rows of the
            ' previous file.
            Me.DsACH.TORSATRA_ACH.Clear()
            If Me.DsACH.CASH_DISBURSEMENT.Count = 0 Then
                MsgBox("There are no new checks to export...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            'Check that there are flagged checks
            If Me.DsACH.CASH_DISBURSEMENT.Where(Function(F) F.Flag = True).Select(Function(F) F.CONTROL_NO).Count = 0 Then
                MsgBox("There are no flagged checks...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Any flagged check without bank details stops the whole run. Such checks are listed,
            ' not skipped.
            Dim Missing_bank_info_in_records = Me.DsACH.CASH_DISBURSEMENT.Where(Function(M) M.Flag = True And M.WasAlreadyInACHFile = "N" And M.MissingBankInfo = True).Select(Function(M) New With {M.CONTROL_NO, M.CHECK_NO, M.PAYEE_NAME})
            If Missing_bank_info_in_records.Count > 0 Then
                oMSG = "The Vendor's bank account information is missing or not complete for the following Flagged checks:" & vbCrLf
                oMSG &= "----------------------------------------------------------------------" & vbCrLf
                For Each rec In Missing_bank_info_in_records
                    oMSG &= "Control#: " & rec.CONTROL_NO & vbTab & "Vendor: " & rec.PAYEE_NAME & vbCrLf
                Next
                oMSG &= "----------------------------------------------------------------------" & vbCrLf
                oMSG &= "Please correct these errors and try again." & vbCrLf
                oMSG &= "Bank Name, Account# and Routing# are required fields." & vbCrLf
                oMSG &= "No ACH file will be created."
                MsgBox(oMSG, MsgBoxStyle.Critical, "TORSATRA365")
                Exit Sub
            End If


            ' Any flagged check already sent also stops the whole run, so no payment can go out
            ' twice.
            Dim Checks_already_in_ACH_File = Me.DsACH.CASH_DISBURSEMENT.Where(Function(Y) Y.Flag = True And Y.WasAlreadyInACHFile = "Y").Select(Function(Y) New With {Y.CONTROL_NO, Y.CHECK_NO})
            If Checks_already_in_ACH_File.Count > 0 Then
                MsgBox("There are " & Checks_already_in_ACH_File.Count & " flagged checks that were already included in an ACH file (see 'Already in ACH/IAT/EFT' column)." & vbCrLf & "Please modify your selection and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If


            ''START MARKING CHECKS FOR ACH FILE
            If Me.DsACH.CASH_DISBURSEMENT.Where(Function(h) h.Flag = True And h.WasAlreadyInACHFile = "N" And h.MissingBankInfo = False).Select(Function(h) h.CONTROL_NO).Count = 0 Then
                MsgBox("There are No candidate checks for ACH", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim str_Current_SettlementDate As String = ""
            Dim str_Current_EffectiveEntryDate As String = ""
            ' Int16 limits a file to 32767 batches. The batch number field holds 7 digits.
            Dim int_BatchNumber As Int16 = 0
            Dim int_TotalDetailRecords_EachFile As Integer = 0
            Dim int_TotalDetailRecords As Integer = 0
            Dim int_HashTotal_EachFile As Long = 0
            Dim int_HashTotal_AllFile As Long = 0
            Dim Bhr_Total_BATCH_DollarAmount As Decimal = 0
            Dim Fcr_Total_FILE_DollarAmount As Decimal = 0
            Dim TotalLinesInFile As Integer = 0
            ''''''' HEADER ROW

            Dim Fhr_Record1 As TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
            Fhr_Record1.TORSATRA_BANK_ACCOUNT_ID = AppSettings.AchConfigSettings.AchVisualBankAccountId
            Fhr_Record1.TORSATRA_CREATED_DATE = Now
            Fhr_Record1.TORSATRA_CREATED_BY = USUARIO
            Fhr_Record1.TORSATRA_RECORD_TYPE = "File Header Record"
            Fhr_Record1.All_RecordTypeCode = "1" '"File Header Record"),
            Fhr_Record1.Fhr_PriorityCode = "01" '
            ' The leading space plus 9 digits fills the 10-character destination field. Longer
            ' values keep their first 9 characters.
            Fhr_Record1.Fhr_ImmediateDestination = " " & AppSettings.AchConfigSettings.ImmediateDestination.ToString.PadLeft(9, "0").Substring(0, 9)
            Fhr_Record1.Fhr_ImmediateOrigin = AppSettings.AchConfigSettings.ImmediateOrigin.PadLeft(10, "0").Substring(0, 10)   'Offset 24 Any; Register your company with your bank to obtain your Immediate Origin. The Immediate Origin in most cases will be your Company Identification.
            ' The four-digit year is cut to its last two digits, giving YYMMDD.
            Fhr_Record1.Fhr_FileCreationDate = Now.Year.ToString.PadLeft(2, "0").Substring(2, 2) & Now.Month.ToString.PadLeft(2, "0") & Now.Day.ToString.PadLeft(2, "0")
            Fhr_Record1.Fhr_FileCreationTime = Now.Hour.ToString.PadLeft(2, "0") & Now.Minute.ToString.PadLeft(2, "0")  ' 'Military time HHMM (24 Hr.)
            Fhr_Record1.Fhr_FileIDModifier = "A" ' "A", or 0-9 or A-Z (if applicable)
            Fhr_Record1.Fhr_RecordSize = "094" 'NEVER CHANGE. The only allowable value is '094'. All fields are fixed length.
            Fhr_Record1.Fhr_BlockingFactor = "10" 'NEVER CHANGE. The only allowable value is '10’. For human reading purposes only. It should be noted that all records are blocked at ten records.
            Fhr_Record1.Fhr_FormatCode = "1" 'NEVER CHANGE. 1 = ACH Format
            Fhr_Record1.Fhr_ImmediateDestinationName = AppSettings.AchConfigSettings.ImmediateDestinationName.PadRight(23, " ").Substring(0, 23).ToUpper()  'Offset 40 23 AN This is the name of the RDFI
            Fhr_Record1.Fhr_ImmediateOriginName = AppSettings.AchConfigSettings.ImmediateOriginName.PadRight(23, " ").Substring(0, 23) ' The name of the company that is sending the file.
            Fhr_Record1.Fhr_ReferenceCode = String.Empty.PadRight(8, " ").Substring(0, 8) ' Company name or code to describe or identify a particular batch reference identifier.

            Me.DsACH.TORSATRA_ACH.Rows.Add(Fhr_Record1)
            ' Counts every record written, file control included, for the block count below.
            TotalLinesInFile += 1
            ''''''' GROUP BATCHES 
            Dim ChecksToBePaid = Me.DsACH.CASH_DISBURSEMENT.Where(Function(b) b.Flag = True And b.WasAlreadyInACHFile = "N" And b.MissingBankInfo = False).GroupBy(Function(b) b.PAYMENT_BATCH_NO, Function(PAYMENT_BATCH_NO, b) New With {PAYMENT_BATCH_NO, b})
            Dim SortedPayments = ChecksToBePaid.Select(Function(b) b.PAYMENT_BATCH_NO).OrderBy(Function(PAYMENT_BATCH_NO) PAYMENT_BATCH_NO)
            ''' Settlement Date and Effective Entry Date (YYMMDD)
            Dim tmp_Settlement_Date As Date = CDate(DT_SettlementDate.Value)
            ' The same YYMMDD value is used as both the descriptive date and the effective entry
            ' date of every batch.
            str_Current_SettlementDate = tmp_Settlement_Date.Year.ToString.PadLeft(2, "0").Substring(2, 2) & tmp_Settlement_Date.Month.ToString.PadLeft(2, "0") & tmp_Settlement_Date.Day.ToString.PadLeft(2, "0")
            str_Current_EffectiveEntryDate = str_Current_SettlementDate

            int_BatchNumber = 0
            For Each row As Integer In SortedPayments
                Dim PAYMENT_BATCH_NO As Integer = row

                ''''''' BATCH HEADER ROW 
                int_BatchNumber += 1
                ' The batch totals, count and hash are reset here. The file-wide counterparts keep
                ' accumulating across batches.
                Bhr_Total_BATCH_DollarAmount = 0
                int_TotalDetailRecords_EachFile = 0
                int_HashTotal_EachFile = 0

                ''''''''BATCH HEADER ROW
                Dim Bhr_Record5 As TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                Bhr_Record5.TORSATRA_BANK_ACCOUNT_ID = AppSettings.AchConfigSettings.AchVisualBankAccountId
                Bhr_Record5.TORSATRA_CREATED_DATE = Now
                Bhr_Record5.TORSATRA_CREATED_BY = USUARIO
                Bhr_Record5.TORSATRA_RECORD_TYPE = "Batch Header Record"
                Bhr_Record5.All_RecordTypeCode = "5" 'Batch Header; there can be more than one set of detail records per batch
                Bhr_Record5.Bhr_ServiceClassCode = Convert.ToInt32(AppSettings.AchConfigSettings.ServiceClassCode).ToString.PadRight(3, " ").Substring(0, 3) ' 220=Credit 225=Debit 200=Mixed
                Bhr_Record5.Bhr_CompanyName = AppSettings.AchConfigSettings.CompanyName.PadRight(16, " ").Substring(0, 16)
                Bhr_Record5.Bhr_CompanyDiscretionaryData = String.Empty.PadRight(20, " ").Substring(0, 20)

                'This value is used by the company that transmits the file to the gateway, or an originating ODFI, that it must coordinate with the ACH Operator
                Bhr_Record5.Bhr_CompanyIdentification = AppSettings.AchConfigSettings.CompanyIdentification.PadLeft(10, "0").Substring(0, 10) '  IRS assigned unique EIN number, Business Social Security Number, or Federally Assigned Number
                Bhr_Record5.Bhr_StandardEntryClassCode = StandardEntryClassCode.ToUpper.PadRight(3, " ").Substring(0, 3) ' CCD, PPD, TEL, WEB, CTX the ACH Operator, or settlement area will determine whether a File Hash Total is required, and at what level it will be required.  (more than 1 company more than one File Hash Total will be required.)
                Bhr_Record5.Bhr_CompanyEntryDescription = AppSettings.AchConfigSettings.CompanyEntryDescription.PadRight(10, " ").Substring(0, 10) ' Enter payroll Pmt., CCD Pmt, PPD Pmt., Charges, Refunds, etc. Any payroll should mean payroll associated with the employer/employee relationship
                Bhr_Record5.Bhr_CompanyDescriptiveDate = str_Current_SettlementDate.PadLeft(6, "0").Substring(0, 6) ' Any date the originator wishes to display pertinent information to the receiver.
                Bhr_Record5.Bhr_EffectiveEntryDate = str_Current_EffectiveEntryDate.PadLeft(6, "0").Substring(0, 6) 'YYMMDD
                Bhr_Record5.Bhr_SettlementDate = String.Empty.PadRight(3, " ").Substring(0, 3) ' Leave Blank (the transaction is processed at the ACH Operator.)
                Bhr_Record5.Bhr_OriginatorStatusCode = "1" '  "1" Depository Financial Institution (DFI)
                Bhr_Record5.Bhr_OriginatingDFIIdentification = AppSettings.AchConfigSettings.OriginatingDFIIdentification.PadLeft(8, "0").Substring(0, 8) '  If an originator is its own DEPOSITORY, use the DEPOSITORY’s ABA number (Routing Number). Header Control Trailer
                Bhr_Record5.Bhr_BatchNumber = int_BatchNumber.ToString.PadLeft(7, "0").Substring(0, 7) '  This unique number assigned to each batch is assigned in ascending sequence
                Me.DsACH.TORSATRA_ACH.Rows.Add(Bhr_Record5)
                TotalLinesInFile += 1


                '''''' ENTRY DEtAIL RECORD
                Dim Checks = Me.DsACH.CASH_DISBURSEMENT.Where(Function(PAID) PAID.PAYMENT_BATCH_NO = PAYMENT_BATCH_NO And PAID.Flag = True And PAID.WasAlreadyInACHFile = "N" And PAID.MissingBankInfo = False).Select(Function(c) New With {c.CURRENCY_ID, c.AMOUNT, c.CHECK_DATE, c.CONTROL_NO, c.PAYEE_NAME, c.STATUS, c.VEND_BANK_ACC_NO, c.VEND_BANK_IBAN, c.VEND_BANK_SWIFT}).OrderBy(Function(b) b.CONTROL_NO)
                For Each Check In Checks
                    int_TotalDetailRecords_EachFile += 1
                    int_TotalDetailRecords += 1

                    Bhr_Total_BATCH_DollarAmount = Decimal.Add(Bhr_Total_BATCH_DollarAmount, Check.AMOUNT)
                    Fcr_Total_FILE_DollarAmount = Decimal.Add(Fcr_Total_FILE_DollarAmount, Check.AMOUNT)

                    Dim Edr_Record6 As TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                    Edr_Record6.TORSATRA_BANK_ACCOUNT_ID = AppSettings.AchConfigSettings.AchVisualBankAccountId
                    Edr_Record6.TORSATRA_CONTROL_NO = Check.CONTROL_NO
                    Edr_Record6.TORSATRA_CREATED_DATE = Now
                    Edr_Record6.TORSATRA_CREATED_BY = USUARIO
                    Edr_Record6.TORSATRA_RECORD_TYPE = "Entry Detail Record"
                    Edr_Record6.All_RecordTypeCode = "6" 'Enty Detail Record, there can be more than one set of detail records per batch
                    Edr_Record6.Edr_TransactionCode = "22"
                    ' VEND_BANK_IBAN holds the 9-digit routing number. Example: "021000021" gives
                    ' "02100002" here and check digit "1". Padding to 10 lets Substring(8, 1) run
                    ' on short values, which yield spaces.
                    Edr_Record6.Edr_ReceivingDFIIdentification = Check.VEND_BANK_IBAN.PadRight(10, " ").Substring(0, 8) '  Routing number un Bank Account 
                    Edr_Record6.Edr_CheckDigit = Check.VEND_BANK_IBAN.PadRight(10, " ").Substring(8, 1) '  Routing number un Bank Account 
                    Edr_Record6.Edr_DFIAccountNumber = Check.VEND_BANK_ACC_NO.PadRight(17, " ").Substring(0, 17) 'Receivers account number
                    ' N2 gives "1,234.50". Removing "," and "." leaves cents "123450", padded to
                    ' "0000123450". This relies on the current culture using those two separators.
                    ' An amount of 100,000,000.00 or more gives 11 digits and keeps only the first
                    ' 10.
                    Edr_Record6.Edr_Amount = Check.AMOUNT.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0").Substring(0, 10) ''
                    ' The first 15 characters of the payee name serve as the identification
                    ' number.
                    Edr_Record6.Edr_IdentificationNumber = Check.PAYEE_NAME.PadRight(15, " ").Substring(0, 15)
                    'Receivers name As it appears on bank records
                    Edr_Record6.Edr_ReceivingCompanyName = Check.PAYEE_NAME.PadRight(22, " ").Substring(0, 22)
                    Edr_Record6.Edr_DiscretionaryData = String.Empty.PadRight(2, " ").Substring(0, 2)
                    Edr_Record6.Edr_AddendaRecordIndicator = "0" 'Hard coded; this field is not used: 0 = No Addenda Record; 1= Addenda Record is included
                    If AppSettings.AchConfigSettings.UseSequentialNumberForTraceDetails Then
                        Edr_Record6.Edr_TraceNumber = AppSettings.AchConfigSettings.ImmediateDestination.ToString.PadLeft(8, "0").Substring(0, 8) & int_TotalDetailRecords.ToString.PadLeft(7, "0") ' this is a sequential number used for each Entry Detail Record. The first 8 digits of the Trace Number are used to identify the ODFI (our Unique Key that comes from the ODFI name) and the last 7 digits are the Entry Detail number. The Trace Number should have the same 8 digits. (In order to reduce risk you may want the Trace Number’s first 8 digits to reflect our Unique Key.) The sequence of Trace Numbers should be in ascending order.
                    Else
                        Edr_Record6.Edr_TraceNumber = String.Empty.PadRight(15, " ").Substring(0, 15)
                    End If
                    ' The hash adds the 8-digit routing prefix as a number, for example 02100002
                    ' adds 2100002. Non-numeric characters make CInt throw into the Catch before
                    ' any file is written.
                    int_HashTotal_EachFile += CInt(Edr_Record6.Edr_ReceivingDFIIdentification)
                    int_HashTotal_AllFile += CInt(Edr_Record6.Edr_ReceivingDFIIdentification)
                    Me.DsACH.TORSATRA_ACH.Rows.Add(Edr_Record6)
                    TotalLinesInFile += 1

                    ' Marks the source check row so the set of checks written into this file is
                    ' recorded in the dataset.
                    Dim _DataRows = Me.DsACH.CASH_DISBURSEMENT.Select("CONTROL_NO =" & Check.CONTROL_NO)
                    If Not _DataRows(0) Is Nothing Then
                        _DataRows(0).Item("IncludedInACHFile") = True
                    End If
                Next

                ' A balanced file adds one offset debit (code 27) per batch, for the batch total,
                ' against the company's own account. It counts toward the entry count and the hash
                ' like any other entry.
                If AppSettings.AchConfigSettings.GenerateBalancedAchFile Then
                    int_TotalDetailRecords_EachFile += 1
                    int_TotalDetailRecords += 1
                    Dim Edr_Record6 As TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                    Edr_Record6.TORSATRA_BANK_ACCOUNT_ID = AppSettings.AchConfigSettings.AchVisualBankAccountId
                    Edr_Record6.TORSATRA_CREATED_DATE = Now
                    Edr_Record6.TORSATRA_CREATED_BY = USUARIO
                    Edr_Record6.TORSATRA_RECORD_TYPE = "Details Balanced File"
                    Edr_Record6.All_RecordTypeCode = "6" 'Enty Detail Record, there can be more than one set of detail records per batch
                    Edr_Record6.Edr_TransactionCode = "27" 'Checking debit entry
                    Edr_Record6.Edr_ReceivingDFIIdentification = AppSettings.AchConfigSettings.BalancedAchFileOffSetRouting.PadRight(10, " ").Substring(0, 8)  ' routing of bank checking account
                    Edr_Record6.Edr_CheckDigit = AppSettings.AchConfigSettings.BalancedAchFileOffSetRouting.PadRight(10, " ").Substring(8, 1) ' Routing number 
                    Edr_Record6.Edr_DFIAccountNumber = AppSettings.AchConfigSettings.BalancedAchFileOffSetAccount.PadRight(17, " ").Substring(0, 17)  ' checking account Receivers account number
                    Edr_Record6.Edr_Amount = Bhr_Total_BATCH_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0").Substring(0, 10) ''
                    Edr_Record6.Edr_IdentificationNumber = String.Empty.PadRight(15, " ").Substring(0, 15)
                    'Receivers name As it appears on bank records
                    Edr_Record6.Edr_ReceivingCompanyName = AppSettings.AchConfigSettings.BalancedAchFileOffSetDescription.PadRight(22, " ").Substring(0, 22)
                    Edr_Record6.Edr_DiscretionaryData = String.Empty.PadRight(2, " ").Substring(0, 2)
                    Edr_Record6.Edr_AddendaRecordIndicator = "0" 'Hard coded; this field is not used: 0 = No Addenda Record; 1= Addenda Record is included
                    If AppSettings.AchConfigSettings.UseSequentialNumberForTraceDetails Then
                        Edr_Record6.Edr_TraceNumber = AppSettings.AchConfigSettings.ImmediateDestination.ToString.PadLeft(8, "0").Substring(0, 8) & int_TotalDetailRecords.ToString.PadLeft(7, "0") ' this is a sequential number used for each Entry Detail Record. The first 8 digits of the Trace Number are used to identify the ODFI (our Unique Key that comes from the ODFI name) and the last 7 digits are the Entry Detail number. The Trace Number should have the same 8 digits. (In order to reduce risk you may want the Trace Number’s first 8 digits to reflect our Unique Key.) The sequence of Trace Numbers should be in ascending order.
                    Else
                        Edr_Record6.Edr_TraceNumber = String.Empty.PadRight(15, " ").Substring(0, 15)
                    End If
                    int_HashTotal_EachFile += CInt(Edr_Record6.Edr_ReceivingDFIIdentification)
                    int_HashTotal_AllFile += CInt(Edr_Record6.Edr_ReceivingDFIIdentification)
                    Me.DsACH.TORSATRA_ACH.Rows.Add(Edr_Record6)
                    TotalLinesInFile += 1
                End If

                ''' BATCH CONTROL RECORD
                Dim Bcr_Record8 As TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
                Bcr_Record8.TORSATRA_BANK_ACCOUNT_ID = AppSettings.AchConfigSettings.AchVisualBankAccountId
                Bcr_Record8.TORSATRA_CREATED_DATE = Now
                Bcr_Record8.TORSATRA_CREATED_BY = USUARIO
                Bcr_Record8.TORSATRA_RECORD_TYPE = "Batch Control Record"
                Bcr_Record8.All_RecordTypeCode = "8" '  Batch Control; must balance with Batch Header; there can be only one batch control per batch
                Bcr_Record8.Bcr_ServiceClassCode = Convert.ToInt32(AppSettings.AchConfigSettings.ServiceClassCode).ToString.PadRight(3, " ").Substring(0, 3) 'Must match ServiceClassCode in H5 220=Credit 225=Debit 200=Mixed
                Bcr_Record8.Bcr_EntryAddendaCount = int_TotalDetailRecords_EachFile.ToString.PadLeft(6, "0").Substring(0, 6) ' Count of each detail and addenda record per batch.
                'Entry Hash: take the last 10 digits
                If int_HashTotal_EachFile.ToString.Length > 10 Then
                    Bcr_Record8.Bcr_EntryHash = int_HashTotal_EachFile.ToString.Substring(int_HashTotal_EachFile.ToString.Length - 10)
                Else
                    Bcr_Record8.Bcr_EntryHash = int_HashTotal_EachFile.ToString.PadLeft(10, "0").Substring(0, 10)
                End If
                ' When the file is not balanced, the batch total goes to one side only and the
                ' other side is all zeros.
                If Not AppSettings.AchConfigSettings.GenerateBalancedAchFile Then
                    If Not AppSettings.AchConfigSettings.UseAchCreditInsteadOfDebit Then
                        Bcr_Record8.Bcr_TotalDebitEntryDollarAmount = Bhr_Total_BATCH_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)  '
                        Bcr_Record8.Bcr_TotalDCreditEntryDollarAmount = "0".PadLeft(12, "0").Substring(0, 12) '  
                    Else
                        Bcr_Record8.Bcr_TotalDCreditEntryDollarAmount = Bhr_Total_BATCH_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)  '
                        Bcr_Record8.Bcr_TotalDebitEntryDollarAmount = "0".PadLeft(12, "0").Substring(0, 12) '  
                    End If
                Else
                    ' In a balanced file the offset debit equals the credits, so both totals carry
                    ' the same batch amount.
                    Bcr_Record8.Bcr_TotalDCreditEntryDollarAmount = Bhr_Total_BATCH_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)  '
                    Bcr_Record8.Bcr_TotalDebitEntryDollarAmount = Bhr_Total_BATCH_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)  '
                End If

                Bcr_Record8.Bcr_CompanyIdentification = AppSettings.AchConfigSettings.CompanyIdentification.PadLeft(10, "0").Substring(0, 10) ' IRS assigned unique EIN number, Business Social Security Number, or Federally Assigned Number
                Bcr_Record8.Bcr_MessageAuthenticationCode = String.Empty.PadRight(19, " ").Substring(0, 19) 'Send Blank
                Bcr_Record8.Bcr_Reserved = String.Empty.PadRight(6, " ").Substring(0, 6) ' Send Blank
                Bcr_Record8.Bcr_OriginatingDFIIdentification = AppSettings.AchConfigSettings.OriginatingDFIIdentification.PadLeft(8, "0").Substring(0, 8) ' If an originator is its own DEPOSITORY, use the DEPOSITORY’s ABA number (Routing Number). Header Control Trailer
                Bcr_Record8.Bcr_BatchNumber = int_BatchNumber.ToString.PadLeft(7, "0").Substring(0, 7) ' Matches H5, BHR 
                Me.DsACH.TORSATRA_ACH.Rows.Add(Bcr_Record8)
                TotalLinesInFile += 1

            Next

            ''' BATCH FILE CONTROL RECORD
            Dim Fcr_Record9 As TORSATRA_ACHRow = Me.DsACH.TORSATRA_ACH.NewRow
            Fcr_Record9.TORSATRA_BANK_ACCOUNT_ID = AppSettings.AchConfigSettings.AchVisualBankAccountId
            Fcr_Record9.TORSATRA_CREATED_DATE = Now
            Fcr_Record9.TORSATRA_CREATED_BY = USUARIO
            Fcr_Record9.TORSATRA_RECORD_TYPE = "File Control Record"
            Fcr_Record9.All_RecordTypeCode = "9" ' one record per ACH FILE
            ' After the loop, int_BatchNumber equals the number of batches written.
            Fcr_Record9.Fcr_BatchCount = int_BatchNumber.ToString.PadLeft(6, "0").Substring(0, 6) ' Count of Batch Header; Must match H5 BHR
            TotalLinesInFile += 1
            ' Rounds the record count up to whole 10-record blocks. Example: header + batch header
            ' + 3 entries + batch control + file control = 7 records, giving 1 block. 23 records
            ' give 3 blocks. From here on the variable holds blocks, not lines.
            TotalLinesInFile = Math.Ceiling((TotalLinesInFile / 10))
            Fcr_Record9.Fcr_BlockCount = TotalLinesInFile.ToString.PadLeft(6, "0").Substring(0, 6) ' This is a count of the number of 'physical records' in your file. Each physical record contains 94 characters. It is a multiple of a block, always containing 10 records. Round off to the next block.
            ' File-wide entry count, including any balancing offsets.
            Fcr_Record9.Fcr_EntryAddendaCount = int_TotalDetailRecords.ToString.PadLeft(8, "0").Substring(0, 8) ' This is a count of each detail and addenda record per batch.
            'Entry Hash: take the last 10 digits
            If int_HashTotal_AllFile.ToString.Length > 10 Then
                Fcr_Record9.Fcr_EntryHash = int_HashTotal_AllFile.ToString.Substring(int_HashTotal_AllFile.ToString.Length - 10)
            Else
                Fcr_Record9.Fcr_EntryHash = int_HashTotal_AllFile.ToString.PadLeft(10, "0").Substring(0, 10)
            End If
            ' Same debit/credit choice as the batch controls, so the file totals match the sum of
            ' the batch totals.
            If Not AppSettings.AchConfigSettings.GenerateBalancedAchFile Then
                If Not AppSettings.AchConfigSettings.UseAchCreditInsteadOfDebit Then
                    Fcr_Record9.Fcr_TotalDebitEntryDollarAmountinFile = Fcr_Total_FILE_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                    Fcr_Record9.Fcr_TotalCreditEntryDollarAmountinFile = "0".PadLeft(12, "0").Substring(0, 12)  '
                Else
                    Fcr_Record9.Fcr_TotalCreditEntryDollarAmountinFile = Fcr_Total_FILE_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                    Fcr_Record9.Fcr_TotalDebitEntryDollarAmountinFile = "0".PadLeft(12, "0").Substring(0, 12) '  
                End If
            Else
                Fcr_Record9.Fcr_TotalDebitEntryDollarAmountinFile = Fcr_Total_FILE_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
                Fcr_Record9.Fcr_TotalCreditEntryDollarAmountinFile = Fcr_Total_FILE_DollarAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0").Substring(0, 12)
            End If

            Fcr_Record9.Fcr_Reserved = String.Empty.PadRight(39, " ").Substring(0, 39) ' Send Blank
            Me.DsACH.TORSATRA_ACH.Rows.Add(Fcr_Record9)

            ' Sums the lengths of every non-TORSATRA_ column, so each record can be checked against
            ' the 94-character length. Unset columns of other record types are DBNull, whose
            ' ToString is empty, so they add 0.
            For index = 0 To Me.DsACH.TORSATRA_ACH.Count - 1
                Dim TotalLineChars As Int16 = 0
                For Each col As DataColumn In Me.DsACH.TORSATRA_ACH.Columns
                    If Not col.ColumnName.StartsWith("TORSATRA_") Then
                        TotalLineChars += Me.DsACH.TORSATRA_ACH(index)(col).ToString.Length
                    End If
                Next
                Me.DsACH.TORSATRA_ACH(index).TORSATRA_TOTAL_LINE_CHARS = TotalLineChars
            Next
            DGV_ACH.Text = "ACH File rows: " & DGV_ACH.Rows.FilteredInNonGroupByRowCount
            Dim strFileName = "ACH.txt"
            Dim str_year As String = CStr(Now.Year)
            Dim str_month = Now.Month.ToString.PadLeft(2, "0")
            Dim str_day = Now.Day.ToString.PadLeft(2, "0")
            Dim str_folder = String.Concat(str_year, "-", str_month, "-", str_day)
            ' Files go into a yyyy-MM-dd subfolder under AchFilesFolderPath. CreateDirectory also
            ' creates any missing parent folders.
            Dim _TargetPath As String = AppSettings.AchConfigSettings.AchFilesFolderPath & "\" & str_folder
            If Not My.Computer.FileSystem.DirectoryExists(_TargetPath) Then
                My.Computer.FileSystem.CreateDirectory(_TargetPath)
            End If
            ' Produces ACH_yyyyMMdd_HHmmss.txt, so two runs within the same second get the same
            ' name.
            strFileName = _TargetPath & "\" & strFileName.Replace(".txt", "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & ".txt")
            If CreateAchIatEftFile(strFileName, Me.DsACH.TORSATRA_ACH) Then
                ' Only Yes goes on to flag the checks. No and Cancel both mark the file as
                ' cancelled.
                If MessageBox.Show("Was the ACH successfully created?" & vbCrLf & "If you respond yes, the checks included in this file will be marked in Visual as included in ACH file.", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The file name without its extension is passed as the identifier of this
                    ' file.
                    If Not WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual(System.IO.Path.GetFileNameWithoutExtension(strFileName)) Then
                        MsgBox("The ACH file creation process was not successful.", MsgBoxStyle.Information, "TORSATRA365")
                        ' A failed flagging step also marks the file as cancelled.
                        FlagFileNameAsCancelled(strFileName)
                    End If
                Else
                    FlagFileNameAsCancelled(strFileName)
                End If
            End If
        Catch ex As Exception
            ' Rows built in TORSATRA_ACH and IncludedInACHFile marks set before the error stay in
            ' the dataset. The next run clears only TORSATRA_ACH.
            oLOG_MSG = "Error while processing new checks. " & vbCrLf & ex.Message
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

End Class
