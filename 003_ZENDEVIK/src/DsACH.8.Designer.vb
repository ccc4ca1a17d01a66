Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BMS_IATDataTable
        Inherits Global.System.Data.TypedTableBase(Of BMS_IATRow)
        
        Private columnBMS_ROWID As Global.System.Data.DataColumn
        
        Private columnBMS_BANK_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnBMS_CONTROL_NO As Global.System.Data.DataColumn
        
        Private columnBMS_CREATED_DATE As Global.System.Data.DataColumn
        
        Private columnBMS_CREATED_BY As Global.System.Data.DataColumn
        
        Private columnBMS_TOTAL_LINE_CHARS As Global.System.Data.DataColumn
        
        Private columnBMS_RECORD_TYPE As Global.System.Data.DataColumn
        
        Private columnAll_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnFhr_PriorityCode As Global.System.Data.DataColumn
        
        Private columnFhr_ImmediateDestination As Global.System.Data.DataColumn
        
        Private columnFhr_ImmediateOrigin As Global.System.Data.DataColumn
        
        Private columnFhr_FileCreationDate As Global.System.Data.DataColumn
        
        Private columnFhr_FileCreationTime As Global.System.Data.DataColumn
        
        Private columnFhr_FileIDModifier As Global.System.Data.DataColumn
        
        Private columnFhr_RecordSize As Global.System.Data.DataColumn
        
        Private columnFhr_BlockingFactor As Global.System.Data.DataColumn
        
        Private columnFhr_FormatCode As Global.System.Data.DataColumn
        
        Private columnFhr_ImmediateDestinationName As Global.System.Data.DataColumn
        
        Private columnFhr_ImmediateOriginName As Global.System.Data.DataColumn
        
        Private columnFhr_ReferenceCode As Global.System.Data.DataColumn
        
        Private columnBhr_ServiceClassCode As Global.System.Data.DataColumn
        
        Private columnBhr_IatIndicator As Global.System.Data.DataColumn
        
        Private columnBhr_ForeignExchangeIndicator As Global.System.Data.DataColumn
        
        Private columnBhr_ForeignExchangeReferenceIndicator As Global.System.Data.DataColumn
        
        Private columnBhr_ForeignExchangeReference As Global.System.Data.DataColumn
        
        Private columnBhr_IsoDestinationCountryCode As Global.System.Data.DataColumn
        
        Private columnBhr_OriginatorIdentification As Global.System.Data.DataColumn
        
        Private columnBhr_StandardEntryClassCode As Global.System.Data.DataColumn
        
        Private columnBhr_CompanyEntryDescription As Global.System.Data.DataColumn
        
        Private columnBhr_IsoOriginatingCurrencyCode As Global.System.Data.DataColumn
        
        Private columnBhr_IsoDestinationCurrencyCode As Global.System.Data.DataColumn
        
        Private columnBhr_EffectiveEntryDate As Global.System.Data.DataColumn
        
        Private columnBhr_SettlementDate As Global.System.Data.DataColumn
        
        Private columnBhr_OriginatorStatusCode As Global.System.Data.DataColumn
        
        Private columnBhr_OriginatingDFIIdentification As Global.System.Data.DataColumn
        
        Private columnBhr_BatchNumber As Global.System.Data.DataColumn
        
        Private columnEdr_TransactionCode As Global.System.Data.DataColumn
        
        Private columnEdr_ReceivingDFIIdentification As Global.System.Data.DataColumn
        
        Private columnEdr_CheckDigit As Global.System.Data.DataColumn
        
        Private columnEdr_NumberofAddendaRecords As Global.System.Data.DataColumn
        
        Private columnEdr_Reserved As Global.System.Data.DataColumn
        
        Private columnEdr_Amount As Global.System.Data.DataColumn
        
        Private columnEdr_DFIAccountNumber As Global.System.Data.DataColumn
        
        Private columnEdr_Reserved2 As Global.System.Data.DataColumn
        
        Private columnEdr_GatewayOperatorOFACScreeningIndicator As Global.System.Data.DataColumn
        
        Private columnEdr_SecondaryOFACScreeningIndicator As Global.System.Data.DataColumn
        
        Private columnEdr_AddendaRecordIndicator As Global.System.Data.DataColumn
        
        Private columnEdr_TraceNumber As Global.System.Data.DataColumn
        
        Private columnBcr_ServiceClassCode As Global.System.Data.DataColumn
        
        Private columnBcr_EntryAddendaCount As Global.System.Data.DataColumn
        
        Private columnBcr_EntryHash As Global.System.Data.DataColumn
        
        Private columnBcr_TotalDebitEntryDollarAmount As Global.System.Data.DataColumn
        
        Private columnBcr_TotalDCreditEntryDollarAmount As Global.System.Data.DataColumn
        
        Private columnBcr_CompanyIdentification As Global.System.Data.DataColumn
        
        Private columnBcr_MessageAuthenticationCode As Global.System.Data.DataColumn
        
        Private columnBcr_Reserved As Global.System.Data.DataColumn
        
        Private columnBcr_OriginatingDFIIdentification As Global.System.Data.DataColumn
        
        Private columnBcr_BatchNumber As Global.System.Data.DataColumn
        
        Private columnFcr_BatchCount As Global.System.Data.DataColumn
        
        Private columnFcr_BlockCount As Global.System.Data.DataColumn
        
        Private columnFcr_EntryAddendaCount As Global.System.Data.DataColumn
        
        Private columnFcr_EntryHash As Global.System.Data.DataColumn
        
        Private columnFcr_TotalDebitEntryDollarAmountinFile As Global.System.Data.DataColumn
        
        Private columnFcr_TotalCreditEntryDollarAmountinFile As Global.System.Data.DataColumn
        
        Private columnFcr_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd1_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd1_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd1_TransactionTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd1_ForeignPaymentAmount As Global.System.Data.DataColumn
        
        Private columnAdd1_ForeignTraceNumber As Global.System.Data.DataColumn
        
        Private columnAdd1_ReceivingCompanyNameIndividualName As Global.System.Data.DataColumn
        
        Private columnAdd1_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd1_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        Private columnAdd2_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd2_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd2_OriginatorName As Global.System.Data.DataColumn
        
        Private columnAdd2_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd2_OriginatorStreetAddress As Global.System.Data.DataColumn
        
        Private columnAdd2_Reserved2 As Global.System.Data.DataColumn
        
        Private columnAdd2_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        Private columnAdd3_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd3_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd3_OriginatorCityStateProvince As Global.System.Data.DataColumn
        
        Private columnAdd3_OriginatorCountryPostalCode As Global.System.Data.DataColumn
        
        Private columnAdd3_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd3_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        Private columnAdd4_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd4_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd4_OriginatingDFIName As Global.System.Data.DataColumn
        
        Private columnAdd4_OriginatingDFIIdentificationNumberQualifier As Global.System.Data.DataColumn
        
        Private columnAdd4_OriginatingDFIIdentification As Global.System.Data.DataColumn
        
        Private columnAdd4_OriginatingDFIBranchCountryCode As Global.System.Data.DataColumn
        
        Private columnAdd4_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd4_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        Private columnAdd5_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd5_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd5_ReceivingDFIName As Global.System.Data.DataColumn
        
        Private columnAdd5_ReceivingDFIIdentificationNumberQualifier As Global.System.Data.DataColumn
        
        Private columnAdd5_ReceivingDFIIdentificationNumber As Global.System.Data.DataColumn
        
        Private columnAdd5_ReceivingDFIBranchCountryCode As Global.System.Data.DataColumn
        
        Private columnAdd5_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd5_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        Private columnAdd6_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd6_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd6_ReceiverIdentificationNumber As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnBMS_ROWID = MyBase.Columns("BMS_ROWID")
            Me.columnBMS_BANK_ACCOUNT_ID = MyBase.Columns("BMS_BANK_ACCOUNT_ID")
            Me.columnBMS_CONTROL_NO = MyBase.Columns("BMS_CONTROL_NO")
            Me.columnBMS_CREATED_DATE = MyBase.Columns("BMS_CREATED_DATE")
            Me.columnBMS_CREATED_BY = MyBase.Columns("BMS_CREATED_BY")
            Me.columnBMS_TOTAL_LINE_CHARS = MyBase.Columns("BMS_TOTAL_LINE_CHARS")
            Me.columnBMS_RECORD_TYPE = MyBase.Columns("BMS_RECORD_TYPE")
            Me.columnAll_RecordTypeCode = MyBase.Columns("All_RecordTypeCode")
            Me.columnFhr_PriorityCode = MyBase.Columns("Fhr_PriorityCode")
            Me.columnFhr_ImmediateDestination = MyBase.Columns("Fhr_ImmediateDestination")
            Me.columnFhr_ImmediateOrigin = MyBase.Columns("Fhr_ImmediateOrigin")
            Me.columnFhr_FileCreationDate = MyBase.Columns("Fhr_FileCreationDate")
            Me.columnFhr_FileCreationTime = MyBase.Columns("Fhr_FileCreationTime")
            Me.columnFhr_FileIDModifier = MyBase.Columns("Fhr_FileIDModifier")
            Me.columnFhr_RecordSize = MyBase.Columns("Fhr_RecordSize")
            Me.columnFhr_BlockingFactor = MyBase.Columns("Fhr_BlockingFactor")
            Me.columnFhr_FormatCode = MyBase.Columns("Fhr_FormatCode")
            Me.columnFhr_ImmediateDestinationName = MyBase.Columns("Fhr_ImmediateDestinationName")
            Me.columnFhr_ImmediateOriginName = MyBase.Columns("Fhr_ImmediateOriginName")
            Me.columnFhr_ReferenceCode = MyBase.Columns("Fhr_ReferenceCode")
            Me.columnBhr_ServiceClassCode = MyBase.Columns("Bhr_ServiceClassCode")
            Me.columnBhr_IatIndicator = MyBase.Columns("Bhr_IatIndicator")
            Me.columnBhr_ForeignExchangeIndicator = MyBase.Columns("Bhr_ForeignExchangeIndicator")
            Me.columnBhr_ForeignExchangeReferenceIndicator = MyBase.Columns("Bhr_ForeignExchangeReferenceIndicator")
            Me.columnBhr_ForeignExchangeReference = MyBase.Columns("Bhr_ForeignExchangeReference")
            Me.columnBhr_IsoDestinationCountryCode = MyBase.Columns("Bhr_IsoDestinationCountryCode")
            Me.columnBhr_OriginatorIdentification = MyBase.Columns("Bhr_OriginatorIdentification")
            Me.columnBhr_StandardEntryClassCode = MyBase.Columns("Bhr_StandardEntryClassCode")
            Me.columnBhr_CompanyEntryDescription = MyBase.Columns("Bhr_CompanyEntryDescription")
            Me.columnBhr_IsoOriginatingCurrencyCode = MyBase.Columns("Bhr_IsoOriginatingCurrencyCode")
            Me.columnBhr_IsoDestinationCurrencyCode = MyBase.Columns("Bhr_IsoDestinationCurrencyCode")
            Me.columnBhr_EffectiveEntryDate = MyBase.Columns("Bhr_EffectiveEntryDate")
            Me.columnBhr_SettlementDate = MyBase.Columns("Bhr_SettlementDate")
            Me.columnBhr_OriginatorStatusCode = MyBase.Columns("Bhr_OriginatorStatusCode")
            Me.columnBhr_OriginatingDFIIdentification = MyBase.Columns("Bhr_OriginatingDFIIdentification")
            Me.columnBhr_BatchNumber = MyBase.Columns("Bhr_BatchNumber")
            Me.columnEdr_TransactionCode = MyBase.Columns("Edr_TransactionCode")
            Me.columnEdr_ReceivingDFIIdentification = MyBase.Columns("Edr_ReceivingDFIIdentification")
            Me.columnEdr_CheckDigit = MyBase.Columns("Edr_CheckDigit")
            Me.columnEdr_NumberofAddendaRecords = MyBase.Columns("Edr_NumberofAddendaRecords")
            Me.columnEdr_Reserved = MyBase.Columns("Edr_Reserved")
            Me.columnEdr_Amount = MyBase.Columns("Edr_Amount")
            Me.columnEdr_DFIAccountNumber = MyBase.Columns("Edr_DFIAccountNumber")
            Me.columnEdr_Reserved2 = MyBase.Columns("Edr_Reserved2")
            Me.columnEdr_GatewayOperatorOFACScreeningIndicator = MyBase.Columns("Edr_GatewayOperatorOFACScreeningIndicator")
            Me.columnEdr_SecondaryOFACScreeningIndicator = MyBase.Columns("Edr_SecondaryOFACScreeningIndicator")
            Me.columnEdr_AddendaRecordIndicator = MyBase.Columns("Edr_AddendaRecordIndicator")
            Me.columnEdr_TraceNumber = MyBase.Columns("Edr_TraceNumber")
            Me.columnBcr_ServiceClassCode = MyBase.Columns("Bcr_ServiceClassCode")
            Me.columnBcr_EntryAddendaCount = MyBase.Columns("Bcr_EntryAddendaCount")
            Me.columnBcr_EntryHash = MyBase.Columns("Bcr_EntryHash")
            Me.columnBcr_TotalDebitEntryDollarAmount = MyBase.Columns("Bcr_TotalDebitEntryDollarAmount")
            Me.columnBcr_TotalDCreditEntryDollarAmount = MyBase.Columns("Bcr_TotalDCreditEntryDollarAmount")
            Me.columnBcr_CompanyIdentification = MyBase.Columns("Bcr_CompanyIdentification")
            Me.columnBcr_MessageAuthenticationCode = MyBase.Columns("Bcr_MessageAuthenticationCode")
            Me.columnBcr_Reserved = MyBase.Columns("Bcr_Reserved")
            Me.columnBcr_OriginatingDFIIdentification = MyBase.Columns("Bcr_OriginatingDFIIdentification")
            Me.columnBcr_BatchNumber = MyBase.Columns("Bcr_BatchNumber")
            Me.columnFcr_BatchCount = MyBase.Columns("Fcr_BatchCount")
            Me.columnFcr_BlockCount = MyBase.Columns("Fcr_BlockCount")
            Me.columnFcr_EntryAddendaCount = MyBase.Columns("Fcr_EntryAddendaCount")
            Me.columnFcr_EntryHash = MyBase.Columns("Fcr_EntryHash")
            Me.columnFcr_TotalDebitEntryDollarAmountinFile = MyBase.Columns("Fcr_TotalDebitEntryDollarAmountinFile")
            Me.columnFcr_TotalCreditEntryDollarAmountinFile = MyBase.Columns("Fcr_TotalCreditEntryDollarAmountinFile")
            Me.columnFcr_Reserved = MyBase.Columns("Fcr_Reserved")
            Me.columnAdd1_RecordTypeCode = MyBase.Columns("Add1_RecordTypeCode")
            Me.columnAdd1_AddendaTypeCode = MyBase.Columns("Add1_AddendaTypeCode")
            Me.columnAdd1_TransactionTypeCode = MyBase.Columns("Add1_TransactionTypeCode")
            Me.columnAdd1_ForeignPaymentAmount = MyBase.Columns("Add1_ForeignPaymentAmount")
            Me.columnAdd1_ForeignTraceNumber = MyBase.Columns("Add1_ForeignTraceNumber")
            Me.columnAdd1_ReceivingCompanyNameIndividualName = MyBase.Columns("Add1_ReceivingCompanyNameIndividualName")
            Me.columnAdd1_Reserved = MyBase.Columns("Add1_Reserved")
            Me.columnAdd1_EntryDetailSequenceNumber = MyBase.Columns("Add1_EntryDetailSequenceNumber")
            Me.columnAdd2_RecordTypeCode = MyBase.Columns("Add2_RecordTypeCode")
            Me.columnAdd2_AddendaTypeCode = MyBase.Columns("Add2_AddendaTypeCode")
            Me.columnAdd2_OriginatorName = MyBase.Columns("Add2_OriginatorName")
            Me.columnAdd2_Reserved = MyBase.Columns("Add2_Reserved")
            Me.columnAdd2_OriginatorStreetAddress = MyBase.Columns("Add2_OriginatorStreetAddress")
            Me.columnAdd2_Reserved2 = MyBase.Columns("Add2_Reserved2")
            Me.columnAdd2_EntryDetailSequenceNumber = MyBase.Columns("Add2_EntryDetailSequenceNumber")
            Me.columnAdd3_RecordTypeCode = MyBase.Columns("Add3_RecordTypeCode")
            Me.columnAdd3_AddendaTypeCode = MyBase.Columns("Add3_AddendaTypeCode")
            Me.columnAdd3_OriginatorCityStateProvince = MyBase.Columns("Add3_OriginatorCityStateProvince")
            Me.columnAdd3_OriginatorCountryPostalCode = MyBase.Columns("Add3_OriginatorCountryPostalCode")
            Me.columnAdd3_Reserved = MyBase.Columns("Add3_Reserved")
            Me.columnAdd3_EntryDetailSequenceNumber = MyBase.Columns("Add3_EntryDetailSequenceNumber")
            Me.columnAdd4_RecordTypeCode = MyBase.Columns("Add4_RecordTypeCode")
            Me.columnAdd4_AddendaTypeCode = MyBase.Columns("Add4_AddendaTypeCode")
            Me.columnAdd4_OriginatingDFIName = MyBase.Columns("Add4_OriginatingDFIName")
            Me.columnAdd4_OriginatingDFIIdentificationNumberQualifier = MyBase.Columns("Add4_OriginatingDFIIdentificationNumberQualifier")
            Me.columnAdd4_OriginatingDFIIdentification = MyBase.Columns("Add4_OriginatingDFIIdentification")
            Me.columnAdd4_OriginatingDFIBranchCountryCode = MyBase.Columns("Add4_OriginatingDFIBranchCountryCode")
            Me.columnAdd4_Reserved = MyBase.Columns("Add4_Reserved")
            Me.columnAdd4_EntryDetailSequenceNumber = MyBase.Columns("Add4_EntryDetailSequenceNumber")
            Me.columnAdd5_RecordTypeCode = MyBase.Columns("Add5_RecordTypeCode")
            Me.columnAdd5_AddendaTypeCode = MyBase.Columns("Add5_AddendaTypeCode")
            Me.columnAdd5_ReceivingDFIName = MyBase.Columns("Add5_ReceivingDFIName")
            Me.columnAdd5_ReceivingDFIIdentificationNumberQualifier = MyBase.Columns("Add5_ReceivingDFIIdentificationNumberQualifier")
            Me.columnAdd5_ReceivingDFIIdentificationNumber = MyBase.Columns("Add5_ReceivingDFIIdentificationNumber")
            Me.columnAdd5_ReceivingDFIBranchCountryCode = MyBase.Columns("Add5_ReceivingDFIBranchCountryCode")
            Me.columnAdd5_Reserved = MyBase.Columns("Add5_Reserved")
            Me.columnAdd5_EntryDetailSequenceNumber = MyBase.Columns("Add5_EntryDetailSequenceNumber")
            Me.columnAdd6_RecordTypeCode = MyBase.Columns("Add6_RecordTypeCode")
            Me.columnAdd6_AddendaTypeCode = MyBase.Columns("Add6_AddendaTypeCode")
            Me.columnAdd6_ReceiverIdentificationNumber = MyBase.Columns("Add6_ReceiverIdentificationNumber")
            Me.columnAdd6_ReceiverStreetAddress = MyBase.Columns("Add6_ReceiverStreetAddress")
            Me.columnAdd6_Reserved = MyBase.Columns("Add6_Reserved")
            Me.columnAdd6_EntryDetailSequenceNumber = MyBase.Columns("Add6_EntryDetailSequenceNumber")
            Me.columnAdd7_RecordTypeCode = MyBase.Columns("Add7_RecordTypeCode")
            Me.columnAdd7_AddendaTypeCode = MyBase.Columns("Add7_AddendaTypeCode")
            Me.columnAdd7_ReceiverCityStateProvince = MyBase.Columns("Add7_ReceiverCityStateProvince")
            Me.columnAdd7_ReceiverCountryPostalCode = MyBase.Columns("Add7_ReceiverCountryPostalCode")
            Me.columnAdd7_Reserved = MyBase.Columns("Add7_Reserved")
            Me.columnAdd7_EntryDetailSequenceNumber = MyBase.Columns("Add7_EntryDetailSequenceNumber")
        End Sub
        
    End Class
    
End Class
