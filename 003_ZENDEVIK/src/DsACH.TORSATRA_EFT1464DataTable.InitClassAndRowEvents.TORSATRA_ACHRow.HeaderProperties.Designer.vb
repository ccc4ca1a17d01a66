Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_EFT1464DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_EFT1464Row)
        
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
            Me.columnFhr_2_LogicalRecordCount = New Global.System.Data.DataColumn("Fhr_2_LogicalRecordCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_2_LogicalRecordCount)
            Me.columnFhr_3_OriginatorNumber = New Global.System.Data.DataColumn("Fhr_3_OriginatorNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_3_OriginatorNumber)
            Me.columnFhr_4_FileCreationNumber = New Global.System.Data.DataColumn("Fhr_4_FileCreationNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_4_FileCreationNumber)
            Me.columnFhr_5_FileCreationDate = New Global.System.Data.DataColumn("Fhr_5_FileCreationDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_5_FileCreationDate)
            Me.columnFhr_6_DestinationDataCenter = New Global.System.Data.DataColumn("Fhr_6_DestinationDataCenter", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_6_DestinationDataCenter)
            Me.columnFhr_7_Filler = New Global.System.Data.DataColumn("Fhr_7_Filler", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_7_Filler)
            Me.columnFhr_8_CurrencyIdentifier = New Global.System.Data.DataColumn("Fhr_8_CurrencyIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_8_CurrencyIdentifier)
            Me.columnFhr_9_Filler2 = New Global.System.Data.DataColumn("Fhr_9_Filler2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_9_Filler2)
            Me.columnFhr_10_VersionNumber = New Global.System.Data.DataColumn("Fhr_10_VersionNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_10_VersionNumber)
            Me.columnFhr_11_SettlementAccountSeriesFiller = New Global.System.Data.DataColumn("Fhr_11_SettlementAccountSeriesFiller", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_11_SettlementAccountSeriesFiller)
            Me.columnDr_02_RecordCount = New Global.System.Data.DataColumn("Dr_02_RecordCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_02_RecordCount)
            Me.columnDr_03_OriginatorControlData = New Global.System.Data.DataColumn("Dr_03_OriginatorControlData", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_03_OriginatorControlData)
            Me.columnDr_04_TransactionType = New Global.System.Data.DataColumn("Dr_04_TransactionType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_04_TransactionType)
            Me.columnDr_05_Amount = New Global.System.Data.DataColumn("Dr_05_Amount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_05_Amount)
            Me.columnDr_06_DateFundsToBeAvailabe = New Global.System.Data.DataColumn("Dr_06_DateFundsToBeAvailabe", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_06_DateFundsToBeAvailabe)
            Me.columnDr_07_SettlementInstitution_Branch_Transit = New Global.System.Data.DataColumn("Dr_07_SettlementInstitution_Branch_Transit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_07_SettlementInstitution_Branch_Transit)
            Me.columnDr_08_PayeeAccountNo = New Global.System.Data.DataColumn("Dr_08_PayeeAccountNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_08_PayeeAccountNo)
            Me.columnDr_09_Filler1 = New Global.System.Data.DataColumn("Dr_09_Filler1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_09_Filler1)
            Me.columnDr_10_StoredTransactionType = New Global.System.Data.DataColumn("Dr_10_StoredTransactionType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_10_StoredTransactionType)
            Me.columnDr_11_OriginatorsShortName = New Global.System.Data.DataColumn("Dr_11_OriginatorsShortName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_11_OriginatorsShortName)
            Me.columnDr_12_PayeeName = New Global.System.Data.DataColumn("Dr_12_PayeeName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_12_PayeeName)
            Me.columnDr_13_OriginatorsLongName = New Global.System.Data.DataColumn("Dr_13_OriginatorsLongName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_13_OriginatorsLongName)
            Me.columnDr_14_OriginatorNumber = New Global.System.Data.DataColumn("Dr_14_OriginatorNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_14_OriginatorNumber)
            Me.columnDr_15_CrossReferenceNumber = New Global.System.Data.DataColumn("Dr_15_CrossReferenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_15_CrossReferenceNumber)
            Me.columnDr_16_Institution_Branch_Transit_ForReturns = New Global.System.Data.DataColumn("Dr_16_Institution_Branch_Transit_ForReturns", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_16_Institution_Branch_Transit_ForReturns)
            Me.columnDr_17_AccountNoForReturns = New Global.System.Data.DataColumn("Dr_17_AccountNoForReturns", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_17_AccountNoForReturns)
            Me.columnDr_18_OriginatorSundryInformation = New Global.System.Data.DataColumn("Dr_18_OriginatorSundryInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_18_OriginatorSundryInformation)
            Me.columnDr_19_Filler2 = New Global.System.Data.DataColumn("Dr_19_Filler2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_19_Filler2)
            Me.columnDr_20_SettlementAccountIndicator = New Global.System.Data.DataColumn("Dr_20_SettlementAccountIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_20_SettlementAccountIndicator)
            Me.columnDr_21_InvalidFieldIndicator = New Global.System.Data.DataColumn("Dr_21_InvalidFieldIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_21_InvalidFieldIndicator)
            Me.columnDr_22_Filler3 = New Global.System.Data.DataColumn("Dr_22_Filler3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDr_22_Filler3)
            Me.columnTr_2_LogicalRecordCount = New Global.System.Data.DataColumn("Tr_2_LogicalRecordCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_2_LogicalRecordCount)
            Me.columnTr_3_OriginatorControlNumber = New Global.System.Data.DataColumn("Tr_3_OriginatorControlNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_3_OriginatorControlNumber)
            Me.columnTr_4_TotalValueDebitTransactions = New Global.System.Data.DataColumn("Tr_4_TotalValueDebitTransactions", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_4_TotalValueDebitTransactions)
            Me.columnTr_5_TotalNumberDebitTransactions = New Global.System.Data.DataColumn("Tr_5_TotalNumberDebitTransactions", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_5_TotalNumberDebitTransactions)
            Me.columnTr_6_TotalValueCreditTransactions = New Global.System.Data.DataColumn("Tr_6_TotalValueCreditTransactions", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_6_TotalValueCreditTransactions)
            Me.columnTr_7_TotalNumberCreditTransactions = New Global.System.Data.DataColumn("Tr_7_TotalNumberCreditTransactions", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_7_TotalNumberCreditTransactions)
            Me.columnTr_8_Filler = New Global.System.Data.DataColumn("Tr_8_Filler", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTr_8_Filler)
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
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewTORSATRA_EFT1464Row() As TORSATRA_EFT1464Row
            Return CType(Me.NewRow,TORSATRA_EFT1464Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TORSATRA_EFT1464Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TORSATRA_EFT1464Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TORSATRA_EFT1464RowChanged(Me, New TORSATRA_EFT1464RowChangeEvent(CType(e.Row,TORSATRA_EFT1464Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TORSATRA_EFT1464RowChanging(Me, New TORSATRA_EFT1464RowChangeEvent(CType(e.Row,TORSATRA_EFT1464Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TORSATRA_EFT1464RowDeleted(Me, New TORSATRA_EFT1464RowChangeEvent(CType(e.Row,TORSATRA_EFT1464Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TORSATRA_EFT1464RowDeleting(Me, New TORSATRA_EFT1464RowChangeEvent(CType(e.Row,TORSATRA_EFT1464Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveTORSATRA_EFT1464Row(ByVal row As TORSATRA_EFT1464Row)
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
            attribute2.FixedValue = "TORSATRA_EFT1464DataTable"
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
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TORSATRA_ACHRow
        Inherits Global.System.Data.DataRow
        
        Private tableTORSATRA_ACH As TORSATRA_ACHDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTORSATRA_ACH = CType(Me.Table,TORSATRA_ACHDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_ROWID() As Integer
            Get
                Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_BANK_ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_BANK_ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_BANK_ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CONTROL_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_CONTROL_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CONTROL_NO' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_CONTROL_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_CREATED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_DATE' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_CREATED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_BY() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_CREATED_BYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_BY' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_CREATED_BYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_TOTAL_LINE_CHARS() As Short
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_TOTAL_LINE_CHARSColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_TOTAL_LINE_CHARS' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_TOTAL_LINE_CHARSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_RECORD_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.TORSATRA_RECORD_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_RECORD_TYPE' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.TORSATRA_RECORD_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property All_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.All_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'All_RecordTypeCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.All_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_PriorityCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_PriorityCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_PriorityCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_PriorityCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateDestination() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateDestination' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateOrigin() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateOrigin' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileCreationDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_FileCreationDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileCreationDate' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_FileCreationDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileCreationTime() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_FileCreationTimeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileCreationTime' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_FileCreationTimeColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
