Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_WIRE_TRANSFER_MT103DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_WIRE_TRANSFER_MT103Row)
        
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
            Me.columnBlock_1_SendingFinancialInstitutionInformation = New Global.System.Data.DataColumn("Block_1_SendingFinancialInstitutionInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_1_SendingFinancialInstitutionInformation)
            Me.columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation = New Global.System.Data.DataColumn("Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation)
            Me.columnBlock_3_AdditionalTagInformation = New Global.System.Data.DataColumn("Block_3_AdditionalTagInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_3_AdditionalTagInformation)
            Me.columnBlock_4_Beginning = New Global.System.Data.DataColumn("Block_4_Beginning", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Beginning)
            Me.columnBlock_4_Tag_20 = New Global.System.Data.DataColumn("Block_4_Tag_20", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_20)
            Me.columnBlock_4_Tag_21F = New Global.System.Data.DataColumn("Block_4_Tag_21F", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_21F)
            Me.columnBlock_4_Tag_23E = New Global.System.Data.DataColumn("Block_4_Tag_23E", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_23E)
            Me.columnBlock_4_Tag_32A = New Global.System.Data.DataColumn("Block_4_Tag_32A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_32A)
            Me.columnBlock_4_Tag_36 = New Global.System.Data.DataColumn("Block_4_Tag_36", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_36)
            Me.columnBlock_4_Tag_50 = New Global.System.Data.DataColumn("Block_4_Tag_50", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_50)
            Me.columnBlock_4_Tag_52 = New Global.System.Data.DataColumn("Block_4_Tag_52", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_52)
            Me.columnBlock_4_Tag_53 = New Global.System.Data.DataColumn("Block_4_Tag_53", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_53)
            Me.columnBlock_4_Tag_56 = New Global.System.Data.DataColumn("Block_4_Tag_56", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_56)
            Me.columnBlock_4_Tag_57 = New Global.System.Data.DataColumn("Block_4_Tag_57", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_57)
            Me.columnBlock_4_Tag_59 = New Global.System.Data.DataColumn("Block_4_Tag_59", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_59)
            Me.columnBlock_4_Tag_70 = New Global.System.Data.DataColumn("Block_4_Tag_70", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_70)
            Me.columnBlock_4_Tag_71A = New Global.System.Data.DataColumn("Block_4_Tag_71A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_71A)
            Me.columnBlock_4_End = New Global.System.Data.DataColumn("Block_4_End", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_End)
            Me.columnTORSATRA_ROWID.AutoIncrement = true
            Me.columnTORSATRA_ROWID.AutoIncrementSeed = -1
            Me.columnTORSATRA_ROWID.AutoIncrementStep = -1
            Me.columnTORSATRA_ROWID.AllowDBNull = false
            Me.columnTORSATRA_ROWID.ReadOnly = true
            Me.columnTORSATRA_BANK_ACCOUNT_ID.AllowDBNull = false
            Me.columnTORSATRA_BANK_ACCOUNT_ID.MaxLength = 15
            Me.columnTORSATRA_CREATED_BY.MaxLength = 30
            Me.columnTORSATRA_RECORD_TYPE.MaxLength = 30
            Me.columnBlock_4_Tag_20.MaxLength = 16
            Me.columnBlock_4_Tag_21F.MaxLength = 16
            Me.columnBlock_4_Tag_23E.MaxLength = 32
            Me.columnBlock_4_Tag_36.MaxLength = 12
            Me.columnBlock_4_Tag_71A.MaxLength = 3
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewTORSATRA_WIRE_TRANSFER_MT103Row() As TORSATRA_WIRE_TRANSFER_MT103Row
            Return CType(Me.NewRow,TORSATRA_WIRE_TRANSFER_MT103Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TORSATRA_WIRE_TRANSFER_MT103Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TORSATRA_WIRE_TRANSFER_MT103Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowChangedEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowChanged(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row,TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowChangingEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowChanging(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row,TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowDeletedEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowDeleted(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row,TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowDeletingEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowDeleting(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row,TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveTORSATRA_WIRE_TRANSFER_MT103Row(ByVal row As TORSATRA_WIRE_TRANSFER_MT103Row)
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
            attribute2.FixedValue = "TORSATRA_WIRE_TRANSFER_MT103DataTable"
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class TORSATRA_EFT1464DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_EFT1464Row)
        
        Private columnTORSATRA_ROWID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_BANK_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CONTROL_NO As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_DATE As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_BY As Global.System.Data.DataColumn
        
        Private columnTORSATRA_TOTAL_LINE_CHARS As Global.System.Data.DataColumn
        
        Private columnTORSATRA_RECORD_TYPE As Global.System.Data.DataColumn
        
        Private columnAll_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnFhr_2_LogicalRecordCount As Global.System.Data.DataColumn
        
        Private columnFhr_3_OriginatorNumber As Global.System.Data.DataColumn
        
        Private columnFhr_4_FileCreationNumber As Global.System.Data.DataColumn
        
        Private columnFhr_5_FileCreationDate As Global.System.Data.DataColumn
        
        Private columnFhr_6_DestinationDataCenter As Global.System.Data.DataColumn
        
        Private columnFhr_7_Filler As Global.System.Data.DataColumn
        
        Private columnFhr_8_CurrencyIdentifier As Global.System.Data.DataColumn
        
        Private columnFhr_9_Filler2 As Global.System.Data.DataColumn
        
        Private columnFhr_10_VersionNumber As Global.System.Data.DataColumn
        
        Private columnFhr_11_SettlementAccountSeriesFiller As Global.System.Data.DataColumn
        
        Private columnDr_02_RecordCount As Global.System.Data.DataColumn
        
        Private columnDr_03_OriginatorControlData As Global.System.Data.DataColumn
        
        Private columnDr_04_TransactionType As Global.System.Data.DataColumn
        
        Private columnDr_05_Amount As Global.System.Data.DataColumn
        
        Private columnDr_06_DateFundsToBeAvailabe As Global.System.Data.DataColumn
        
        Private columnDr_07_SettlementInstitution_Branch_Transit As Global.System.Data.DataColumn
        
        Private columnDr_08_PayeeAccountNo As Global.System.Data.DataColumn
        
        Private columnDr_09_Filler1 As Global.System.Data.DataColumn
        
        Private columnDr_10_StoredTransactionType As Global.System.Data.DataColumn
        
        Private columnDr_11_OriginatorsShortName As Global.System.Data.DataColumn
        
        Private columnDr_12_PayeeName As Global.System.Data.DataColumn
        
        Private columnDr_13_OriginatorsLongName As Global.System.Data.DataColumn
        
        Private columnDr_14_OriginatorNumber As Global.System.Data.DataColumn
        
        Private columnDr_15_CrossReferenceNumber As Global.System.Data.DataColumn
        
        Private columnDr_16_Institution_Branch_Transit_ForReturns As Global.System.Data.DataColumn
        
        Private columnDr_17_AccountNoForReturns As Global.System.Data.DataColumn
        
        Private columnDr_18_OriginatorSundryInformation As Global.System.Data.DataColumn
        
        Private columnDr_19_Filler2 As Global.System.Data.DataColumn
        
        Private columnDr_20_SettlementAccountIndicator As Global.System.Data.DataColumn
        
        Private columnDr_21_InvalidFieldIndicator As Global.System.Data.DataColumn
        
        Private columnDr_22_Filler3 As Global.System.Data.DataColumn
        
        Private columnTr_2_LogicalRecordCount As Global.System.Data.DataColumn
        
        Private columnTr_3_OriginatorControlNumber As Global.System.Data.DataColumn
        
        Private columnTr_4_TotalValueDebitTransactions As Global.System.Data.DataColumn
        
        Private columnTr_5_TotalNumberDebitTransactions As Global.System.Data.DataColumn
        
        Private columnTr_6_TotalValueCreditTransactions As Global.System.Data.DataColumn
        
        Private columnTr_7_TotalNumberCreditTransactions As Global.System.Data.DataColumn
        
        Private columnTr_8_Filler As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TORSATRA_EFT1464"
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
        Public ReadOnly Property Fhr_2_LogicalRecordCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_2_LogicalRecordCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_3_OriginatorNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_3_OriginatorNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_4_FileCreationNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_4_FileCreationNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_5_FileCreationDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_5_FileCreationDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_6_DestinationDataCenterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_6_DestinationDataCenter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_7_FillerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_7_Filler
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_8_CurrencyIdentifierColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_8_CurrencyIdentifier
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_9_Filler2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_9_Filler2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_10_VersionNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_10_VersionNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_11_SettlementAccountSeriesFillerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_11_SettlementAccountSeriesFiller
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_02_RecordCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_02_RecordCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_03_OriginatorControlDataColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_03_OriginatorControlData
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_04_TransactionTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_04_TransactionType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_05_AmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_05_Amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_06_DateFundsToBeAvailabeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_06_DateFundsToBeAvailabe
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_07_SettlementInstitution_Branch_TransitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_07_SettlementInstitution_Branch_Transit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_08_PayeeAccountNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_08_PayeeAccountNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_09_Filler1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_09_Filler1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_10_StoredTransactionTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_10_StoredTransactionType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_11_OriginatorsShortNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_11_OriginatorsShortName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_12_PayeeNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_12_PayeeName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_13_OriginatorsLongNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_13_OriginatorsLongName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_14_OriginatorNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_14_OriginatorNumber
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT1464RowChanging As TORSATRA_EFT1464RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT1464RowChanged As TORSATRA_EFT1464RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT1464RowDeleting As TORSATRA_EFT1464RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT1464RowDeleted As TORSATRA_EFT1464RowChangeEventHandler
        
    End Class
    
End Class
