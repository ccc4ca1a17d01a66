Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_IATRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnTORSATRA_ROWID = New Global.System.Data.DataColumn("TORSATRA_ROWID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_ROWID)
            Me.columnTORSATRA_BANK_ACCOUNT_ID = New Global.System.Data.DataColumn("TORSATRA_BANK_ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_BANK_ACCOUNT_ID)
            Me.columnTORSATRA_CONTROL_NO = New Global.System.Data.DataColumn("TORSATRA_CONTROL_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CONTROL_NO)
            Me.columnTORSATRA_CREATED_DATE = New Global.System.Data.DataColumn("TORSATRA_CREATED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CREATED_DATE)
            Me.columnTORSATRA_CREATED_BY = New Global.System.Data.DataColumn("TORSATRA_CREATED_BY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CREATED_BY)
            Me.columnTORSATRA_TOTAL_LINE_CHARS = New Global.System.Data.DataColumn("TORSATRA_TOTAL_LINE_CHARS", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_TOTAL_LINE_CHARS)
            Me.columnTORSATRA_RECORD_TYPE = New Global.System.Data.DataColumn("TORSATRA_RECORD_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_RECORD_TYPE)
            Me.columnAll_RecordTypeCode = New Global.System.Data.DataColumn("All_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAll_RecordTypeCode)
            Me.columnFhr_PriorityCode = New Global.System.Data.DataColumn("Fhr_PriorityCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_PriorityCode)
            Me.columnFhr_ImmediateDestination = New Global.System.Data.DataColumn("Fhr_ImmediateDestination", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_ImmediateDestination)
            Me.columnFhr_ImmediateOrigin = New Global.System.Data.DataColumn("Fhr_ImmediateOrigin", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_ImmediateOrigin)
            Me.columnFhr_FileCreationDate = New Global.System.Data.DataColumn("Fhr_FileCreationDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_FileCreationDate)
            Me.columnFhr_FileCreationTime = New Global.System.Data.DataColumn("Fhr_FileCreationTime", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_FileCreationTime)
            Me.columnFhr_FileIDModifier = New Global.System.Data.DataColumn("Fhr_FileIDModifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_FileIDModifier)
            Me.columnFhr_RecordSize = New Global.System.Data.DataColumn("Fhr_RecordSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_RecordSize)
            Me.columnFhr_BlockingFactor = New Global.System.Data.DataColumn("Fhr_BlockingFactor", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_BlockingFactor)
            Me.columnFhr_FormatCode = New Global.System.Data.DataColumn("Fhr_FormatCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_FormatCode)
            Me.columnFhr_ImmediateDestinationName = New Global.System.Data.DataColumn("Fhr_ImmediateDestinationName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_ImmediateDestinationName)
            Me.columnFhr_ImmediateOriginName = New Global.System.Data.DataColumn("Fhr_ImmediateOriginName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_ImmediateOriginName)
            Me.columnFhr_ReferenceCode = New Global.System.Data.DataColumn("Fhr_ReferenceCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_ReferenceCode)
            Me.columnBhr_ServiceClassCode = New Global.System.Data.DataColumn("Bhr_ServiceClassCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_ServiceClassCode)
            Me.columnBhr_IatIndicator = New Global.System.Data.DataColumn("Bhr_IatIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_IatIndicator)
            Me.columnBhr_ForeignExchangeIndicator = New Global.System.Data.DataColumn("Bhr_ForeignExchangeIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_ForeignExchangeIndicator)
            Me.columnBhr_ForeignExchangeReferenceIndicator = New Global.System.Data.DataColumn("Bhr_ForeignExchangeReferenceIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_ForeignExchangeReferenceIndicator)
            Me.columnBhr_ForeignExchangeReference = New Global.System.Data.DataColumn("Bhr_ForeignExchangeReference", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_ForeignExchangeReference)
            Me.columnBhr_IsoDestinationCountryCode = New Global.System.Data.DataColumn("Bhr_IsoDestinationCountryCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_IsoDestinationCountryCode)
            Me.columnBhr_OriginatorIdentification = New Global.System.Data.DataColumn("Bhr_OriginatorIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_OriginatorIdentification)
            Me.columnBhr_StandardEntryClassCode = New Global.System.Data.DataColumn("Bhr_StandardEntryClassCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_StandardEntryClassCode)
            Me.columnBhr_CompanyEntryDescription = New Global.System.Data.DataColumn("Bhr_CompanyEntryDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_CompanyEntryDescription)
            Me.columnBhr_IsoOriginatingCurrencyCode = New Global.System.Data.DataColumn("Bhr_IsoOriginatingCurrencyCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_IsoOriginatingCurrencyCode)
            Me.columnBhr_IsoDestinationCurrencyCode = New Global.System.Data.DataColumn("Bhr_IsoDestinationCurrencyCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_IsoDestinationCurrencyCode)
            Me.columnBhr_EffectiveEntryDate = New Global.System.Data.DataColumn("Bhr_EffectiveEntryDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_EffectiveEntryDate)
            Me.columnBhr_SettlementDate = New Global.System.Data.DataColumn("Bhr_SettlementDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_SettlementDate)
            Me.columnBhr_OriginatorStatusCode = New Global.System.Data.DataColumn("Bhr_OriginatorStatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_OriginatorStatusCode)
            Me.columnBhr_OriginatingDFIIdentification = New Global.System.Data.DataColumn("Bhr_OriginatingDFIIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_OriginatingDFIIdentification)
            Me.columnBhr_BatchNumber = New Global.System.Data.DataColumn("Bhr_BatchNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_BatchNumber)
            Me.columnEdr_TransactionCode = New Global.System.Data.DataColumn("Edr_TransactionCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_TransactionCode)
            Me.columnEdr_ReceivingDFIIdentification = New Global.System.Data.DataColumn("Edr_ReceivingDFIIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_ReceivingDFIIdentification)
            Me.columnEdr_CheckDigit = New Global.System.Data.DataColumn("Edr_CheckDigit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_CheckDigit)
            Me.columnEdr_NumberofAddendaRecords = New Global.System.Data.DataColumn("Edr_NumberofAddendaRecords", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_NumberofAddendaRecords)
            Me.columnEdr_Reserved = New Global.System.Data.DataColumn("Edr_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Reserved)
            Me.columnEdr_Amount = New Global.System.Data.DataColumn("Edr_Amount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Amount)
            Me.columnEdr_DFIAccountNumber = New Global.System.Data.DataColumn("Edr_DFIAccountNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_DFIAccountNumber)
            Me.columnEdr_Reserved2 = New Global.System.Data.DataColumn("Edr_Reserved2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Reserved2)
            Me.columnEdr_GatewayOperatorOFACScreeningIndicator = New Global.System.Data.DataColumn("Edr_GatewayOperatorOFACScreeningIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_GatewayOperatorOFACScreeningIndicator)
            Me.columnEdr_SecondaryOFACScreeningIndicator = New Global.System.Data.DataColumn("Edr_SecondaryOFACScreeningIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_SecondaryOFACScreeningIndicator)
            Me.columnEdr_AddendaRecordIndicator = New Global.System.Data.DataColumn("Edr_AddendaRecordIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_AddendaRecordIndicator)
            Me.columnEdr_TraceNumber = New Global.System.Data.DataColumn("Edr_TraceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_TraceNumber)
            Me.columnBcr_ServiceClassCode = New Global.System.Data.DataColumn("Bcr_ServiceClassCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_ServiceClassCode)
            Me.columnBcr_EntryAddendaCount = New Global.System.Data.DataColumn("Bcr_EntryAddendaCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_EntryAddendaCount)
            Me.columnBcr_EntryHash = New Global.System.Data.DataColumn("Bcr_EntryHash", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_EntryHash)
            Me.columnBcr_TotalDebitEntryDollarAmount = New Global.System.Data.DataColumn("Bcr_TotalDebitEntryDollarAmount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_TotalDebitEntryDollarAmount)
            Me.columnBcr_TotalDCreditEntryDollarAmount = New Global.System.Data.DataColumn("Bcr_TotalDCreditEntryDollarAmount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_TotalDCreditEntryDollarAmount)
            Me.columnBcr_CompanyIdentification = New Global.System.Data.DataColumn("Bcr_CompanyIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_CompanyIdentification)
            Me.columnBcr_MessageAuthenticationCode = New Global.System.Data.DataColumn("Bcr_MessageAuthenticationCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_MessageAuthenticationCode)
            Me.columnBcr_Reserved = New Global.System.Data.DataColumn("Bcr_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_Reserved)
            Me.columnBcr_OriginatingDFIIdentification = New Global.System.Data.DataColumn("Bcr_OriginatingDFIIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_OriginatingDFIIdentification)
            Me.columnBcr_BatchNumber = New Global.System.Data.DataColumn("Bcr_BatchNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_BatchNumber)
            Me.columnFcr_BatchCount = New Global.System.Data.DataColumn("Fcr_BatchCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_BatchCount)
            Me.columnFcr_BlockCount = New Global.System.Data.DataColumn("Fcr_BlockCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_BlockCount)
            Me.columnFcr_EntryAddendaCount = New Global.System.Data.DataColumn("Fcr_EntryAddendaCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_EntryAddendaCount)
            Me.columnFcr_EntryHash = New Global.System.Data.DataColumn("Fcr_EntryHash", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_EntryHash)
            Me.columnFcr_TotalDebitEntryDollarAmountinFile = New Global.System.Data.DataColumn("Fcr_TotalDebitEntryDollarAmountinFile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_TotalDebitEntryDollarAmountinFile)
            Me.columnFcr_TotalCreditEntryDollarAmountinFile = New Global.System.Data.DataColumn("Fcr_TotalCreditEntryDollarAmountinFile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_TotalCreditEntryDollarAmountinFile)
            Me.columnFcr_Reserved = New Global.System.Data.DataColumn("Fcr_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_Reserved)
            Me.columnAdd1_RecordTypeCode = New Global.System.Data.DataColumn("Add1_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_RecordTypeCode)
            Me.columnAdd1_AddendaTypeCode = New Global.System.Data.DataColumn("Add1_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_AddendaTypeCode)
            Me.columnAdd1_TransactionTypeCode = New Global.System.Data.DataColumn("Add1_TransactionTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_TransactionTypeCode)
            Me.columnAdd1_ForeignPaymentAmount = New Global.System.Data.DataColumn("Add1_ForeignPaymentAmount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_ForeignPaymentAmount)
            Me.columnAdd1_ForeignTraceNumber = New Global.System.Data.DataColumn("Add1_ForeignTraceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_ForeignTraceNumber)
            Me.columnAdd1_ReceivingCompanyNameIndividualName = New Global.System.Data.DataColumn("Add1_ReceivingCompanyNameIndividualName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_ReceivingCompanyNameIndividualName)
            Me.columnAdd1_Reserved = New Global.System.Data.DataColumn("Add1_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_Reserved)
            Me.columnAdd1_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add1_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd1_EntryDetailSequenceNumber)
            Me.columnAdd2_RecordTypeCode = New Global.System.Data.DataColumn("Add2_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_RecordTypeCode)
            Me.columnAdd2_AddendaTypeCode = New Global.System.Data.DataColumn("Add2_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_AddendaTypeCode)
            Me.columnAdd2_OriginatorName = New Global.System.Data.DataColumn("Add2_OriginatorName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_OriginatorName)
            Me.columnAdd2_Reserved = New Global.System.Data.DataColumn("Add2_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_Reserved)
            Me.columnAdd2_OriginatorStreetAddress = New Global.System.Data.DataColumn("Add2_OriginatorStreetAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_OriginatorStreetAddress)
            Me.columnAdd2_Reserved2 = New Global.System.Data.DataColumn("Add2_Reserved2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_Reserved2)
            Me.columnAdd2_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add2_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd2_EntryDetailSequenceNumber)
            Me.columnAdd3_RecordTypeCode = New Global.System.Data.DataColumn("Add3_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd3_RecordTypeCode)
            Me.columnAdd3_AddendaTypeCode = New Global.System.Data.DataColumn("Add3_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd3_AddendaTypeCode)
            Me.columnAdd3_OriginatorCityStateProvince = New Global.System.Data.DataColumn("Add3_OriginatorCityStateProvince", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd3_OriginatorCityStateProvince)
            Me.columnAdd3_OriginatorCountryPostalCode = New Global.System.Data.DataColumn("Add3_OriginatorCountryPostalCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd3_OriginatorCountryPostalCode)
            Me.columnAdd3_Reserved = New Global.System.Data.DataColumn("Add3_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd3_Reserved)
            Me.columnAdd3_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add3_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd3_EntryDetailSequenceNumber)
            Me.columnAdd4_RecordTypeCode = New Global.System.Data.DataColumn("Add4_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_RecordTypeCode)
            Me.columnAdd4_AddendaTypeCode = New Global.System.Data.DataColumn("Add4_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_AddendaTypeCode)
            Me.columnAdd4_OriginatingDFIName = New Global.System.Data.DataColumn("Add4_OriginatingDFIName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_OriginatingDFIName)
            Me.columnAdd4_OriginatingDFIIdentificationNumberQualifier = New Global.System.Data.DataColumn("Add4_OriginatingDFIIdentificationNumberQualifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_OriginatingDFIIdentificationNumberQualifier)
            Me.columnAdd4_OriginatingDFIIdentification = New Global.System.Data.DataColumn("Add4_OriginatingDFIIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_OriginatingDFIIdentification)
            Me.columnAdd4_OriginatingDFIBranchCountryCode = New Global.System.Data.DataColumn("Add4_OriginatingDFIBranchCountryCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_OriginatingDFIBranchCountryCode)
            Me.columnAdd4_Reserved = New Global.System.Data.DataColumn("Add4_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_Reserved)
            Me.columnAdd4_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add4_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd4_EntryDetailSequenceNumber)
            Me.columnAdd5_RecordTypeCode = New Global.System.Data.DataColumn("Add5_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_RecordTypeCode)
            Me.columnAdd5_AddendaTypeCode = New Global.System.Data.DataColumn("Add5_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_AddendaTypeCode)
            Me.columnAdd5_ReceivingDFIName = New Global.System.Data.DataColumn("Add5_ReceivingDFIName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_ReceivingDFIName)
            Me.columnAdd5_ReceivingDFIIdentificationNumberQualifier = New Global.System.Data.DataColumn("Add5_ReceivingDFIIdentificationNumberQualifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_ReceivingDFIIdentificationNumberQualifier)
            Me.columnAdd5_ReceivingDFIIdentificationNumber = New Global.System.Data.DataColumn("Add5_ReceivingDFIIdentificationNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_ReceivingDFIIdentificationNumber)
            Me.columnAdd5_ReceivingDFIBranchCountryCode = New Global.System.Data.DataColumn("Add5_ReceivingDFIBranchCountryCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_ReceivingDFIBranchCountryCode)
            Me.columnAdd5_Reserved = New Global.System.Data.DataColumn("Add5_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_Reserved)
            Me.columnAdd5_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add5_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd5_EntryDetailSequenceNumber)
            Me.columnAdd6_RecordTypeCode = New Global.System.Data.DataColumn("Add6_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd6_RecordTypeCode)
            Me.columnAdd6_AddendaTypeCode = New Global.System.Data.DataColumn("Add6_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd6_AddendaTypeCode)
            Me.columnAdd6_ReceiverIdentificationNumber = New Global.System.Data.DataColumn("Add6_ReceiverIdentificationNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd6_ReceiverIdentificationNumber)
            Me.columnAdd6_ReceiverStreetAddress = New Global.System.Data.DataColumn("Add6_ReceiverStreetAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd6_ReceiverStreetAddress)
            Me.columnAdd6_Reserved = New Global.System.Data.DataColumn("Add6_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd6_Reserved)
            Me.columnAdd6_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add6_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd6_EntryDetailSequenceNumber)
            Me.columnAdd7_RecordTypeCode = New Global.System.Data.DataColumn("Add7_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd7_RecordTypeCode)
            Me.columnAdd7_AddendaTypeCode = New Global.System.Data.DataColumn("Add7_AddendaTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd7_AddendaTypeCode)
            Me.columnAdd7_ReceiverCityStateProvince = New Global.System.Data.DataColumn("Add7_ReceiverCityStateProvince", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd7_ReceiverCityStateProvince)
            Me.columnAdd7_ReceiverCountryPostalCode = New Global.System.Data.DataColumn("Add7_ReceiverCountryPostalCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd7_ReceiverCountryPostalCode)
            Me.columnAdd7_Reserved = New Global.System.Data.DataColumn("Add7_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd7_Reserved)
            Me.columnAdd7_EntryDetailSequenceNumber = New Global.System.Data.DataColumn("Add7_EntryDetailSequenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAdd7_EntryDetailSequenceNumber)
            Me.columnTORSATRA_ROWID.AutoIncrement = true
            Me.columnTORSATRA_ROWID.AutoIncrementSeed = -1
            Me.columnTORSATRA_ROWID.AutoIncrementStep = -1
            Me.columnTORSATRA_ROWID.AllowDBNull = false
            Me.columnTORSATRA_ROWID.ReadOnly = true
            Me.columnTORSATRA_BANK_ACCOUNT_ID.AllowDBNull = false
            Me.columnTORSATRA_BANK_ACCOUNT_ID.MaxLength = 15
            Me.columnTORSATRA_CREATED_BY.MaxLength = 30
            Me.columnTORSATRA_RECORD_TYPE.MaxLength = 30
            Me.columnAll_RecordTypeCode.MaxLength = 1
            Me.columnFhr_PriorityCode.MaxLength = 2
            Me.columnFhr_ImmediateDestination.MaxLength = 10
            Me.columnFhr_ImmediateOrigin.MaxLength = 10
            Me.columnFhr_FileCreationDate.MaxLength = 6
            Me.columnFhr_FileCreationTime.MaxLength = 4
            Me.columnFhr_FileIDModifier.MaxLength = 1
            Me.columnFhr_RecordSize.MaxLength = 3
            Me.columnFhr_BlockingFactor.MaxLength = 2
            Me.columnFhr_FormatCode.MaxLength = 1
            Me.columnFhr_ImmediateDestinationName.MaxLength = 23
            Me.columnFhr_ImmediateOriginName.MaxLength = 23
            Me.columnFhr_ReferenceCode.MaxLength = 8
            Me.columnBhr_ServiceClassCode.MaxLength = 3
            Me.columnBhr_IatIndicator.MaxLength = 16
            Me.columnBhr_ForeignExchangeIndicator.MaxLength = 2
            Me.columnBhr_ForeignExchangeReferenceIndicator.MaxLength = 1
            Me.columnBhr_ForeignExchangeReference.MaxLength = 15
            Me.columnBhr_IsoDestinationCountryCode.MaxLength = 2
            Me.columnBhr_OriginatorIdentification.MaxLength = 10
            Me.columnBhr_StandardEntryClassCode.MaxLength = 3
            Me.columnBhr_CompanyEntryDescription.MaxLength = 10
            Me.columnBhr_IsoOriginatingCurrencyCode.MaxLength = 3
            Me.columnBhr_IsoDestinationCurrencyCode.MaxLength = 3
            Me.columnBhr_EffectiveEntryDate.MaxLength = 6
            Me.columnBhr_SettlementDate.MaxLength = 3
            Me.columnBhr_OriginatorStatusCode.MaxLength = 1
            Me.columnBhr_OriginatingDFIIdentification.MaxLength = 8
            Me.columnBhr_BatchNumber.MaxLength = 7
            Me.columnEdr_TransactionCode.MaxLength = 2
            Me.columnEdr_ReceivingDFIIdentification.MaxLength = 8
            Me.columnEdr_CheckDigit.MaxLength = 1
            Me.columnEdr_NumberofAddendaRecords.MaxLength = 4
            Me.columnEdr_Reserved.MaxLength = 13
            Me.columnEdr_Amount.MaxLength = 10
            Me.columnEdr_DFIAccountNumber.MaxLength = 17
            Me.columnEdr_Reserved2.MaxLength = 20
            Me.columnEdr_GatewayOperatorOFACScreeningIndicator.MaxLength = 1
            Me.columnEdr_SecondaryOFACScreeningIndicator.MaxLength = 1
            Me.columnEdr_AddendaRecordIndicator.MaxLength = 1
            Me.columnEdr_TraceNumber.MaxLength = 15
            Me.columnBcr_ServiceClassCode.MaxLength = 3
            Me.columnBcr_EntryAddendaCount.MaxLength = 6
            Me.columnBcr_EntryHash.MaxLength = 10
            Me.columnBcr_TotalDebitEntryDollarAmount.MaxLength = 12
            Me.columnBcr_TotalDCreditEntryDollarAmount.MaxLength = 12
            Me.columnBcr_CompanyIdentification.MaxLength = 10
            Me.columnBcr_MessageAuthenticationCode.MaxLength = 19
            Me.columnBcr_Reserved.MaxLength = 6
            Me.columnBcr_OriginatingDFIIdentification.MaxLength = 8
            Me.columnBcr_BatchNumber.MaxLength = 7
            Me.columnFcr_BatchCount.MaxLength = 6
            Me.columnFcr_BlockCount.MaxLength = 6
            Me.columnFcr_EntryAddendaCount.MaxLength = 8
            Me.columnFcr_EntryHash.MaxLength = 10
            Me.columnFcr_TotalDebitEntryDollarAmountinFile.MaxLength = 12
            Me.columnFcr_TotalCreditEntryDollarAmountinFile.MaxLength = 12
            Me.columnFcr_Reserved.MaxLength = 39
            Me.columnAdd1_RecordTypeCode.MaxLength = 1
            Me.columnAdd1_AddendaTypeCode.MaxLength = 2
            Me.columnAdd1_TransactionTypeCode.MaxLength = 3
            Me.columnAdd1_ForeignPaymentAmount.MaxLength = 18
            Me.columnAdd1_ForeignTraceNumber.MaxLength = 22
            Me.columnAdd1_ReceivingCompanyNameIndividualName.MaxLength = 22
            Me.columnAdd1_Reserved.MaxLength = 19
            Me.columnAdd1_EntryDetailSequenceNumber.MaxLength = 7
            Me.columnAdd2_RecordTypeCode.MaxLength = 1
            Me.columnAdd2_AddendaTypeCode.MaxLength = 2
            Me.columnAdd2_OriginatorName.MaxLength = 16
            Me.columnAdd2_Reserved.MaxLength = 19
            Me.columnAdd2_OriginatorStreetAddress.MaxLength = 35
            Me.columnAdd2_Reserved2.MaxLength = 14
            Me.columnAdd2_EntryDetailSequenceNumber.MaxLength = 7
            Me.columnAdd3_RecordTypeCode.MaxLength = 1
            Me.columnAdd3_AddendaTypeCode.MaxLength = 2
            Me.columnAdd3_OriginatorCityStateProvince.MaxLength = 35
            Me.columnAdd3_OriginatorCountryPostalCode.MaxLength = 35
            Me.columnAdd3_Reserved.MaxLength = 14
            Me.columnAdd3_EntryDetailSequenceNumber.MaxLength = 7
            Me.columnAdd4_RecordTypeCode.MaxLength = 1
            Me.columnAdd4_AddendaTypeCode.MaxLength = 2
            Me.columnAdd4_OriginatingDFIName.MaxLength = 35
            Me.columnAdd4_OriginatingDFIIdentificationNumberQualifier.MaxLength = 2
            Me.columnAdd4_OriginatingDFIIdentification.MaxLength = 34
            Me.columnAdd4_OriginatingDFIBranchCountryCode.MaxLength = 3
            Me.columnAdd4_Reserved.MaxLength = 10
            Me.columnAdd4_EntryDetailSequenceNumber.MaxLength = 7
            Me.columnAdd5_RecordTypeCode.MaxLength = 1
            Me.columnAdd5_AddendaTypeCode.MaxLength = 2
            Me.columnAdd5_ReceivingDFIName.MaxLength = 35
            Me.columnAdd5_ReceivingDFIIdentificationNumberQualifier.MaxLength = 2
            Me.columnAdd5_ReceivingDFIIdentificationNumber.MaxLength = 34
            Me.columnAdd5_ReceivingDFIBranchCountryCode.MaxLength = 3
            Me.columnAdd5_Reserved.MaxLength = 10
            Me.columnAdd5_EntryDetailSequenceNumber.MaxLength = 7
            Me.columnAdd6_RecordTypeCode.MaxLength = 1
            Me.columnAdd6_AddendaTypeCode.MaxLength = 2
            Me.columnAdd6_ReceiverIdentificationNumber.MaxLength = 15
            Me.columnAdd6_ReceiverStreetAddress.MaxLength = 35
            Me.columnAdd6_Reserved.MaxLength = 34
            Me.columnAdd6_EntryDetailSequenceNumber.MaxLength = 7
            Me.columnAdd7_RecordTypeCode.MaxLength = 1
            Me.columnAdd7_AddendaTypeCode.MaxLength = 2
            Me.columnAdd7_ReceiverCityStateProvince.MaxLength = 35
            Me.columnAdd7_ReceiverCountryPostalCode.MaxLength = 35
            Me.columnAdd7_Reserved.MaxLength = 14
            Me.columnAdd7_EntryDetailSequenceNumber.MaxLength = 7
        End Sub
        
    End Class
    
End Class
