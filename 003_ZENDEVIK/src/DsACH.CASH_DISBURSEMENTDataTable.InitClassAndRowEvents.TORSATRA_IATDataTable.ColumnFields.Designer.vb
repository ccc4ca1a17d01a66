Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CASH_DISBURSEMENTDataTable
        Inherits Global.System.Data.TypedTableBase(Of CASH_DISBURSEMENTRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnBANK_ACCOUNT_ID = New Global.System.Data.DataColumn("BANK_ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANK_ACCOUNT_ID)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnCONTROL_NO = New Global.System.Data.DataColumn("CONTROL_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCONTROL_NO)
            Me.columnVENDOR_ID = New Global.System.Data.DataColumn("VENDOR_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVENDOR_ID)
            Me.columnPAYEE_NAME = New Global.System.Data.DataColumn("PAYEE_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYEE_NAME)
            Me.columnADDR_1 = New Global.System.Data.DataColumn("ADDR_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDR_1)
            Me.columnADDR_2 = New Global.System.Data.DataColumn("ADDR_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDR_2)
            Me.columnADDR_3 = New Global.System.Data.DataColumn("ADDR_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDR_3)
            Me.columnCITY = New Global.System.Data.DataColumn("CITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCITY)
            Me.columnSTATE = New Global.System.Data.DataColumn("STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATE)
            Me.columnZIPCODE = New Global.System.Data.DataColumn("ZIPCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnZIPCODE)
            Me.columnCOUNTRY = New Global.System.Data.DataColumn("COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTRY)
            Me.columnVEND_BANK_ACCT_ID = New Global.System.Data.DataColumn("VEND_BANK_ACCT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ACCT_ID)
            Me.columnCHECK_NO = New Global.System.Data.DataColumn("CHECK_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_NO)
            Me.columnAMOUNT = New Global.System.Data.DataColumn("AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAMOUNT)
            Me.columnCHECK_DATE = New Global.System.Data.DataColumn("CHECK_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_DATE)
            Me.columnPAYMENT_BATCH_NO = New Global.System.Data.DataColumn("PAYMENT_BATCH_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_BATCH_NO)
            Me.columnCHECK_CURRENCY_ID = New Global.System.Data.DataColumn("CHECK_CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_CURRENCY_ID)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnVEND_BANK_NAME = New Global.System.Data.DataColumn("VEND_BANK_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_NAME)
            Me.columnVEND_BANK_IBAN = New Global.System.Data.DataColumn("VEND_BANK_IBAN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_IBAN)
            Me.columnVEND_BANK_SWIFT = New Global.System.Data.DataColumn("VEND_BANK_SWIFT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_SWIFT)
            Me.columnVEND_BANK_ACC_NO = New Global.System.Data.DataColumn("VEND_BANK_ACC_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ACC_NO)
            Me.columnVEND_BANK_COUNTRY_ID = New Global.System.Data.DataColumn("VEND_BANK_COUNTRY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_COUNTRY_ID)
            Me.columnPAYEE_REF_CODE = New Global.System.Data.DataColumn("PAYEE_REF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYEE_REF_CODE)
            Me.columnPAYMENT_FILENAME = New Global.System.Data.DataColumn("PAYMENT_FILENAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_FILENAME)
            Me.columnVEND_PRIORITY = New Global.System.Data.DataColumn("VEND_PRIORITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_PRIORITY)
            Me.columnPAYMENT_METHOD = New Global.System.Data.DataColumn("PAYMENT_METHOD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_METHOD)
            Me.columnVendorStandardEntryClassCode = New Global.System.Data.DataColumn("VendorStandardEntryClassCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVendorStandardEntryClassCode)
            Me.columnMissingBankInfo = New Global.System.Data.DataColumn("MissingBankInfo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMissingBankInfo)
            Me.columnWasAlreadyInACHFile = New Global.System.Data.DataColumn("WasAlreadyInACHFile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWasAlreadyInACHFile)
            Me.columnIncludedInACHFile = New Global.System.Data.DataColumn("IncludedInACHFile", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIncludedInACHFile)
            Me.columnFlag = New Global.System.Data.DataColumn("Flag", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFlag)
            Me.columnBANK_ACCOUNT_ID.AllowDBNull = false
            Me.columnBANK_ACCOUNT_ID.MaxLength = 15
            Me.columnCURRENCY_ID.AllowDBNull = false
            Me.columnCURRENCY_ID.MaxLength = 15
            Me.columnCONTROL_NO.AllowDBNull = false
            Me.columnVENDOR_ID.MaxLength = 15
            Me.columnPAYEE_NAME.MaxLength = 50
            Me.columnVEND_BANK_ACCT_ID.ReadOnly = true
            Me.columnVEND_BANK_ACCT_ID.MaxLength = 15
            Me.columnAMOUNT.AllowDBNull = false
            Me.columnCHECK_DATE.AllowDBNull = false
            Me.columnCHECK_CURRENCY_ID.AllowDBNull = false
            Me.columnCHECK_CURRENCY_ID.MaxLength = 15
            Me.columnSTATUS.AllowDBNull = false
            Me.columnSTATUS.MaxLength = 1
            Me.columnVEND_BANK_NAME.MaxLength = 50
            Me.columnVEND_BANK_IBAN.MaxLength = 30
            Me.columnVEND_BANK_SWIFT.MaxLength = 30
            Me.columnVEND_BANK_ACC_NO.MaxLength = 30
            Me.columnVEND_BANK_COUNTRY_ID.MaxLength = 15
            Me.columnPAYMENT_FILENAME.MaxLength = 15
            Me.columnMissingBankInfo.DefaultValue = false
            Me.columnIncludedInACHFile.DefaultValue = false
            Me.columnFlag.DefaultValue = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewCASH_DISBURSEMENTRow() As CASH_DISBURSEMENTRow
            Return CType(Me.NewRow,CASH_DISBURSEMENTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CASH_DISBURSEMENTRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CASH_DISBURSEMENTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent CASH_DISBURSEMENTRowChanged(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent CASH_DISBURSEMENTRowChanging(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent CASH_DISBURSEMENTRowDeleted(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent CASH_DISBURSEMENTRowDeleting(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveCASH_DISBURSEMENTRow(ByVal row As CASH_DISBURSEMENTRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DsACH = New DsACH
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "CASH_DISBURSEMENTDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class TORSATRA_IATDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_IATRow)
        
        Private columnTORSATRA_ROWID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_BANK_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CONTROL_NO As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_DATE As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_BY As Global.System.Data.DataColumn
        
        Private columnTORSATRA_TOTAL_LINE_CHARS As Global.System.Data.DataColumn
        
        Private columnTORSATRA_RECORD_TYPE As Global.System.Data.DataColumn
        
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
        
        Private columnAdd6_ReceiverStreetAddress As Global.System.Data.DataColumn
        
        Private columnAdd6_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd6_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        Private columnAdd7_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd7_AddendaTypeCode As Global.System.Data.DataColumn
        
        Private columnAdd7_ReceiverCityStateProvince As Global.System.Data.DataColumn
        
        Private columnAdd7_ReceiverCountryPostalCode As Global.System.Data.DataColumn
        
        Private columnAdd7_Reserved As Global.System.Data.DataColumn
        
        Private columnAdd7_EntryDetailSequenceNumber As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TORSATRA_IAT"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_ROWIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_ROWID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_BANK_ACCOUNT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_BANK_ACCOUNT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_CONTROL_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_CONTROL_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_CREATED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_CREATED_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_CREATED_BYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_CREATED_BY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_TOTAL_LINE_CHARSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_TOTAL_LINE_CHARS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TORSATRA_RECORD_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_RECORD_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property All_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAll_RecordTypeCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_PriorityCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_PriorityCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_ImmediateDestinationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ImmediateDestination
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_ImmediateOriginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ImmediateOrigin
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_FileCreationDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FileCreationDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_FileCreationTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FileCreationTime
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_IATRowChanging As TORSATRA_IATRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_IATRowChanged As TORSATRA_IATRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_IATRowDeleting As TORSATRA_IATRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_IATRowDeleted As TORSATRA_IATRowChangeEventHandler
        
    End Class
    
End Class
