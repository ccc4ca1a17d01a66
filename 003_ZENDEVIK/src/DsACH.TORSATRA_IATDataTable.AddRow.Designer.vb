Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_IATRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add6_ReceiverStreetAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd6_ReceiverStreetAddress
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add6_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd6_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add6_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd6_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add7_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd7_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add7_AddendaTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd7_AddendaTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add7_ReceiverCityStateProvinceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd7_ReceiverCityStateProvince
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add7_ReceiverCountryPostalCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd7_ReceiverCountryPostalCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add7_ReservedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd7_Reserved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Add7_EntryDetailSequenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdd7_EntryDetailSequenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As TORSATRA_IATRow
            Get
                Return CType(Me.Rows(index),TORSATRA_IATRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddTORSATRA_IATRow(ByVal row As TORSATRA_IATRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTORSATRA_IATRow( _
                    ByVal TORSATRA_BANK_ACCOUNT_ID As String,  _
                    ByVal TORSATRA_CONTROL_NO As Integer,  _
                    ByVal TORSATRA_CREATED_DATE As Date,  _
                    ByVal TORSATRA_CREATED_BY As String,  _
                    ByVal TORSATRA_TOTAL_LINE_CHARS As Short,  _
                    ByVal TORSATRA_RECORD_TYPE As String,  _
                    ByVal All_RecordTypeCode As String,  _
                    ByVal Fhr_PriorityCode As String,  _
                    ByVal Fhr_ImmediateDestination As String,  _
                    ByVal Fhr_ImmediateOrigin As String,  _
                    ByVal Fhr_FileCreationDate As String,  _
                    ByVal Fhr_FileCreationTime As String,  _
                    ByVal Fhr_FileIDModifier As String,  _
                    ByVal Fhr_RecordSize As String,  _
                    ByVal Fhr_BlockingFactor As String,  _
                    ByVal Fhr_FormatCode As String,  _
                    ByVal Fhr_ImmediateDestinationName As String,  _
                    ByVal Fhr_ImmediateOriginName As String,  _
                    ByVal Fhr_ReferenceCode As String,  _
                    ByVal Bhr_ServiceClassCode As String,  _
                    ByVal Bhr_IatIndicator As String,  _
                    ByVal Bhr_ForeignExchangeIndicator As String,  _
                    ByVal Bhr_ForeignExchangeReferenceIndicator As String,  _
                    ByVal Bhr_ForeignExchangeReference As String,  _
                    ByVal Bhr_IsoDestinationCountryCode As String,  _
                    ByVal Bhr_OriginatorIdentification As String,  _
                    ByVal Bhr_StandardEntryClassCode As String,  _
                    ByVal Bhr_CompanyEntryDescription As String,  _
                    ByVal Bhr_IsoOriginatingCurrencyCode As String,  _
                    ByVal Bhr_IsoDestinationCurrencyCode As String,  _
                    ByVal Bhr_EffectiveEntryDate As String,  _
                    ByVal Bhr_SettlementDate As String,  _
                    ByVal Bhr_OriginatorStatusCode As String,  _
                    ByVal Bhr_OriginatingDFIIdentification As String,  _
                    ByVal Bhr_BatchNumber As String,  _
                    ByVal Edr_TransactionCode As String,  _
                    ByVal Edr_ReceivingDFIIdentification As String,  _
                    ByVal Edr_CheckDigit As String,  _
                    ByVal Edr_NumberofAddendaRecords As String,  _
                    ByVal Edr_Reserved As String,  _
                    ByVal Edr_Amount As String,  _
                    ByVal Edr_DFIAccountNumber As String,  _
                    ByVal Edr_Reserved2 As String,  _
                    ByVal Edr_GatewayOperatorOFACScreeningIndicator As String,  _
                    ByVal Edr_SecondaryOFACScreeningIndicator As String,  _
                    ByVal Edr_AddendaRecordIndicator As String,  _
                    ByVal Edr_TraceNumber As String,  _
                    ByVal Bcr_ServiceClassCode As String,  _
                    ByVal Bcr_EntryAddendaCount As String,  _
                    ByVal Bcr_EntryHash As String,  _
                    ByVal Bcr_TotalDebitEntryDollarAmount As String,  _
                    ByVal Bcr_TotalDCreditEntryDollarAmount As String,  _
                    ByVal Bcr_CompanyIdentification As String,  _
                    ByVal Bcr_MessageAuthenticationCode As String,  _
                    ByVal Bcr_Reserved As String,  _
                    ByVal Bcr_OriginatingDFIIdentification As String,  _
                    ByVal Bcr_BatchNumber As String,  _
                    ByVal Fcr_BatchCount As String,  _
                    ByVal Fcr_BlockCount As String,  _
                    ByVal Fcr_EntryAddendaCount As String,  _
                    ByVal Fcr_EntryHash As String,  _
                    ByVal Fcr_TotalDebitEntryDollarAmountinFile As String,  _
                    ByVal Fcr_TotalCreditEntryDollarAmountinFile As String,  _
                    ByVal Fcr_Reserved As String,  _
                    ByVal Add1_RecordTypeCode As String,  _
                    ByVal Add1_AddendaTypeCode As String,  _
                    ByVal Add1_TransactionTypeCode As String,  _
                    ByVal Add1_ForeignPaymentAmount As String,  _
                    ByVal Add1_ForeignTraceNumber As String,  _
                    ByVal Add1_ReceivingCompanyNameIndividualName As String,  _
                    ByVal Add1_Reserved As String,  _
                    ByVal Add1_EntryDetailSequenceNumber As String,  _
                    ByVal Add2_RecordTypeCode As String,  _
                    ByVal Add2_AddendaTypeCode As String,  _
                    ByVal Add2_OriginatorName As String,  _
                    ByVal Add2_Reserved As String,  _
                    ByVal Add2_OriginatorStreetAddress As String,  _
                    ByVal Add2_Reserved2 As String,  _
                    ByVal Add2_EntryDetailSequenceNumber As String,  _
                    ByVal Add3_RecordTypeCode As String,  _
                    ByVal Add3_AddendaTypeCode As String,  _
                    ByVal Add3_OriginatorCityStateProvince As String,  _
                    ByVal Add3_OriginatorCountryPostalCode As String,  _
                    ByVal Add3_Reserved As String,  _
                    ByVal Add3_EntryDetailSequenceNumber As String,  _
                    ByVal Add4_RecordTypeCode As String,  _
                    ByVal Add4_AddendaTypeCode As String,  _
                    ByVal Add4_OriginatingDFIName As String,  _
                    ByVal Add4_OriginatingDFIIdentificationNumberQualifier As String,  _
                    ByVal Add4_OriginatingDFIIdentification As String,  _
                    ByVal Add4_OriginatingDFIBranchCountryCode As String,  _
                    ByVal Add4_Reserved As String,  _
                    ByVal Add4_EntryDetailSequenceNumber As String,  _
                    ByVal Add5_RecordTypeCode As String,  _
                    ByVal Add5_AddendaTypeCode As String,  _
                    ByVal Add5_ReceivingDFIName As String,  _
                    ByVal Add5_ReceivingDFIIdentificationNumberQualifier As String,  _
                    ByVal Add5_ReceivingDFIIdentificationNumber As String,  _
                    ByVal Add5_ReceivingDFIBranchCountryCode As String,  _
                    ByVal Add5_Reserved As String,  _
                    ByVal Add5_EntryDetailSequenceNumber As String,  _
                    ByVal Add6_RecordTypeCode As String,  _
                    ByVal Add6_AddendaTypeCode As String,  _
                    ByVal Add6_ReceiverIdentificationNumber As String,  _
                    ByVal Add6_ReceiverStreetAddress As String,  _
                    ByVal Add6_Reserved As String,  _
                    ByVal Add6_EntryDetailSequenceNumber As String,  _
                    ByVal Add7_RecordTypeCode As String,  _
                    ByVal Add7_AddendaTypeCode As String,  _
                    ByVal Add7_ReceiverCityStateProvince As String,  _
                    ByVal Add7_ReceiverCountryPostalCode As String,  _
                    ByVal Add7_Reserved As String,  _
                    ByVal Add7_EntryDetailSequenceNumber As String) As TORSATRA_IATRow
            Dim rowTORSATRA_IATRow As TORSATRA_IATRow = CType(Me.NewRow,TORSATRA_IATRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, TORSATRA_BANK_ACCOUNT_ID, TORSATRA_CONTROL_NO, TORSATRA_CREATED_DATE, TORSATRA_CREATED_BY, TORSATRA_TOTAL_LINE_CHARS, TORSATRA_RECORD_TYPE, All_RecordTypeCode, Fhr_PriorityCode, Fhr_ImmediateDestination, Fhr_ImmediateOrigin, Fhr_FileCreationDate, Fhr_FileCreationTime, Fhr_FileIDModifier, Fhr_RecordSize, Fhr_BlockingFactor, Fhr_FormatCode, Fhr_ImmediateDestinationName, Fhr_ImmediateOriginName, Fhr_ReferenceCode, Bhr_ServiceClassCode, Bhr_IatIndicator, Bhr_ForeignExchangeIndicator, Bhr_ForeignExchangeReferenceIndicator, Bhr_ForeignExchangeReference, Bhr_IsoDestinationCountryCode, Bhr_OriginatorIdentification, Bhr_StandardEntryClassCode, Bhr_CompanyEntryDescription, Bhr_IsoOriginatingCurrencyCode, Bhr_IsoDestinationCurrencyCode, Bhr_EffectiveEntryDate, Bhr_SettlementDate, Bhr_OriginatorStatusCode, Bhr_OriginatingDFIIdentification, Bhr_BatchNumber, Edr_TransactionCode, Edr_ReceivingDFIIdentification, Edr_CheckDigit, Edr_NumberofAddendaRecords, Edr_Reserved, Edr_Amount, Edr_DFIAccountNumber, Edr_Reserved2, Edr_GatewayOperatorOFACScreeningIndicator, Edr_SecondaryOFACScreeningIndicator, Edr_AddendaRecordIndicator, Edr_TraceNumber, Bcr_ServiceClassCode, Bcr_EntryAddendaCount, Bcr_EntryHash, Bcr_TotalDebitEntryDollarAmount, Bcr_TotalDCreditEntryDollarAmount, Bcr_CompanyIdentification, Bcr_MessageAuthenticationCode, Bcr_Reserved, Bcr_OriginatingDFIIdentification, Bcr_BatchNumber, Fcr_BatchCount, Fcr_BlockCount, Fcr_EntryAddendaCount, Fcr_EntryHash, Fcr_TotalDebitEntryDollarAmountinFile, Fcr_TotalCreditEntryDollarAmountinFile, Fcr_Reserved, Add1_RecordTypeCode, Add1_AddendaTypeCode, Add1_TransactionTypeCode, Add1_ForeignPaymentAmount, Add1_ForeignTraceNumber, Add1_ReceivingCompanyNameIndividualName, Add1_Reserved, Add1_EntryDetailSequenceNumber, Add2_RecordTypeCode, Add2_AddendaTypeCode, Add2_OriginatorName, Add2_Reserved, Add2_OriginatorStreetAddress, Add2_Reserved2, Add2_EntryDetailSequenceNumber, Add3_RecordTypeCode, Add3_AddendaTypeCode, Add3_OriginatorCityStateProvince, Add3_OriginatorCountryPostalCode, Add3_Reserved, Add3_EntryDetailSequenceNumber, Add4_RecordTypeCode, Add4_AddendaTypeCode, Add4_OriginatingDFIName, Add4_OriginatingDFIIdentificationNumberQualifier, Add4_OriginatingDFIIdentification, Add4_OriginatingDFIBranchCountryCode, Add4_Reserved, Add4_EntryDetailSequenceNumber, Add5_RecordTypeCode, Add5_AddendaTypeCode, Add5_ReceivingDFIName, Add5_ReceivingDFIIdentificationNumberQualifier, Add5_ReceivingDFIIdentificationNumber, Add5_ReceivingDFIBranchCountryCode, Add5_Reserved, Add5_EntryDetailSequenceNumber, Add6_RecordTypeCode, Add6_AddendaTypeCode, Add6_ReceiverIdentificationNumber, Add6_ReceiverStreetAddress, Add6_Reserved, Add6_EntryDetailSequenceNumber, Add7_RecordTypeCode, Add7_AddendaTypeCode, Add7_ReceiverCityStateProvince, Add7_ReceiverCountryPostalCode, Add7_Reserved, Add7_EntryDetailSequenceNumber}
            rowTORSATRA_IATRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowTORSATRA_IATRow)
            Return rowTORSATRA_IATRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TORSATRA_IATDataTable = CType(MyBase.Clone,TORSATRA_IATDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TORSATRA_IATDataTable()
        End Function
        
    End Class
    
End Class
