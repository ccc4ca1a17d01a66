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
        Assert.True(oMessages.Any(Function(m) m.StartsWith("File saved as")), String.Join(" | ", oMessages))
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
            oForm.DT_SettlementDate.Value = New Date(2026, 3, 9)
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 101, 1234.5D, 7, "Acme Supplies", "021000021", "123456789")
            AddPayment(oForm.DsACH.CASH_DISBURSEMENT, 102, 10D, 7, "Beta Parts", "011000015", "987654")

            Dim sLines = BuildFile(oForm, "ProcessFlaggedAndCreateACHFile", sFolder, oSettings)

            Assert.All(sLines, Sub(l) Assert.Equal(94, l.Length))
            Assert.Equal("156689", String.Concat(sLines.Select(Function(l) l(0))))
            Assert.StartsWith("101 0710000131234567890", sLines(0))
            Assert.Equal("5220My Company", sLines(1).Substring(0, 14))
            Assert.Equal("1234567890CCDPAYMENT   260309260309   1071000010000001", sLines(1).Substring(40))
            Assert.Equal("6" & "22" & "02100002" & "1" & "123456789".PadRight(17) & "0000123450" & "Acme Supplies".PadRight(15) & "Acme Supplies".PadRight(22) & "  " & "0" & "07100001" & "0000001", sLines(2))
            ' Batch control: 2 entries, hash 02100002 + 01100001, debit total 1,244.50, no credit.
            Assert.Equal("8" & "220" & "000002" & "0003200003" & "000000124450" & "000000000000" & "1234567890", sLines(4).Substring(0, 54))
            ' File control: 1 batch, 1 block (6 records), 2 entries, the same hash and totals.
            Assert.Equal("9" & "000001" & "000001" & "00000002" & "0003200003" & "000000124450" & "000000000000", sLines(5).Substring(0, 55))
            Assert.True(oForm.DsACH.CASH_DISBURSEMENT.All(Function(r) r.IncludedInACHFile))
        End Using
    End Sub

End Class
