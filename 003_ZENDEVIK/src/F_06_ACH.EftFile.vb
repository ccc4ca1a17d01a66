' Builds a fixed-width EFT payment file from the flagged cash-disbursement rows held in the form's
' DsACH dataset. The method first stops unless at least one flagged cheque exists, none of the new
' ones lacks vendor banking details and none was already sent. It then fills TORSATRA_EFT80 with
' one file header, then a batch header, entry details and a batch control for each payment batch,
' then one file control row. Each row's data-field length is summed before the table is written to
' a dated folder. The user's answer then decides whether the payments are recorded against the
' file or the file is flagged as cancelled.
Imports VelviDex.BatchHelper
Imports VelviDex.DAO
Imports VelviDex.ErrorMessageHelper
Imports VelviDex.Settings
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.IO

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' EftSettings supplies the originator, bank and format values for the header and control
    ''' records, plus the output folder. The module name picks the file prefix. Every early exit
    ''' shows a message and returns before any file is written.
    ''' </summary>
    Private Sub ProcessFlaggedAndCreateEFTFile(EftSettings As EftSettings)

        Try

            ' An empty CASH_DISBURSEMENT table means nothing was loaded, which is a different
            ' message from loaded rows where none is flagged.
            If DsACH.CASH_DISBURSEMENT.Count = 0 Then
                MsgBox("There are no new checks to export...", vbInformation, "TORSATRA365")
                Exit Sub
            End If

            If DsACH.CASH_DISBURSEMENT.Where(Function(F) F.Flag).Select(Function(F) F.CONTROL_NO).Count = 0 Then
                MsgBox("There are no flagged checks...", vbInformation, "TORSATRA365")
                Exit Sub
            End If

            ' All three validations run before any row is added to TORSATRA_EFT80. Leaving early
            ' therefore never produces a partial record set.
            Dim MissingBankingInfoChecks = DsACH.CASH_DISBURSEMENT.Where(Function(M) M.Flag And M.WasAlreadyInACHFile = "N" And M.MissingBankInfo).Select(Function(M) New With {M.CONTROL_NO, M.CHECK_NO, M.PAYEE_NAME})
            ' Only flagged rows not yet in a file are checked here. So one incomplete vendor stops
            ' the whole run, even when other flagged cheques are fine.
            If MissingBankingInfoChecks.Count > 0 Then
                oMSG = "The Vendor's bank account information is missing or not complete for the following Flagged checks:" & vbNewLine
                oMSG += "----------------------------------------------------------------------" & vbNewLine
                For Each itm In MissingBankingInfoChecks
                    ' CHECK_NO is selected in the query but is not shown; the user sees only the
                    ' control number and the payee.
                    oMSG += "Control#: " & itm.CONTROL_NO & vbTab & "Vendor: " & itm.PAYEE_NAME & vbNewLine
                Next
                oMSG += "----------------------------------------------------------------------" & vbNewLine
                oMSG += "Please correct these errors and try again." & vbNewLine
                oMSG += "Bank Name, Account # and Institution Id are required fields." & vbNewLine
                oMSG += "No EFT file will be created."
                MsgBox(oMSG, vbCritical, "TORSATRA365")
                Exit Sub
            End If

            Dim AlreadyInAnACHFileFlagged = Me.DsACH.CASH_DISBURSEMENT.Where(Function(Y) Y.Flag And Y.WasAlreadyInACHFile = "Y").Select(Function(Y) New With {.CONTROL_NO = Y.CONTROL_NO, .CHECK_NO = Y.CHECK_NO})
            ' Any flagged cheque already marked "Y" cancels the whole run rather than being
            ' skipped. The user has to unflag it first.
            If AlreadyInAnACHFileFlagged.Count > 0 Then
                MsgBox("There are " & AlreadyInAnACHFileFlagged.Count & " flagged checks that were already included in an EFT file (see 'Already in ACH/IAT/EFT' column)." & vbNewLine & "Please modify your selection and try again.", vbInformation, "TORSATRA365")
                Exit Sub

            End If

            Dim q = DsACH.CASH_DISBURSEMENT.Where(Function(h) h.Flag And h.WasAlreadyInACHFile = "N" And Not h.MissingBankInfo).Select(Function(h) h.CONTROL_NO)
            ' The checks above reject flagged rows that lack bank info or are marked "Y". So this
            ' empty case is left for flagged rows whose WasAlreadyInACHFile is neither "Y" nor
            ' "N".
            If q.Count = 0 Then
                MsgBox("There are No candidate checks for EFT", vbInformation, "TORSATRA365")
                Exit Sub
            End If

            Dim FECHA As String = ""

            Dim currentFolder = ""
            ' The module name picks the prefix used both to get the next file number and to name
            ' the output file. Any module other than EFT1 or EFT2 shares the "EFTX_" prefix.
            Select Case EftSettings.ModuleName.ToString
                Case "EFT1"
                    currentFolder = "EFT1_"
                Case "EFT2"
                    currentFolder = "EFT2_"
                Case Else
                    currentFolder = "EFTX_"
            End Select


            ' The same number goes into the file header's creation number and into the file name,
            ' so the two always match.
            Dim EftFileNumber As String = GetNextEftFileNumber(currentFolder)
            Dim BatchCount As Short = 0
            Dim BatchEntryCount As Integer = 0

            Dim DetailCount As Integer = 0
            Dim BatchTotalAmount As Decimal = 0.0
            Dim FileTotalAmount As Decimal = 0.0

            Dim SourceDataRow As Integer = 0

            'HEADER 
            Dim EftDataRow = DirectCast(DsACH.TORSATRA_EFT80.NewRow(), ZENDEVIK.DsACH.TORSATRA_EFT80Row)
            EftDataRow.TORSATRA_BANK_ACCOUNT_ID = EftSettings.EftVisualBankAccountId
            EftDataRow.TORSATRA_CREATED_DATE = Now
            EftDataRow.TORSATRA_CREATED_BY = USUARIO
            EftDataRow.TORSATRA_RECORD_TYPE = "File Header Record"

            EftDataRow.All_RecordTypeCode = "1"
            EftDataRow.Fhr_Filler1 = String.Empty.PadRight(2, " "c)
            ' The PadRight(n).Substring(0, n) pattern forces each value to exactly n characters.
            ' Short values are padded with spaces and long ones are cut, so a 20-character short
            ' name keeps only its first 15.
            EftDataRow.Fhr_DestinationDataCenter = EftSettings.DestinationDataCenter.PadRight(5, " "c).Substring(0, 5)
            EftDataRow.Fhr_Filler2 = String.Empty.PadRight(5, " "c)
            EftDataRow.Fhr_OriginatorNumber = EftSettings.OriginatorNumber.PadRight(10, " "c).Substring(0, 10)
            ' The four-digit year's last two characters are followed by a zero-padded month and
            ' day. This gives a six-character YYMMDD date.
            EftDataRow.Fhr_FileCreationDate = Now.Year.ToString.PadLeft(2, "0"c).Substring(2, 2) & Now.Month.ToString.PadLeft(2, "0"c) & Now.Day.ToString.PadLeft(2, "0"c)
            EftDataRow.Fhr_FileCreationNumber = EftFileNumber
            EftDataRow.Fhr_Filler3 = String.Empty.PadRight(1, " "c)
            EftDataRow.Fhr_InstitutionNumber = EftSettings.InstitutionNumber.PadRight(4, " "c).Substring(0, 4)
            EftDataRow.Fhr_BranchTransitNumber = EftSettings.BranchTransitNumber.PadRight(5, " "c).Substring(0, 5)
            EftDataRow.Fhr_AccountNumber = EftSettings.AccountNumber.PadRight(12, " "c).Substring(0, 12)
            EftDataRow.Fhr_Filler4 = String.Empty.PadRight(2, " "c)
            EftDataRow.Fhr_OriginatorShortName = EftSettings.OriginatorShortName.PadRight(15, " "c).Substring(0, 15)
            EftDataRow.Fhr_Filler5 = String.Empty.PadRight(1, " "c)
            EftDataRow.Fhr_CurrencyIndicator = EftSettings.CurrencyIndicator.ToString.PadRight(3, " "c).Substring(0, 3)
            EftDataRow.Fhr_Filler6 = String.Empty.PadRight(4, " "c)

            ' Records are added in file order: header first, then each batch's rows, then the file
            ' control row. The fixed fields of this header add up to 76 characters plus the length
            ' of the file creation number.
            DsACH.TORSATRA_EFT80.Rows.Add(EftDataRow)
            SourceDataRow += 1

            '============================================================================================
            'BATCH
            '============================================================================================

            Dim PaymentBatchDataRows = From b In DsACH.CASH_DISBURSEMENT
                                       Where b.Flag And b.WasAlreadyInACHFile = "N" And Not b.MissingBankInfo
                                       Group By PAYMENT_BATCH_NO = b.PAYMENT_BATCH_NO Into g = Group
                                       Select PAYMENT_BATCH_NO
                                       Order By PAYMENT_BATCH_NO

            ' One settlement date from the form's date picker is formatted once as YYMMDD. It
            ' becomes the value date of every batch header in the file.
            Dim SettlementDate As Date = CDate(DT_SettlementDate.Value)

            FECHA = SettlementDate.Year.ToString.PadLeft(2, "0"c).Substring(2, 2) & SettlementDate.Month.ToString.PadLeft(2, "0"c) & SettlementDate.Day.ToString.PadLeft(2, "0"c)

            BatchCount = 0
            ' Each distinct PAYMENT_BATCH_NO among the candidate cheques, in ascending order,
            ' becomes one batch. The per-batch count and total are reset here, while DetailCount
            ' keeps running across all batches.
            For Each PaymentBatchDataRow In PaymentBatchDataRows
                BatchCount += 1
                BatchTotalAmount = 0
                BatchEntryCount = 0

                Dim EftBatchHeaderRow = DirectCast(DsACH.TORSATRA_EFT80.NewRow(), ZENDEVIK.DsACH.TORSATRA_EFT80Row)
                EftBatchHeaderRow.TORSATRA_BANK_ACCOUNT_ID = EftSettings.EftVisualBankAccountId
                EftBatchHeaderRow.TORSATRA_CREATED_DATE = Now
                EftBatchHeaderRow.TORSATRA_CREATED_BY = USUARIO
                EftBatchHeaderRow.TORSATRA_RECORD_TYPE = "Batch Header Record"

                'Batch Header Record (5): '_BATCH_HEADER_RECORD_
                EftBatchHeaderRow.All_RecordTypeCode = "5"
                ' The batch header fields add up to 1+46+3+10+6+14 = 80 characters.
                EftBatchHeaderRow.Bhr_Filler1 = String.Empty.PadRight(46, " "c)
                EftBatchHeaderRow.Bhr_TransactionCode = EftSettings.TransactionCode.PadRight(3, " "c).Substring(0, 3)
                EftBatchHeaderRow.Bhr_SundryInformation = EftSettings.SundryInformation.PadRight(10, " "c).Substring(0, 10)
                EftBatchHeaderRow.Bhr_ValueDate = FECHA.PadLeft(6, "0"c).Substring(0, 6)   'SettlementDate:"990101"
                EftBatchHeaderRow.Bhr_Filler2 = String.Empty.PadRight(14, " "c)
                DsACH.TORSATRA_EFT80.Rows.Add(EftBatchHeaderRow)
                SourceDataRow += 1

                'Batch entry detail (6): '_BATCH_ENTRY_DETAIL_
                Dim ChequeDataRows = (From c In Me.DsACH.CASH_DISBURSEMENT.Where(Function(b) b.Flag AndAlso b.WasAlreadyInACHFile = "N" AndAlso b.PAYMENT_BATCH_NO = PaymentBatchDataRow AndAlso Not b.MissingBankInfo)
                                      Select c.CURRENCY_ID, c.AMOUNT, c.CHECK_DATE, c.CONTROL_NO, c.PAYEE_NAME, c.STATUS, c.VEND_BANK_ACC_NO, c.VEND_BANK_IBAN, c.VEND_BANK_SWIFT
                                      Order By CONTROL_NO)

                ' Cheques in the batch are taken in CONTROL_NO order and use the same filter as
                ' the candidate query, so every candidate appears in exactly one batch.
                For Each ChequeDataRow In ChequeDataRows

                    BatchEntryCount += 1
                    DetailCount += 1
                    BatchTotalAmount += ChequeDataRow.AMOUNT
                    FileTotalAmount += ChequeDataRow.AMOUNT

                    Dim EftDetailRow = DirectCast(DsACH.TORSATRA_EFT80.NewRow(), ZENDEVIK.DsACH.TORSATRA_EFT80Row)
                    EftDetailRow.TORSATRA_BANK_ACCOUNT_ID = EftSettings.EftVisualBankAccountId
                    EftDetailRow.TORSATRA_CONTROL_NO = ChequeDataRow.CONTROL_NO
                    EftDetailRow.TORSATRA_CREATED_DATE = Now
                    EftDetailRow.TORSATRA_CREATED_BY = USUARIO
                    EftDetailRow.TORSATRA_RECORD_TYPE = "Entry Detail Record"

                    EftDetailRow.All_RecordTypeCode = "6"
                    EftDetailRow.Edr_CreditDebitIdentifier = EftSettings.CreditDebitIdentifier.ToString.PadRight(1, " "c).Substring(0, 1)
                    EftDetailRow.Edr_Filler1 = String.Empty.PadRight(1, " "c)
                    ' The vendor's IBAN column supplies the 4-character institution ID, and the
                    ' SWIFT column supplies the 5-character branch transit number.
                    EftDetailRow.Edr_InstitutionId = ChequeDataRow.VEND_BANK_IBAN.PadRight(4, " "c).Substring(0, 4)
                    EftDetailRow.Edr_BranchTransitNumber = ChequeDataRow.VEND_BANK_SWIFT.PadRight(5, " "c).Substring(0, 5)
                    EftDetailRow.Edr_PayeeAccountNumber = ChequeDataRow.VEND_BANK_ACC_NO.PadRight(12, " "c).Substring(0, 12)
                    EftDetailRow.Edr_Filler2 = String.Empty.PadRight(5, " "c)
                    ' Amounts are written in cents with no separators. With comma grouping and a
                    ' period decimal, 1234.5 formats as "1,234.50", becomes "123450", and is
                    ' padded to "0000123450". The detail record totals 80 characters.
                    EftDetailRow.Edr_Amount = ChequeDataRow.AMOUNT.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0"c).Substring(0, 10)
                    ' The control number doubles as the cross-reference, so the bank's record can
                    ' be traced back to the disbursement row.
                    EftDetailRow.Edr_CrossReferenceNumber = ChequeDataRow.CONTROL_NO.ToString.PadRight(13, " "c).Substring(0, 13)
                    EftDetailRow.Edr_PayeeName = ChequeDataRow.PAYEE_NAME.PadRight(22, " "c).Substring(0, 22)
                    EftDetailRow.Edr_Filler3 = String.Empty.PadRight(6, " "c)

                    DsACH.TORSATRA_EFT80.Rows.Add(EftDetailRow)
                    SourceDataRow += 1

                    ' The in-memory source row for this control number is marked as included. The
                    ' filter text is built by plain concatenation, so it treats CONTROL_NO as a
                    ' number.
                    Dim SourceDataRows = DsACH.CASH_DISBURSEMENT.Select("CONTROL_NO =" & ChequeDataRow.CONTROL_NO)
                    If SourceDataRows(0) IsNot Nothing Then
                        SourceDataRows(0).Item("IncludedInACHFile") = True
                    End If
                Next

                Dim EftBatchControlRow = DirectCast(DsACH.TORSATRA_EFT80.NewRow(), ZENDEVIK.DsACH.TORSATRA_EFT80Row)
                EftBatchControlRow.TORSATRA_BANK_ACCOUNT_ID = EftSettings.EftVisualBankAccountId
                EftBatchControlRow.TORSATRA_CREATED_DATE = Now
                EftBatchControlRow.TORSATRA_CREATED_BY = USUARIO
                EftBatchControlRow.TORSATRA_RECORD_TYPE = "Batch Control Record"

                EftBatchControlRow.All_RecordTypeCode = "7"
                EftBatchControlRow.Bcr_TransactionCode = EftSettings.TransactionCode.PadRight(3, " "c).Substring(0, 3)
                ' The entry count is zero-padded to six digits, so three cheques give "000003".
                ' The batch control record also totals 80 characters.
                EftBatchControlRow.Bcr_BatchEntryCount = BatchEntryCount.ToString.PadLeft(6, "0"c).Substring(0, 6)
                EftBatchControlRow.Bcr_Reserved = String.Empty.PadRight(10, "0"c)
                EftBatchControlRow.Bcr_Filler1 = String.Empty.PadRight(20, " "c)
                ' The batch total uses the same cents conversion as each entry but is padded to 12
                ' digits. So 250.00 plus 1234.50 gives "000000148450".
                EftBatchControlRow.Bcr_EntryDollarAmount = BatchTotalAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(12, "0"c).Substring(0, 12)
                EftBatchControlRow.Bcr_Filler2 = String.Empty.PadRight(28, " "c)
                DsACH.TORSATRA_EFT80.Rows.Add(EftBatchControlRow)
                SourceDataRow += 1

            Next


            '============================================================================================
            'FILE CONTROL (1 only for all batches in an EFT file): '_FILE_CONTROL_RECORD_
            Dim EftFileControlRow = DirectCast(DsACH.TORSATRA_EFT80.NewRow, ZENDEVIK.DsACH.TORSATRA_EFT80Row)
            EftFileControlRow.TORSATRA_BANK_ACCOUNT_ID = EftSettings.EftVisualBankAccountId
            EftFileControlRow.TORSATRA_CREATED_DATE = Now
            EftFileControlRow.TORSATRA_CREATED_BY = USUARIO
            EftFileControlRow.TORSATRA_RECORD_TYPE = "File Control Record"

            EftFileControlRow.All_RecordTypeCode = "9"
            ' There is one file control record for the whole file. Its batch and detail counts use
            ' the same six-digit zero padding, and the record totals 1+6+6+67 = 80 characters.
            EftFileControlRow.Fcr_BatchCount = BatchCount.ToString.PadLeft(6, "0"c).Substring(0, 6)
            EftFileControlRow.Fcr_DetailCount = DetailCount.ToString.PadLeft(6, "0"c).Substring(0, 6)
            EftFileControlRow.Fcr_Filler1 = String.Empty.PadRight(67, " "c)

            DsACH.TORSATRA_EFT80.Rows.Add(EftFileControlRow)

            '==========================================================================================================================================
            'TORSATRA_TOTAL_LINE_CHARS - counting total of characters in a line
            For i As Integer = 0 To DsACH.TORSATRA_EFT80.Count - 1 Step 1
                Dim Total_Line_Chars As Int16 = 0
                ' Columns prefixed "TORSATRA_" are bookkeeping and are left out of the count.
                ' DBNull fields add 0 because their ToString is empty. The total is the record
                ' length the padded fields add up to.
                For Each column As DataColumn In DsACH.TORSATRA_EFT80.Columns
                    If Not column.ColumnName.StartsWith("TORSATRA_") Then
                        Total_Line_Chars += DsACH.TORSATRA_EFT80(i).Item(column).ToString.Length
                    End If
                Next
                ' For every record except the header this sum should be 80. The header comes to 76
                ' plus the length of the file creation number. The stored total lets the line
                ' width be checked per row.
                DsACH.TORSATRA_EFT80(i).TORSATRA_TOTAL_LINE_CHARS = Total_Line_Chars
            Next


            '==========================================================================================================================================

            DGV_ACH.Text = "EFT File rows: " & DGV_ACH.Rows.FilteredInNonGroupByRowCount
            ' Files are grouped in a daily subfolder named year-month-day, with month and day
            ' zero-padded. The folder is created on the first run of each day.
            Dim StrDate As String = Now.Year & "-" & Now.Month.ToString.PadLeft(2, "0"c) & "-" & Now.Day.ToString.PadLeft(2, "0"c)
            Dim FileFolder As String = EftSettings.EftFilesFolderPath & "\" & StrDate
            If Not My.Computer.FileSystem.DirectoryExists(FileFolder) Then
                My.Computer.FileSystem.CreateDirectory(FileFolder)
            End If


            ' The name is the module prefix, the new file number and ".txt". Its name without
            ' extension is later passed when the payments are recorded.
            Dim FileName As String = currentFolder & EftFileNumber & ".txt"
            Dim FullFileName As String = FileFolder & "\" & FileName

            ' The table is written to disk only once it is complete. The follow-up prompt appears
            ' only when the write reports success.
            Dim eftFileCreatedSuccessfuly As Boolean = CreateAchIatEftFile(FullFileName, DsACH.TORSATRA_EFT80)
            If eftFileCreatedSuccessfuly Then

                ' The user confirms the result by hand. Only Yes goes on to record the payments;
                ' No and Cancel are treated the same.
                Dim userResponse = MessageBox.Show("Was the EFT successfully created?" & vbCrLf & " If you respond yes, the cheques included in this file will be marked in Visual as included in EFT file and the File Creation Number will be increased by 1", "TORSATRA365", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If userResponse = DialogResult.Yes Then
                    ' If recording the payments fails, the file already written is flagged as
                    ' cancelled so it is not taken as a valid submission.
                    If Not WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual(Path.GetFileNameWithoutExtension(FileName)) Then
                        MsgBox("The EFT file creation process was not successful.", vbInformation, "TORSATRA365")
                        FlagFileNameAsCancelled(FullFileName)
                    End If

                Else
                    ' Any answer other than Yes, including Cancel or closing the dialog, flags the
                    ' written file as cancelled.
                    FlagFileNameAsCancelled(FullFileName)


                End If
            End If

        Catch ex As Exception
            ' Any failure during validation, record building or file output ends up here. It is
            ' logged to file and shown to the user, and rows already added to TORSATRA_EFT80 stay
            ' in the table.
            oLOG_MSG = "Error while processing new checks (EFT). " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, vbCritical, "TORSATRA365")
        End Try

    End Sub

End Class
