Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_IATRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewTORSATRA_IATRow() As TORSATRA_IATRow
            Return CType(Me.NewRow,TORSATRA_IATRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TORSATRA_IATRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TORSATRA_IATRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TORSATRA_IATRowChanged(Me, New TORSATRA_IATRowChangeEvent(CType(e.Row,TORSATRA_IATRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TORSATRA_IATRowChanging(Me, New TORSATRA_IATRowChangeEvent(CType(e.Row,TORSATRA_IATRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TORSATRA_IATRowDeleted(Me, New TORSATRA_IATRowChangeEvent(CType(e.Row,TORSATRA_IATRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TORSATRA_IATRowDeleting(Me, New TORSATRA_IATRowChangeEvent(CType(e.Row,TORSATRA_IATRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveTORSATRA_IATRow(ByVal row As TORSATRA_IATRow)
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
            attribute2.FixedValue = "TORSATRA_IATDataTable"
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
    Partial Public Class TORSATRA_EFT80DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_EFT80Row)
        
        Private columnTORSATRA_ROWID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_BANK_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CONTROL_NO As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_DATE As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_BY As Global.System.Data.DataColumn
        
        Private columnTORSATRA_TOTAL_LINE_CHARS As Global.System.Data.DataColumn
        
        Private columnTORSATRA_RECORD_TYPE As Global.System.Data.DataColumn
        
        Private columnAll_RecordTypeCode As Global.System.Data.DataColumn
        
        Private columnFhr_Filler1 As Global.System.Data.DataColumn
        
        Private columnFhr_DestinationDataCenter As Global.System.Data.DataColumn
        
        Private columnFhr_Filler2 As Global.System.Data.DataColumn
        
        Private columnFhr_OriginatorNumber As Global.System.Data.DataColumn
        
        Private columnFhr_FileCreationDate As Global.System.Data.DataColumn
        
        Private columnFhr_FileCreationNumber As Global.System.Data.DataColumn
        
        Private columnFhr_Filler3 As Global.System.Data.DataColumn
        
        Private columnFhr_InstitutionNumber As Global.System.Data.DataColumn
        
        Private columnFhr_BranchTransitNumber As Global.System.Data.DataColumn
        
        Private columnFhr_AccountNumber As Global.System.Data.DataColumn
        
        Private columnFhr_Filler4 As Global.System.Data.DataColumn
        
        Private columnFhr_OriginatorShortName As Global.System.Data.DataColumn
        
        Private columnFhr_Filler5 As Global.System.Data.DataColumn
        
        Private columnFhr_CurrencyIndicator As Global.System.Data.DataColumn
        
        Private columnFhr_Filler6 As Global.System.Data.DataColumn
        
        Private columnBhr_Filler1 As Global.System.Data.DataColumn
        
        Private columnBhr_TransactionCode As Global.System.Data.DataColumn
        
        Private columnBhr_SundryInformation As Global.System.Data.DataColumn
        
        Private columnBhr_ValueDate As Global.System.Data.DataColumn
        
        Private columnBhr_Filler2 As Global.System.Data.DataColumn
        
        Private columnEdr_CreditDebitIdentifier As Global.System.Data.DataColumn
        
        Private columnEdr_Filler1 As Global.System.Data.DataColumn
        
        Private columnEdr_InstitutionId As Global.System.Data.DataColumn
        
        Private columnEdr_BranchTransitNumber As Global.System.Data.DataColumn
        
        Private columnEdr_PayeeAccountNumber As Global.System.Data.DataColumn
        
        Private columnEdr_Filler2 As Global.System.Data.DataColumn
        
        Private columnEdr_Amount As Global.System.Data.DataColumn
        
        Private columnEdr_CrossReferenceNumber As Global.System.Data.DataColumn
        
        Private columnEdr_PayeeName As Global.System.Data.DataColumn
        
        Private columnEdr_Filler3 As Global.System.Data.DataColumn
        
        Private columnBcr_TransactionCode As Global.System.Data.DataColumn
        
        Private columnBcr_BatchEntryCount As Global.System.Data.DataColumn
        
        Private columnBcr_Reserved As Global.System.Data.DataColumn
        
        Private columnBcr_Filler1 As Global.System.Data.DataColumn
        
        Private columnBcr_EntryDollarAmount As Global.System.Data.DataColumn
        
        Private columnBcr_Filler2 As Global.System.Data.DataColumn
        
        Private columnFcr_BatchCount As Global.System.Data.DataColumn
        
        Private columnFcr_DetailCount As Global.System.Data.DataColumn
        
        Private columnFcr_Filler1 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TORSATRA_EFT80"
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
        Public ReadOnly Property Fhr_Filler1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_Filler1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_DestinationDataCenterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_DestinationDataCenter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_Filler2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_Filler2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_OriginatorNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_OriginatorNumber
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
        Public ReadOnly Property Fhr_FileCreationNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FileCreationNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_Filler3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_Filler3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_InstitutionNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_InstitutionNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_BranchTransitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_BranchTransitNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_AccountNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_AccountNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_Filler4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_Filler4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_OriginatorShortNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_OriginatorShortName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_Filler5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_Filler5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_CurrencyIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_CurrencyIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fhr_Filler6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_Filler6
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_Filler1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_Filler1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_TransactionCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_TransactionCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_SundryInformationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_SundryInformation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_ValueDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_ValueDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bhr_Filler2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBhr_Filler2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_CreditDebitIdentifierColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_CreditDebitIdentifier
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_Filler1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_Filler1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_InstitutionIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_InstitutionId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_BranchTransitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_BranchTransitNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_PayeeAccountNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_PayeeAccountNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_Filler2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_Filler2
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
        Public ReadOnly Property Edr_CrossReferenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_CrossReferenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_PayeeNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_PayeeName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Edr_Filler3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEdr_Filler3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_TransactionCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_TransactionCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_BatchEntryCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_BatchEntryCount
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
        Public ReadOnly Property Bcr_Filler1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_Filler1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_EntryDollarAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_EntryDollarAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Bcr_Filler2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBcr_Filler2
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
        Public ReadOnly Property Fcr_DetailCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_DetailCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Fcr_Filler1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFcr_Filler1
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As TORSATRA_EFT80Row
            Get
                Return CType(Me.Rows(index),TORSATRA_EFT80Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT80RowChanging As TORSATRA_EFT80RowChangeEventHandler
        
    End Class
    
End Class
