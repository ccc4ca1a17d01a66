Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_ACHDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_ACHRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_FileCreationTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FileCreationTime
            End Get
        End Property
        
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
        Public ReadOnly Property Bhr_CompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_CompanyName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_CompanyDiscretionaryDataColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_CompanyDiscretionaryData
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_CompanyIdentificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_CompanyIdentification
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
        Public ReadOnly Property Bhr_CompanyDescriptiveDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_CompanyDescriptiveDate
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
        Public ReadOnly Property Edr_DFIAccountNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_DFIAccountNumber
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
        Public ReadOnly Property Edr_IdentificationNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_IdentificationNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_ReceivingCompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_ReceivingCompanyName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_DiscretionaryDataColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_DiscretionaryData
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As TORSATRA_ACHRow
            Get
                Return CType(Me.Rows(index),TORSATRA_ACHRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddTORSATRA_ACHRow(ByVal row As TORSATRA_ACHRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTORSATRA_ACHRow( _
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
                    ByVal Bhr_CompanyName As String,  _
                    ByVal Bhr_CompanyDiscretionaryData As String,  _
                    ByVal Bhr_CompanyIdentification As String,  _
                    ByVal Bhr_StandardEntryClassCode As String,  _
                    ByVal Bhr_CompanyEntryDescription As String,  _
                    ByVal Bhr_CompanyDescriptiveDate As String,  _
                    ByVal Bhr_EffectiveEntryDate As String,  _
                    ByVal Bhr_SettlementDate As String,  _
                    ByVal Bhr_OriginatorStatusCode As String,  _
                    ByVal Bhr_OriginatingDFIIdentification As String,  _
                    ByVal Bhr_BatchNumber As String,  _
                    ByVal Edr_TransactionCode As String,  _
                    ByVal Edr_ReceivingDFIIdentification As String,  _
                    ByVal Edr_CheckDigit As String,  _
                    ByVal Edr_DFIAccountNumber As String,  _
                    ByVal Edr_Amount As String,  _
                    ByVal Edr_IdentificationNumber As String,  _
                    ByVal Edr_ReceivingCompanyName As String,  _
                    ByVal Edr_DiscretionaryData As String,  _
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
                    ByVal Fcr_Reserved As String) As TORSATRA_ACHRow
            Dim rowTORSATRA_ACHRow As TORSATRA_ACHRow = CType(Me.NewRow,TORSATRA_ACHRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, TORSATRA_BANK_ACCOUNT_ID, TORSATRA_CONTROL_NO, TORSATRA_CREATED_DATE, TORSATRA_CREATED_BY, TORSATRA_TOTAL_LINE_CHARS, TORSATRA_RECORD_TYPE, All_RecordTypeCode, Fhr_PriorityCode, Fhr_ImmediateDestination, Fhr_ImmediateOrigin, Fhr_FileCreationDate, Fhr_FileCreationTime, Fhr_FileIDModifier, Fhr_RecordSize, Fhr_BlockingFactor, Fhr_FormatCode, Fhr_ImmediateDestinationName, Fhr_ImmediateOriginName, Fhr_ReferenceCode, Bhr_ServiceClassCode, Bhr_CompanyName, Bhr_CompanyDiscretionaryData, Bhr_CompanyIdentification, Bhr_StandardEntryClassCode, Bhr_CompanyEntryDescription, Bhr_CompanyDescriptiveDate, Bhr_EffectiveEntryDate, Bhr_SettlementDate, Bhr_OriginatorStatusCode, Bhr_OriginatingDFIIdentification, Bhr_BatchNumber, Edr_TransactionCode, Edr_ReceivingDFIIdentification, Edr_CheckDigit, Edr_DFIAccountNumber, Edr_Amount, Edr_IdentificationNumber, Edr_ReceivingCompanyName, Edr_DiscretionaryData, Edr_AddendaRecordIndicator, Edr_TraceNumber, Bcr_ServiceClassCode, Bcr_EntryAddendaCount, Bcr_EntryHash, Bcr_TotalDebitEntryDollarAmount, Bcr_TotalDCreditEntryDollarAmount, Bcr_CompanyIdentification, Bcr_MessageAuthenticationCode, Bcr_Reserved, Bcr_OriginatingDFIIdentification, Bcr_BatchNumber, Fcr_BatchCount, Fcr_BlockCount, Fcr_EntryAddendaCount, Fcr_EntryHash, Fcr_TotalDebitEntryDollarAmountinFile, Fcr_TotalCreditEntryDollarAmountinFile, Fcr_Reserved}
            rowTORSATRA_ACHRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowTORSATRA_ACHRow)
            Return rowTORSATRA_ACHRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TORSATRA_ACHDataTable = CType(MyBase.Clone,TORSATRA_ACHDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TORSATRA_ACHDataTable()
        End Function
        
    End Class
    
End Class
