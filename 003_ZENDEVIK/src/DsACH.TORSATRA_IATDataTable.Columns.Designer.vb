Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_IATRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_FileIDModifierColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FileIDModifier
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_RecordSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_RecordSize
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_BlockingFactorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_BlockingFactor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_FormatCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FormatCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_ImmediateDestinationNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ImmediateDestinationName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_ImmediateOriginNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ImmediateOriginName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_ReferenceCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ReferenceCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_ServiceClassCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_ServiceClassCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_IatIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_IatIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_ForeignExchangeIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_ForeignExchangeIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_ForeignExchangeReferenceIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_ForeignExchangeReferenceIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_ForeignExchangeReferenceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_ForeignExchangeReference
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_IsoDestinationCountryCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_IsoDestinationCountryCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_OriginatorIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_OriginatorIdentification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_StandardEntryClassCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_StandardEntryClassCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_CompanyEntryDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_CompanyEntryDescription
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_IsoOriginatingCurrencyCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_IsoOriginatingCurrencyCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_IsoDestinationCurrencyCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_IsoDestinationCurrencyCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_EffectiveEntryDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_EffectiveEntryDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_SettlementDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_SettlementDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_OriginatorStatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_OriginatorStatusCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_OriginatingDFIIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_OriginatingDFIIdentification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_BatchNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_BatchNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_TransactionCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_TransactionCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_ReceivingDFIIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_ReceivingDFIIdentification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_CheckDigitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_CheckDigit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_NumberofAddendaRecordsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_NumberofAddendaRecords
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_AmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_Amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_DFIAccountNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_DFIAccountNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_Reserved2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_Reserved2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_GatewayOperatorOFACScreeningIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_GatewayOperatorOFACScreeningIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_SecondaryOFACScreeningIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_SecondaryOFACScreeningIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_AddendaRecordIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_AddendaRecordIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_TraceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_TraceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_ServiceClassCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_ServiceClassCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_EntryAddendaCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_EntryAddendaCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_EntryHashColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_EntryHash
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_TotalDebitEntryDollarAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_TotalDebitEntryDollarAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_TotalDCreditEntryDollarAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_TotalDCreditEntryDollarAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_CompanyIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_CompanyIdentification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_MessageAuthenticationCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_MessageAuthenticationCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_OriginatingDFIIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_OriginatingDFIIdentification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_BatchNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_BatchNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_BatchCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_BatchCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_BlockCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_BlockCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_EntryAddendaCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_EntryAddendaCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_EntryHashColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_EntryHash
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_TotalDebitEntryDollarAmountinFileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_TotalDebitEntryDollarAmountinFile
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_TotalCreditEntryDollarAmountinFileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_TotalCreditEntryDollarAmountinFile
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_TransactionTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_TransactionTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_ForeignPaymentAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_ForeignPaymentAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_ForeignTraceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_ForeignTraceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_ReceivingCompanyNameIndividualNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_ReceivingCompanyNameIndividualName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add1_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd1_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_OriginatorNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_OriginatorName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_OriginatorStreetAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_OriginatorStreetAddress
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_Reserved2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_Reserved2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add2_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd2_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add3_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd3_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add3_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd3_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add3_OriginatorCityStateProvinceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd3_OriginatorCityStateProvince
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add3_OriginatorCountryPostalCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd3_OriginatorCountryPostalCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add3_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd3_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add3_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd3_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_OriginatingDFINameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_OriginatingDFIName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_OriginatingDFIIdentificationNumberQualifierColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_OriginatingDFIIdentificationNumberQualifier
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_OriginatingDFIIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_OriginatingDFIIdentification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_OriginatingDFIBranchCountryCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_OriginatingDFIBranchCountryCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add4_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd4_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_ReceivingDFINameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_ReceivingDFIName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_ReceivingDFIIdentificationNumberQualifierColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_ReceivingDFIIdentificationNumberQualifier
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_ReceivingDFIIdentificationNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_ReceivingDFIIdentificationNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_ReceivingDFIBranchCountryCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_ReceivingDFIBranchCountryCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add5_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd5_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add6_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd6_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add6_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd6_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add6_ReceiverIdentificationNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd6_ReceiverIdentificationNumber
            End Get
        End Property
        
    End Class
    
End Class
