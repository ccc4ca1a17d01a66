Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_ACHDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_ACHRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnTORSATRA_ROWID = MyBase.Columns("TORSATRA_ROWID")
            Me.columnTORSATRA_BANK_ACCOUNT_ID = MyBase.Columns("TORSATRA_BANK_ACCOUNT_ID")
            Me.columnTORSATRA_CONTROL_NO = MyBase.Columns("TORSATRA_CONTROL_NO")
            Me.columnTORSATRA_CREATED_DATE = MyBase.Columns("TORSATRA_CREATED_DATE")
            Me.columnTORSATRA_CREATED_BY = MyBase.Columns("TORSATRA_CREATED_BY")
            Me.columnTORSATRA_TOTAL_LINE_CHARS = MyBase.Columns("TORSATRA_TOTAL_LINE_CHARS")
            Me.columnTORSATRA_RECORD_TYPE = MyBase.Columns("TORSATRA_RECORD_TYPE")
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
            Me.columnBhr_CompanyName = MyBase.Columns("Bhr_CompanyName")
            Me.columnBhr_CompanyDiscretionaryData = MyBase.Columns("Bhr_CompanyDiscretionaryData")
            Me.columnBhr_CompanyIdentification = MyBase.Columns("Bhr_CompanyIdentification")
            Me.columnBhr_StandardEntryClassCode = MyBase.Columns("Bhr_StandardEntryClassCode")
            Me.columnBhr_CompanyEntryDescription = MyBase.Columns("Bhr_CompanyEntryDescription")
            Me.columnBhr_CompanyDescriptiveDate = MyBase.Columns("Bhr_CompanyDescriptiveDate")
            Me.columnBhr_EffectiveEntryDate = MyBase.Columns("Bhr_EffectiveEntryDate")
            Me.columnBhr_SettlementDate = MyBase.Columns("Bhr_SettlementDate")
            Me.columnBhr_OriginatorStatusCode = MyBase.Columns("Bhr_OriginatorStatusCode")
            Me.columnBhr_OriginatingDFIIdentification = MyBase.Columns("Bhr_OriginatingDFIIdentification")
            Me.columnBhr_BatchNumber = MyBase.Columns("Bhr_BatchNumber")
            Me.columnEdr_TransactionCode = MyBase.Columns("Edr_TransactionCode")
            Me.columnEdr_ReceivingDFIIdentification = MyBase.Columns("Edr_ReceivingDFIIdentification")
            Me.columnEdr_CheckDigit = MyBase.Columns("Edr_CheckDigit")
            Me.columnEdr_DFIAccountNumber = MyBase.Columns("Edr_DFIAccountNumber")
            Me.columnEdr_Amount = MyBase.Columns("Edr_Amount")
            Me.columnEdr_IdentificationNumber = MyBase.Columns("Edr_IdentificationNumber")
            Me.columnEdr_ReceivingCompanyName = MyBase.Columns("Edr_ReceivingCompanyName")
            Me.columnEdr_DiscretionaryData = MyBase.Columns("Edr_DiscretionaryData")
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
        End Sub
        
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
            Me.columnBhr_CompanyName = New Global.System.Data.DataColumn("Bhr_CompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_CompanyName)
            Me.columnBhr_CompanyDiscretionaryData = New Global.System.Data.DataColumn("Bhr_CompanyDiscretionaryData", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_CompanyDiscretionaryData)
            Me.columnBhr_CompanyIdentification = New Global.System.Data.DataColumn("Bhr_CompanyIdentification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_CompanyIdentification)
            Me.columnBhr_StandardEntryClassCode = New Global.System.Data.DataColumn("Bhr_StandardEntryClassCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_StandardEntryClassCode)
            Me.columnBhr_CompanyEntryDescription = New Global.System.Data.DataColumn("Bhr_CompanyEntryDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_CompanyEntryDescription)
            Me.columnBhr_CompanyDescriptiveDate = New Global.System.Data.DataColumn("Bhr_CompanyDescriptiveDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_CompanyDescriptiveDate)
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
            Me.columnEdr_DFIAccountNumber = New Global.System.Data.DataColumn("Edr_DFIAccountNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_DFIAccountNumber)
            Me.columnEdr_Amount = New Global.System.Data.DataColumn("Edr_Amount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Amount)
            Me.columnEdr_IdentificationNumber = New Global.System.Data.DataColumn("Edr_IdentificationNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_IdentificationNumber)
            Me.columnEdr_ReceivingCompanyName = New Global.System.Data.DataColumn("Edr_ReceivingCompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_ReceivingCompanyName)
            Me.columnEdr_DiscretionaryData = New Global.System.Data.DataColumn("Edr_DiscretionaryData", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_DiscretionaryData)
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
            Me.columnBhr_CompanyName.MaxLength = 16
            Me.columnBhr_CompanyDiscretionaryData.MaxLength = 20
            Me.columnBhr_CompanyIdentification.MaxLength = 10
            Me.columnBhr_StandardEntryClassCode.MaxLength = 3
            Me.columnBhr_CompanyEntryDescription.MaxLength = 10
            Me.columnBhr_CompanyDescriptiveDate.MaxLength = 6
            Me.columnBhr_EffectiveEntryDate.MaxLength = 6
            Me.columnBhr_SettlementDate.MaxLength = 3
            Me.columnBhr_OriginatorStatusCode.MaxLength = 1
            Me.columnBhr_OriginatingDFIIdentification.MaxLength = 8
            Me.columnBhr_BatchNumber.MaxLength = 7
            Me.columnEdr_TransactionCode.MaxLength = 2
            Me.columnEdr_ReceivingDFIIdentification.MaxLength = 8
            Me.columnEdr_CheckDigit.MaxLength = 1
            Me.columnEdr_DFIAccountNumber.MaxLength = 17
            Me.columnEdr_Amount.MaxLength = 10
            Me.columnEdr_IdentificationNumber.MaxLength = 15
            Me.columnEdr_ReceivingCompanyName.MaxLength = 22
            Me.columnEdr_DiscretionaryData.MaxLength = 2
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
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewTORSATRA_ACHRow() As TORSATRA_ACHRow
            Return CType(Me.NewRow,TORSATRA_ACHRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TORSATRA_ACHRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TORSATRA_ACHRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TORSATRA_ACHRowChangedEvent) Is Nothing) Then
                RaiseEvent TORSATRA_ACHRowChanged(Me, New TORSATRA_ACHRowChangeEvent(CType(e.Row,TORSATRA_ACHRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TORSATRA_ACHRowChangingEvent) Is Nothing) Then
                RaiseEvent TORSATRA_ACHRowChanging(Me, New TORSATRA_ACHRowChangeEvent(CType(e.Row,TORSATRA_ACHRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TORSATRA_ACHRowDeletedEvent) Is Nothing) Then
                RaiseEvent TORSATRA_ACHRowDeleted(Me, New TORSATRA_ACHRowChangeEvent(CType(e.Row,TORSATRA_ACHRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TORSATRA_ACHRowDeletingEvent) Is Nothing) Then
                RaiseEvent TORSATRA_ACHRowDeleting(Me, New TORSATRA_ACHRowChangeEvent(CType(e.Row,TORSATRA_ACHRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveTORSATRA_ACHRow(ByVal row As TORSATRA_ACHRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsACH = New DsACH()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "TORSATRA_ACHDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
End Class
