Imports VelviDex.Settings
Imports Xunit

''' <summary>
''' The bank files of the ACH and Wire Transfers screens, built from payments the test gives and
''' read back from disk. Each run answers "was the file created?" with Cancel, so the file is kept
''' under its --CANCELLED-- name and nothing is flagged in the ERP.
''' </summary>
Public Class PaymentFilesTests

    Public Sub New()
        Init()
    End Sub

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Bank", Guid.NewGuid().ToString("N"))).FullName
    End Function

    Private Shared Sub AddPayment(oTable As DsACH.CASH_DISBURSEMENTDataTable, iControlNo As Integer, dAmount As Decimal, iBatch As Integer, sPayee As String, sRoutingAndCheckDigit As String, sAccount As String)
        Dim oRow = oTable.NewCASH_DISBURSEMENTRow()
        oRow.BANK_ACCOUNT_ID = "BANK1" : oRow.CURRENCY_ID = "USD" : oRow.CHECK_CURRENCY_ID = "USD" : oRow.CONTROL_NO = iControlNo
        oRow.CHECK_NO = iControlNo : oRow.VENDOR_ID = "V" & iControlNo : oRow.PAYEE_NAME = sPayee : oRow.AMOUNT = dAmount
        oRow.CHECK_DATE = Today : oRow.PAYMENT_BATCH_NO = iBatch : oRow.STATUS = "A" : oRow.VEND_BANK_NAME = "Receiving Bank"
        oRow.VEND_BANK_IBAN = sRoutingAndCheckDigit : oRow.VEND_BANK_ACC_NO = sAccount : oRow.VEND_BANK_SWIFT = "" : oRow.VEND_BANK_COUNTRY_ID = "CA"
        oRow.PAYEE_REF_CODE = "REF" & iControlNo : oRow.ADDR_1 = "1 Main St" : oRow.ADDR_2 = "" : oRow.ADDR_3 = "" : oRow.CITY = "Toronto"
        oRow.STATE = "ON" : oRow.ZIPCODE = "M5V1A1" : oRow.COUNTRY = "CA" : oRow.Flag = True : oRow.WasAlreadyInACHFile = "N"
        oRow.MissingBankInfo = False : oRow.IncludedInACHFile = False
        oTable.Rows.Add(oRow)
    End Sub

    ''' <summary>
    ''' Builds the file through the screen's own method and returns its lines.
    ''' </summary>
    Private Shared Function BuildFile(oForm As Form, sMethod As String, sFolder As String, ParamArray args() As Object) As String()
        Dim oMessages = MessagesShownBy(Sub() CallPrivate(oForm, sMethod, args))
        Assert.True(oMessages.Any(Function(m) m.Contains("saved as")), String.Join(" | ", oMessages))
        Dim sFile = Assert.Single(Directory.GetFiles(sFolder, "*--CANCELLED--.txt", SearchOption.AllDirectories))
        Return File.ReadAllLines(sFile)
    End Function

    <Fact>
    Public Sub AchFile_HasTheNachaRecordsWithBatchAndFileTotals()
        Dim oSettings = AppSettings.AchConfigSettings
        Dim sFolder = NewFolder()
        With oSettings
            .AchVisualBankAccountId = "BANK1" : .AchFilesFolderPath = sFolder : .ImmediateDestination = "071000013"
            .ImmediateDestinationName = "First Bank" : .ImmediateOrigin = "1234567890" : .ImmediateOriginName = "My Company"
            .ServiceClassCode = ServiceClassCodeEnum.a220 : .CompanyName = "My Company" : .CompanyIdentification = "1234567890"
            .StandardEntryClassCode = StandardEntryClassCodeEnum.CCD : .CompanyEntryDescription = "PAYMENT" : .OriginatingDFIIdentification = "07100001"
            .UseSequentialNumberForTraceDetails = True
        End With
        Using oForm As New F_06_ACH
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 101, 1234.5D, 7, "Acme Supplies", "021000021", "123456789")
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 102, 10D, 7, "Beta Parts", "011000015", "987654")

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateACHFile", sFolder, oSettings)

            Assert.All(sLines, Sub(l) Assert.Equal(94, l.Length))
            Assert.Equal("156689", String.Concat(sLines.Select(Function(l) l(0))))
            Assert.StartsWith("101 0710000131234567890", sLines(0))
            Assert.Equal("5220My Company", sLines(1).Substring(0, 14))
            Dim sDate = Today.AddDays(1).ToString("yyMMdd")
            Assert.Equal("1234567890CCDPAYMENT   " & sDate & sDate & "   1071000010000001", sLines(1).Substring(40))
            Assert.Equal("6" & "22" & "02100002" & "1" & "123456789".PadRight(17) & "0000123450" & "Acme Supplies".PadRight(15) & "Acme Supplies".PadRight(22) & "  " & "0" & "07100001" & "0000001", sLines(2))
            ' Batch control: 2 entries, hash 02100002 + 01100001, debit total 1,244.50, no credit.
            Assert.Equal("8" & "220" & "000002" & "0003200003" & "000000124450" & "000000000000" & "1234567890", sLines(4).Substring(0, 54))
            ' File control: 1 batch, 1 block (6 records), 2 entries, the same hash and totals.
            Assert.Equal("9" & "000001" & "000001" & "00000002" & "0003200003" & "000000124450" & "000000000000", sLines(5).Substring(0, 55))
            Assert.True(oForm.DsACH.CASH_DISBURSEMENT.All(Function(r) r.IncludedInACHFile))
        End Using
    End Sub

    <Fact>
    Public Sub AchFile_NumbersTracesAcrossBatchesAndRepeatsTheOriginatingBankInEachBatchControl()
        Dim oSettings = AppSettings.AchConfigSettings
        Dim sFolder = NewFolder()
        With oSettings
            .AchVisualBankAccountId = "BANK1" : .AchFilesFolderPath = sFolder : .ImmediateDestination = "071000013"
            .ImmediateDestinationName = "First Bank" : .ImmediateOrigin = "1234567890" : .ImmediateOriginName = "My Company"
            .ServiceClassCode = ServiceClassCodeEnum.a220 : .CompanyName = "My Company" : .CompanyIdentification = "1234567890"
            .StandardEntryClassCode = StandardEntryClassCodeEnum.CCD : .CompanyEntryDescription = "PAYMENT" : .OriginatingDFIIdentification = "7100001"
            .UseSequentialNumberForTraceDetails = True
        End With
        Using oForm As New F_06_ACH
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 111, 50D, 7, "Acme Supplies", "021000021", "123456789")
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 112, 60D, 8, "Beta Parts", "011000015", "987654")

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateACHFile", sFolder, oSettings)

            Assert.Equal("15685689", String.Concat(sLines.Select(Function(l) l(0))))
            ' Trace numbers run on over the two batches.
            Assert.Equal({"071000010000001", "071000010000002"}, {sLines(2).Substring(79), sLines(5).Substring(79)})
            ' The 7-digit originating bank id is written alike in every batch header and control.
            Assert.Equal({"07100001", "07100001", "07100001", "07100001"}, {sLines(1), sLines(3), sLines(4), sLines(6)}.Select(Function(l) l.Substring(79, 8)))
        End Using
    End Sub

    <Fact>
    Public Sub IatFile_GivesEachEntrySevenAddendaAndCountsThemInTheControls()
        Dim oSettings = AppSettings.IatConfigSettings
        Dim sFolder = NewFolder()
        With oSettings
            .IatVisualBankAccountId = "BANK1" : .IatFilesFolderPath = sFolder : .ImmediateDestination = "071000013"
            .ImmediateDestinationName = "First Bank" : .ImmediateOrigin = "1234567890" : .ImmediateOriginName = "My Company"
            .ServiceClassCode = ServiceClassCodeEnum.a220 : .ForeignExchangeIndicator = "FF" : .ForeignExchangeReferenceIndicator = "3"
            .IsoDestinationCountryCode = "CA" : .OriginatorIdentification = "1234567890" : .CompanyEntryDescription = "PAYMENT"
            .IsoOriginatingCurrencyCode = "USD" : .IsoDestinationCurrencyCode = "CAD"
            .GatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeader = "07100001"
            .GatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl = "07100001"
            .TransactionCode = TransactionCodeEnum.b22 : .TraceNumberPrefix = "07100001" : .TransactionTypeCode = TransactionTypeCodeEnum.BUS
            .OriginatorName = "My Company" : .OriginatorStreetAddress = "1 First Ave" : .OriginatorCityStateProvince = "Chicago*IL\"
            .OriginatorCountryPostalCode = "US*60601\" : .OriginatingDFIname = "First Bank" : .OriginatingDFIIdentificationNumberQualifier = "01"
            .OriginatingDFIIdentification = "071000013" : .OriginatingDFIBranchCountryCode = "US" : .ReceiverIdentificationNumberSource = ReceiverIdentificationNumberSourceEnum.PayeeRefCode
        End With
        Using oForm As New F_06_ACH
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 201, 500D, 3, "Gamma Foods", "000300012", "55512")

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateIATFile", sFolder)

            Assert.All(sLines, Sub(l) Assert.Equal(94, l.Length))
            Assert.Equal("156777777789", String.Concat(sLines.Select(Function(l) l(0))))
            Assert.Equal("0007", sLines(2).Substring(12, 4))
            Assert.Equal({"10", "11", "12", "13", "14", "15", "16"}, sLines.Skip(3).Take(7).Select(Function(l) l.Substring(1, 2)))
            Assert.Equal("REF201", sLines(8).Substring(3, 6))
            ' Batch control: 8 entry and addenda records, hash 00030001, debit total 500.00.
            Assert.Equal("8" & "220" & "000008" & "0000030001" & "000000050000" & "000000000000", sLines(10).Substring(0, 44))
        End Using
    End Sub

    <Fact>
    Public Sub IatFile_NumbersTracesAcrossBatchesAndCountsTheAddendaInTheBlocks()
        Dim oSettings = AppSettings.IatConfigSettings
        Dim sFolder = NewFolder()
        With oSettings
            .IatVisualBankAccountId = "BANK1" : .IatFilesFolderPath = sFolder : .ImmediateDestination = "071000013"
            .ImmediateDestinationName = "First Bank" : .ImmediateOrigin = "1234567890" : .ImmediateOriginName = "My Company"
            .ServiceClassCode = ServiceClassCodeEnum.a220 : .ForeignExchangeIndicator = "FF" : .ForeignExchangeReferenceIndicator = "3"
            .IsoDestinationCountryCode = "CA" : .OriginatorIdentification = "1234567890" : .CompanyEntryDescription = "PAYMENT"
            .IsoOriginatingCurrencyCode = "USD" : .IsoDestinationCurrencyCode = "CAD"
            .GatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeader = "07100001"
            .GatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl = "07100001"
            .TransactionCode = TransactionCodeEnum.b22 : .TraceNumberPrefix = "07100001" : .TransactionTypeCode = TransactionTypeCodeEnum.BUS
            .OriginatorName = "My Company" : .OriginatorStreetAddress = "1 First Ave" : .OriginatorCityStateProvince = "Chicago*IL\"
            .OriginatorCountryPostalCode = "US*60601\" : .OriginatingDFIname = "First Bank" : .OriginatingDFIIdentificationNumberQualifier = "01"
            .OriginatingDFIIdentification = "071000013" : .OriginatingDFIBranchCountryCode = "US" : .ReceiverIdentificationNumberSource = ReceiverIdentificationNumberSourceEnum.PayeeRefCode
            .ExcludeBatchControlRecord = False
        End With
        Using oForm As New F_06_ACH
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 211, 500D, 3, "Gamma Foods", "000300012", "55512")
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 212, 700D, 4, "Kappa Mills", "000400013", "66623")

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateIATFile", sFolder)

            Assert.Equal("1567777777856777777789", String.Concat(sLines.Select(Function(l) l(0))))
            ' The second batch's entry and its seven addenda carry sequence 0000002.
            Assert.Equal("071000010000002", sLines(12).Substring(79))
            Assert.All(sLines.Skip(13).Take(7), Sub(l) Assert.EndsWith("0000002", l))
            ' File control: 2 batches, 3 blocks for the 22 records, 16 entry and addenda records.
            Assert.Equal("9" & "000002" & "000003" & "00000016", sLines(21).Substring(0, 21))
        End Using
    End Sub

    <Fact>
    Public Sub EftFile_Has80ByteRecordsAndTakesTheNextFileNumber()
        Sql("INSERT INTO CASH_DISBURSEMENT (BANK_ACCOUNT_ID, CONTROL_NO, PAYMENT_FILENAME) VALUES ('OLD', 1, '...EFT1_0041')")
        Dim oSettings = AppSettings.Eft1ConfigSettings
        Dim sFolder = NewFolder()
        With oSettings
            .EftVisualBankAccountId = "BANK1" : .EftFilesFolderPath = sFolder : .DestinationDataCenter = "00230" : .OriginatorNumber = "0123456789"
            .InstitutionNumber = "0001" : .BranchTransitNumber = "00011" : .AccountNumber = "1234567" : .OriginatorShortName = "MY COMPANY"
            .CurrencyIndicator = CurrencyIndicatorEnum.CAD : .TransactionCode = "450" : .SundryInformation = "PAYMENTS" : .CreditDebitIdentifier = CreditDebitIdentifierEnum.C
        End With
        Using oForm As New F_06_ACH
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 301, 75.25D, 1, "Delta Services", "0002", "7777")
            oForm.DsACH.CASH_DISBURSEMENT(0).VEND_BANK_SWIFT = "00345"
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 302, 24.75D, 1, "Epsilon Ltd", "0003", "8888")
            oForm.DsACH.CASH_DISBURSEMENT(1).VEND_BANK_SWIFT = "00456"

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateEFTFile", sFolder, oSettings)

            Assert.All(sLines, Sub(l) Assert.Equal(80, l.Length))
            Assert.Equal("156679", String.Concat(sLines.Select(Function(l) l(0))))
            Assert.Equal("0042", sLines(0).Substring(29, 4))
            Assert.Equal("C 000200345" & "7777".PadRight(12) & "     0000007525" & "301".PadRight(13) & "Delta Services".PadRight(22), sLines(2).Substring(1, 73))
            Assert.Equal("7450000002" & "0000000000" & Space(20) & "000000010000", sLines(4).Substring(0, 52))
            Assert.Equal("9000001000002", sLines(5).Substring(0, 13))
        End Using
    End Sub

    <Fact>
    Public Sub EftCpa005File_Has1464ByteRecordsWithTheCreditTotal()
        Dim oSettings = AppSettings.EftCpa005_1_Settings
        Dim sFolder = NewFolder()
        With oSettings
            .EftVisualBankAccountId = "BANK1" : .EftFilesFolderPath = sFolder : .DestinationDataCenter = "00230" : .OriginatorNumber = "0123456789"
            .CurrencyIndicator = CurrencyIndicatorEnum.CAD : .TransactionType = "450" : .InstitutionIDBranchTransitForReturns = "000100011"
            .AccountNoForReturns = "1234567" : .OriginatorsSundryInformation = "PAYMENTS" : .SettlementAccountIndicator = "1"
        End With
        Using oForm As New F_06_ACH
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 401, 1000D, 1, "Zeta Inc", "0004", "9999")
            oForm.DsACH.CASH_DISBURSEMENT(0).VEND_BANK_SWIFT = "00567"

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateEFTCPA005File", sFolder, oSettings)

            Assert.All(sLines, Sub(l) Assert.Equal(1464, l.Length))
            Assert.Equal("ACZ", String.Concat(sLines.Select(Function(l) l(0))))
            Dim sFileNo = sLines(0).Substring(20, 4)
            Assert.Equal("C000000002" & "0123456789" & sFileNo & "450" & "0000100000", sLines(1).Substring(0, 37))
            Assert.Equal("000400567" & "9999".PadRight(12), sLines(1).Substring(43, 21))
            Assert.Equal("Z000000003" & "0123456789" & sFileNo & StrDup(22, "0"c) & "00000000100000" & "00000001", sLines(2).Substring(0, 68))
        End Using
    End Sub

    <Fact>
    Public Sub WireTransferFile_FillsTheMt103TagsFromThePayment()
        Dim oSettings = AppSettings.WireTransferMT103_1_Settings
        Dim sFolder = NewFolder()
        With oSettings
            .WireVisualBankAccountId = "BANK1" : .WireTransferFilesFolderPath = sFolder : .SendingFinancialInstitutionInformation = "F01BANKUS33AXXX"
            .ReceivingFinancialInstitutionInformation = "I103BANKCA22XXXXN" : .AdditionalTagInformation = "{108:REF}" : .SendersReferenceTag20 = "PAY001"
            .OrderingCustomer = "/12345 MY COMPANY" : .AccountWithInstitutionTag57 = ":57A:VEND_BANK_SWIFT" : .BeneficiaryCustomerTag59 = ":59:/VEND_BANK_ACC_NO" & vbLf & "PAYEE_NAME"
            .RemittanceInformationTag70 = ":70:INVOICES OF PAYEE_REF_CODE" : .Tag71ADetailsOfCharges = "our"
        End With
        Using oForm As New F_11_WireTransfers
            oForm.DT_SettlementDate.Value = Today.AddDays(1)
            Dim oRow = oForm.DsWire.CASH_DISBURSEMENT.NewCASH_DISBURSEMENTRow()
            oRow.BANK_ACCOUNT_ID = "BANK1" : oRow.CONTROL_NO = 501 : oRow.CHECK_NO = 501 : oRow.PAYEE_NAME = "Omega GmbH" : oRow.AMOUNT = 1234.5D : oRow.CHECK_DATE = Today : oRow.STATUS = "A"
            oRow.CURRENCY_ID = "USD" : oRow.CHECK_CURRENCY_ID = "USD" : oRow.PAYMENT_BATCH_NO = 1 : oRow.VEND_BANK_SWIFT = "OMEGDEFF"
            oRow.VEND_BANK_ACC_NO = "DE89370400440532013000" : oRow.PAYEE_REF_CODE = "INV-77" : oRow.Flag = True : oRow.WasAlreadyInACHFile = "N"
            oRow.MissingBankInfo = False : oRow.IncludedInACHFile = False
            oForm.DsWire.CASH_DISBURSEMENT.Rows.Add(oRow)

            Dim sLines = BuildFile(oForm, "Step_3_ProcessFlaggedAndCreateWireTransferFile", sFolder, oSettings)

            Assert.Equal("{1:F01BANKUS33AXXX}{2:I103BANKCA22XXXXN}{3:{108:REF}}{4:", sLines(0))
            Assert.Equal({":20:PAY001", ":32A:" & Today.AddDays(1).ToString("yyMMdd") & "USD1234,50", ":50K:/12345 MY COMPANY", ":57A:OMEGDEFF",
                          ":59:/DE89370400440532013000", "Omega GmbH", ":70:INVOICES OF INV-77", ":71A:OUR", "-}"}, sLines.Skip(1).Take(9))
        End Using
    End Sub

End Class
