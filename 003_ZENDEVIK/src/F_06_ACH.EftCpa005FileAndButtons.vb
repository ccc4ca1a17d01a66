' Builds a CPA005 EFT payment file from the flagged cash disbursement rows, and handles the form
' buttons that start file creation, show or hide the output grid and export grids to Excel.
' ProcessFlaggedAndCreateEFTCPA005File checks the flagged selection, then fills the
' TORSATRA_EFT1464 table with one header row, one detail row per qualifying disbursement and one
' trailer row, forcing each field to a fixed width. CreateAchIatEftFile joins each row's
' non-TORSATRA_ columns into one text line and saves the result in a dated folder. The create
' button clears every output table before it dispatches, so the table holds only this run's rows.
' After the file is written, the user's answer decides whether the payments are recorded as
' included or the file is flagged as cancelled.
Imports System.IO
Imports VelviDex.Settings
Imports Infragistics.Win.UltraWinGrid
Imports TorroRo

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

#Region "EFT CPA005"
    Private Sub ProcessFlaggedAndCreateEFTCPA005File(ByVal oEftCpa005Settings As EftCpa005Settings)
        Try
            ' The checks run in a fixed order and each one ends the method with a message: an
            ' empty table, no flagged rows, flagged rows missing bank data, flagged rows already
            ' exported, and finally no candidates left.
            If DsACH.CASH_DISBURSEMENT.Count = 0 Then
                MsgBox("There are no new checks to export...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim oFlaggedCount = (From F In DsACH.CASH_DISBURSEMENT Where F.Flag = True Select F.CONTROL_NO).Count
            If oFlaggedCount = 0 Then
                MsgBox("There are no flagged checks...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            ' Only flagged rows not yet exported are checked for bank data here, so a row that was
            ' already exported is reported by the next check instead.
            Dim oMissingCDbiData = From M In DsACH.CASH_DISBURSEMENT
                                   Where M.Flag = True And M.WasAlreadyInACHFile = "N" And M.MissingBankInfo = True
                                   Select M.CONTROL_NO, M.CHECK_NO, M.PAYEE_NAME 'THIS IS TORSATRA_CASH_DISBURSMENT
            If oMissingCDbiData.Count > 0 Then
                oMSG = "The Vendor's bank account information is missing or not complete for the following Flagged checks:" & vbNewLine
                oMSG += "----------------------------------------------------------------------" & vbNewLine
                For Each F In oMissingCDbiData
                    oMSG += "Control#: " & F.CONTROL_NO & vbTab & "Vendor: " & F.PAYEE_NAME & vbNewLine
                Next
                oMSG += "----------------------------------------------------------------------" & vbNewLine
                oMSG += "Please correct these errors and try again." & vbNewLine
                oMSG += "Bank Name, Account # and Institution Id are required fields." & vbNewLine
                oMSG += "No EFT CPA005 file will be created."
                MsgBox(oMSG, MsgBoxStyle.Critical, "TORSATRA365")
                Exit Sub
            End If

            ' One flagged row that was already exported blocks the whole run; the user has to
            ' unflag it rather than have it skipped.
            Dim QualifyingCount = From Q In DsACH.CASH_DISBURSEMENT
                                  Where (Q.Flag = True And Q.WasAlreadyInACHFile = "Y")
                                  Select DisbursementId = Q.CONTROL_NO, Q.CHECK_NO
            If QualifyingCount.Count > 0 Then
                MsgBox("There are " & QualifyingCount.Count & " flagged checks that were already included in an EFT CPA005 file (see 'Already in ACH/IAT/EFT' column)." & vbNewLine &
                       "Please modify your selection and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Once the earlier checks have passed, this count is zero only when no flagged row has
            ' WasAlreadyInACHFile equal to "N".
            Dim oFilteredCount = (From F In DsACH.CASH_DISBURSEMENT Where F.Flag = True And F.WasAlreadyInACHFile = "N" And F.MissingBankInfo = False Select F.CONTROL_NO).Count
            If oFilteredCount = 0 Then
                MsgBox("There are No candidate checks for EFT CPA005", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim FilePrefix As String
            ' The prefix is used both in the file name and when looking up the next creation
            ' number; any module name other than the two listed falls back to "CPAXX_".
            Select Case oEftCpa005Settings.ModuleName.ToString
                Case "EFT_CPA005_1" : FilePrefix = "CPA1_"
                Case "EFT_CPA005_2" : FilePrefix = "CPA2_"
                Case Else : FilePrefix = "CPAXX_"
            End Select
            ' The same number goes into header field 4, after the originator number in every
            ' detail and trailer control field, and into the file name, so all four stay in step.
            Dim nextAchFileNumber As String = GetNextEftFileNumber(FilePrefix)

            Dim RecCount As Integer = 0 'This is the detail count; DR_02 and TR_2 also count the header (and trailer)
            Dim totalTransactionsAmount As Decimal = 0

            ' The header row is added to the table before any detail row because the writer emits
            ' rows in table order, which gives the header, then the details, then the trailer.
            Dim Fhr As DsACH.TORSATRA_EFT1464Row = DsACH.TORSATRA_EFT1464.NewRow
            Fhr.TORSATRA_BANK_ACCOUNT_ID = oEftCpa005Settings.EftVisualBankAccountId
            Fhr.TORSATRA_CREATED_DATE = Now()
            Fhr.TORSATRA_CREATED_BY = USUARIO
            Fhr.TORSATRA_RECORD_TYPE = "File Header Record"
            Fhr.All_RecordTypeCode = "A"
            Fhr.Fhr_2_LogicalRecordCount = "000000001"
            ' Padding and then cutting forces an exact width: a shorter value is filled with
            ' spaces on the right and a longer one is truncated, so "12345" becomes "12345"
            ' followed by five spaces.
            Fhr.Fhr_3_OriginatorNumber = oEftCpa005Settings.OriginatorNumber.PadRight(10, " ").Substring(0, 10)
            Fhr.Fhr_4_FileCreationNumber = nextAchFileNumber
            Fhr.Fhr_5_FileCreationDate = ConvertToJulianFormat(Now.Date)
            Fhr.Fhr_6_DestinationDataCenter = oEftCpa005Settings.DestinationDataCenter.PadRight(5, " ").Substring(0, 5)
            Fhr.Fhr_7_Filler = String.Empty.PadRight(20, " ")
            Fhr.Fhr_8_CurrencyIdentifier = oEftCpa005Settings.CurrencyIndicator.ToString.PadRight(3, " ").Substring(0, 3)
            Fhr.Fhr_9_Filler2 = String.Empty.PadRight(1190, " ")
            Fhr.Fhr_10_VersionNumber = String.Empty.PadRight(4, " ")
            Fhr.Fhr_11_SettlementAccountSeriesFiller = String.Empty.PadRight(212, " ")

            DsACH.TORSATRA_EFT1464.Rows.Add(Fhr)
            ' This uses the same filter as oFilteredCount, so the number of detail rows equals
            ' that count.
            Dim QualifyingRows = From C In DsACH.CASH_DISBURSEMENT
                                 Where C.Flag = True And C.WasAlreadyInACHFile = "N" And C.MissingBankInfo = False
                                 Select C.CURRENCY_ID, C.AMOUNT, C.CHECK_DATE, C.CONTROL_NO, C.PAYEE_NAME, C.STATUS, C.VEND_BANK_ACC_NO, C.VEND_BANK_IBAN, C.VEND_BANK_SWIFT 'THIS IS TORSATRA_CASH_DISBURSMENT
            ' Sorting by CONTROL_NO makes the detail sequence numbers and the file lines follow
            ' control number order.
            Dim QualifyingRowsOrdered = From b In QualifyingRows Order By b.CONTROL_NO

            Dim oDescription As String
            For Each C In QualifyingRowsOrdered
                RecCount += 1
                totalTransactionsAmount += C.AMOUNT

                Dim Dir As DsACH.TORSATRA_EFT1464Row = DsACH.TORSATRA_EFT1464.NewRow
                Dir.TORSATRA_BANK_ACCOUNT_ID = oEftCpa005Settings.EftVisualBankAccountId
                Dir.TORSATRA_CONTROL_NO = C.CONTROL_NO
                Dir.TORSATRA_CREATED_DATE = Now()
                Dir.TORSATRA_CREATED_BY = USUARIO
                Dir.TORSATRA_RECORD_TYPE = "Entry Detail Record"
                Dir.All_RecordTypeCode = "C"
                ' The header is logical record 1, so the first detail is "000000002" and the nth
                ' detail is n+1, padded to nine digits.
                Dir.Dr_02_RecordCount = (RecCount + 1).ToString.PadLeft(9, "0")
                Dir.Dr_03_OriginatorControlData = oEftCpa005Settings.OriginatorNumber.PadRight(10, " ").Substring(0, 10) & nextAchFileNumber
                Dir.Dr_04_TransactionType = oEftCpa005Settings.TransactionType.PadRight(3, " ").Substring(0, 3)
                ' The amount is turned into cents without a separator: 1234.5 gives "1,234.50",
                ' then "123450", then "0000123450". Only comma and period are removed, so this
                ' relies on the current culture using them as group and decimal separators.
                Dir.Dr_05_Amount = C.AMOUNT.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(10, "0").Substring(0, 10)
                ' Every detail row shares the settlement date from the picker, while the header's
                ' creation date is today.
                Dir.Dr_06_DateFundsToBeAvailabe = ConvertToJulianFormat(DT_SettlementDate.Value)
                Dir.Dr_07_SettlementInstitution_Branch_Transit = C.VEND_BANK_IBAN.PadRight(4, " ").Substring(0, 4) &
                                                                 C.VEND_BANK_SWIFT.PadRight(5, " ").Substring(0, 5)
                Dir.Dr_08_PayeeAccountNo = C.VEND_BANK_ACC_NO.PadRight(12, " ").Substring(0, 12)
                Dir.Dr_09_Filler1 = String.Empty.PadRight(22, " ")
                ' This field and field 21 are filled with zeros rather than spaces.
                Dir.Dr_10_StoredTransactionType = String.Empty.PadRight(3, "0")
                Dir.Dr_11_OriginatorsShortName = oEftCpa005Settings.OriginatorsShortName.PadRight(15, " ").Substring(0, 15)
                Dir.Dr_12_PayeeName = C.PAYEE_NAME.PadRight(30, " ").Substring(0, 30)
                Dir.Dr_13_OriginatorsLongName = oEftCpa005Settings.OriginatorsLongName.PadRight(30, " ").Substring(0, 30)
                Dir.Dr_14_OriginatorNumber = oEftCpa005Settings.OriginatorNumber.PadRight(10, " ").Substring(0, 10)
                oDescription = "Control #" & C.CONTROL_NO
                ' "Control #" takes nine characters, so a control number of up to ten characters
                ' fits in the 19-character field before truncation.
                Dir.Dr_15_CrossReferenceNumber = oDescription.ToString.PadRight(19, " ").Substring(0, 19)
                Dir.Dr_16_Institution_Branch_Transit_ForReturns = oEftCpa005Settings.InstitutionIDBranchTransitForReturns.PadRight(9, " ").Substring(0, 9)
                Dir.Dr_17_AccountNoForReturns = oEftCpa005Settings.AccountNoForReturns.PadRight(12, " ").Substring(0, 12)
                Dir.Dr_18_OriginatorSundryInformation = oEftCpa005Settings.OriginatorsSundryInformation.PadRight(15, " ").Substring(0, 15)
                Dir.Dr_19_Filler2 = String.Empty.PadRight(22, " ")
                ' Unlike most fields here, this one is padded on the right with zeros, so "1"
                ' becomes "10".
                Dir.Dr_20_SettlementAccountIndicator = oEftCpa005Settings.SettlementAccountIndicator.PadRight(2, "0").Substring(0, 2)
                Dir.Dr_21_InvalidFieldIndicator = String.Empty.PadRight(11, "0")
                Dir.Dr_22_Filler3 = String.Empty.PadRight(1200, " ")

                DsACH.TORSATRA_EFT1464.Rows.Add(Dir)

                ' The source row is marked while the table is still being built, before the file
                ' is written or the user confirms it.
                Dim oFoundRow() As DataRow = DsACH.CASH_DISBURSEMENT.Select("CONTROL_NO =" & C.CONTROL_NO)
                If oFoundRow(0) IsNot Nothing Then
                    oFoundRow(0)("IncludedInACHFile") = True
                End If
            Next

            Dim Tr As DsACH.TORSATRA_EFT1464Row = DsACH.TORSATRA_EFT1464.NewRow
            Tr.TORSATRA_BANK_ACCOUNT_ID = oEftCpa005Settings.EftVisualBankAccountId
            Tr.TORSATRA_CREATED_DATE = Now()
            Tr.TORSATRA_CREATED_BY = USUARIO
            Tr.TORSATRA_RECORD_TYPE = "File Control Record"
            Tr.All_RecordTypeCode = "Z"
            ' The count covers the header and trailer as well as the details: three details give
            ' "000000005".
            Tr.Tr_2_LogicalRecordCount = (RecCount + 2).ToString.PadLeft(9, "0").Substring(0, 9)
            Tr.Tr_3_OriginatorControlNumber = oEftCpa005Settings.OriginatorNumber.PadRight(10, " ").Substring(0, 10) & nextAchFileNumber
            ' Debit totals are fixed at zeros, and every detail amount is added into the credit
            ' total and count.
            Tr.Tr_4_TotalValueDebitTransactions = String.Empty.PadLeft(14, "0")
            Tr.Tr_5_TotalNumberDebitTransactions = String.Empty.PadLeft(8, "0")
            ' The total is formatted in cents like the detail amounts: 100.00 plus 25.50 gives
            ' "125.50", then "12550", padded to 14 digits.
            Tr.Tr_6_TotalValueCreditTransactions = totalTransactionsAmount.ToString("N2").Replace(",", "").Replace(".", "").PadLeft(14, "0").Substring(0, 14)
            Tr.Tr_7_TotalNumberCreditTransactions = RecCount.ToString.PadLeft(8, "0").Substring(0, 8)
            Tr.Tr_8_Filler = String.Empty.PadRight(1396, " ")

            DsACH.TORSATRA_EFT1464.Rows.Add(Tr)
            ' Stores each row's written length for on-screen width checks. It skips TORSATRA_
            ' columns by the same rule as the file writer.
            For RowNumber As Integer = 0 To DsACH.TORSATRA_EFT1464.Count - 1
                ' Int16 can hold line lengths of up to 32767 characters.
                Dim RowLine As Int16 = 0
                For Each Col As DataColumn In DsACH.TORSATRA_EFT1464.Columns
                    ' TORSATRA_ columns are bookkeeping only and are never written to the file.
                    ' Keep this prefix rule the same as in CreateAchIatEftFile.
                    If Not Col.ColumnName.StartsWith("TORSATRA_") Then
                        ' A DBNull value turns into an empty string, so it counts as zero
                        ' characters, just as the writer skips it.
                        RowLine += DsACH.TORSATRA_EFT1464(RowNumber)(Col).ToString.Length
                    End If
                Next
                DsACH.TORSATRA_EFT1464(RowNumber).TORSATRA_TOTAL_LINE_CHARS = RowLine
            Next
            DGV_ACH.Text = "EFT CPA005 File rows: " & DGV_ACH.Rows.FilteredInNonGroupByRowCount

            ' The output goes into a subfolder named year-month-day, with month and day padded to
            ' two digits, which is created the first time it is needed.
            Dim oNowYear As String = Now.Year
            Dim oNowMonth As String = Now.Month.ToString.PadLeft(2, "0")
            Dim oNowDay As String = Now.Day.ToString.PadLeft(2, "0")
            Dim oNowDateFolder As String = $"{oNowYear}-{oNowMonth}-{oNowDay}"
            Dim oFolderPath As String = $"{oEftCpa005Settings.EftFilesFolderPath}\{oNowDateFolder}"
            If Not My.Computer.FileSystem.DirectoryExists(oFolderPath) Then
                My.Computer.FileSystem.CreateDirectory(oFolderPath)
            End If
            ' The file is named after the prefix and creation number, for example "CPA1_" followed
            ' by the number and ".txt".
            Dim EftCpa005FileName As String = FilePrefix & nextAchFileNumber & ".txt"
            Dim oEftCpa005FileNamePath As String = oFolderPath & "\" & EftCpa005FileName
            Dim oCreationStatus = CreateAchIatEftFile(oEftCpa005FileNamePath, DsACH.TORSATRA_EFT1464)
            ' If the file could not be written, nothing is flagged and no question is asked.
            If oCreationStatus = True Then
                Const msg As String = "Was the EFT CPA005 successfully created?" & vbNewLine &
                                    " If you respond yes, the checks included in this file will be marked in Visual as included in EFT CPA005 file and the File Creation Number will be increased by 1"
                Const title As String = "TORSATRA365"
                Dim result = MessageBox.Show(msg, title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If result = DialogResult.Yes Then
                    ' The identifier passed on is the file name without ".txt", the same
                    ' prefix-plus-number string that appears in the file's header.
                    Dim TORSATRA_EFT_FILE As String = Path.GetFileNameWithoutExtension(EftCpa005FileName)
                    Dim oSuccessfulyFlagged = WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual(TORSATRA_EFT_FILE)
                    If oSuccessfulyFlagged = False Then
                        MsgBox("The EFT CPA005 file creation process was not successful.", MsgBoxStyle.Information, "TORSATRA365")
                        ' A file that was written but whose payments could not be recorded is
                        ' flagged as cancelled, just like one the user rejects with No or Cancel.
                        FlagFileNameAsCancelled(oEftCpa005FileNamePath)
                    End If
                Else
                    FlagFileNameAsCancelled(oEftCpa005FileNamePath)
                End If
            End If
        Catch ex As Exception
            ' Any rows already added to TORSATRA_EFT1464 or marked IncludedInACHFile stay in
            ' memory after an error; the next click on the create button clears the output tables.
            oLOG_MSG = "Error while processing new checks (EFT CPA005). " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
#End Region

#Region "Control Buttons CheckBox Import Export"
    Private Sub LBL_SHOWACH_GRID_DoubleClick(sender As Object, e As EventArgs) Handles LBL_SHOWACH_GRID.DoubleClick
        ' The grid and its Excel export button are toggled together, so the button is shown only
        ' while the grid is.
        DGV_ACH.Visible = Not DGV_ACH.Visible
        InfraWinHelper.AutoSize_DGV_Common(DGV_ACH, True)
        Btn_Exp_Excel_ACH.Visible = Not Btn_Exp_Excel_ACH.Visible
        If DGV_ACH.Visible Then
            DGV_ACH.BringToFront()
        Else
            DGV_ACH.SendToBack()
        End If
    End Sub

    Private Sub BtnRefreshChecks_Click(sender As Object, e As EventArgs) Handles BtnRefreshChecks.Click
        GetUnprocessedChequesMainEntry()
    End Sub

    Private Sub BtnCreateACHFile_Click(sender As Object, e As EventArgs) Handles BtnCreateACHFile.Click
        ' All four output tables are cleared because each process method appends rows and the
        ' writer outputs every row in the table; without this, rows from an earlier run would end
        ' up in the new file.
        Me.DsACH.TORSATRA_ACH.Clear()
        Me.DsACH.TORSATRA_IAT.Clear()
        Me.DsACH.TORSATRA_EFT80.Clear()
        Me.DsACH.TORSATRA_EFT1464.Clear()

        Dim oComboValue = CmboAchIatEftAccount.Value
        ' A combo value that matches none of these cases does nothing and shows no message.
        Select Case oComboValue
            Case "AchConfigSettings"
                ProcessFlaggedAndCreateACHFile(AppSettings.AchConfigSettings)
            Case "Ach_2_ConfigSettings"
                ProcessFlaggedAndCreateACHFile(AppSettings.Ach_2_ConfigSettings)
            Case "IatConfigSettings"
                ProcessFlaggedAndCreateIATFile()
            Case "Eft1ConfigSettings"
                ProcessFlaggedAndCreateEFTFile(AppSettings.Eft1ConfigSettings)
            Case "Eft2ConfigSettings"
                ProcessFlaggedAndCreateEFTFile(AppSettings.Eft2ConfigSettings)
            Case "EftCpa005_1_Settings"
                ProcessFlaggedAndCreateEFTCPA005File(AppSettings.EftCpa005_1_Settings)
        End Select
    End Sub

    Private Sub Btn_Exp_Excel_ACH_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel_ACH.Click
        InfraWinHelper.ExcelExporterCommon(DGV_ACH, "", False, False)
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        InfraWinHelper.ExcelExporterCommon(DGV_CASH_DISBURSEMENT, "", False, False)
    End Sub
#End Region

#Region "IMPORTED"
    ''' <summary>
    ''' Writes one line per row by joining the non-TORSATRA_ columns in column order, with every line
    ''' ending in a newline. Any existing file at the path is overwritten. Returns False on an empty
    ''' table or any error, after logging and showing it.
    ''' </summary>
    Private Function CreateAchIatEftFile(ByVal oFileWithPath As String, ByVal oTable As DataTable) As Boolean
        Try
            Dim tmpString As String = ""
            If oTable.Rows.Count = 0 Then Return False
            For i As Integer = 0 To oTable.Rows.Count - 1
                For Each item As DataColumn In oTable.Columns
                    If Not item.ColumnName.StartsWith("TORSATRA_") Then
                        ' A DBNull column adds nothing, which makes that line shorter than the
                        ' widths set by the padding.
                        If Not IsDBNull(oTable(i)(item)) Then tmpString &= oTable(i)(item)
                    End If
                Next
                tmpString += vbNewLine
            Next
            tmpString.TrimEnd("\\")
            Dim fsFile As StreamWriter = New StreamWriter(oFileWithPath, False)
            fsFile.Write(tmpString)
            fsFile.Close()
            ' The text box shows the folder of the saved file, not its full path.
            TBAchFileLink.Text = Path.GetDirectoryName(oFileWithPath)
            MsgBox("File saved as:  " & oFileWithPath, MsgBoxStyle.Information, "TORSATRA365")
            Return True
        Catch ex As Exception
            oLOG_MSG = "Error while creating ACH file:  " & oFileWithPath & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "TORSATRA365")
            Return False
        End Try
    End Function
#End Region
End Class
