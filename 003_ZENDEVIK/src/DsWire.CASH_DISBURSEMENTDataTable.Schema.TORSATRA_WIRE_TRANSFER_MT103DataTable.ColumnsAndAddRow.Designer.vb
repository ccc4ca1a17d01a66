Option Strict Off
Option Explicit On

Partial Public Class DsWire
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CASH_DISBURSEMENTDataTable
        Inherits Global.System.Data.TypedTableBase(Of CASH_DISBURSEMENTRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CASH_DISBURSEMENTRowDeletingEvent) Is Nothing) Then
                RaiseEvent CASH_DISBURSEMENTRowDeleting(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveCASH_DISBURSEMENTRow(ByVal row As CASH_DISBURSEMENTRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsWire = New DsWire()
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
            attribute2.FixedValue = "CASH_DISBURSEMENTDataTable"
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
    Partial Public Class TORSATRA_WIRE_TRANSFER_MT103DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_WIRE_TRANSFER_MT103Row)
        
        Private columnTORSATRA_ROWID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_BANK_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CONTROL_NO As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_DATE As Global.System.Data.DataColumn
        
        Private columnTORSATRA_CREATED_BY As Global.System.Data.DataColumn
        
        Private columnTORSATRA_TOTAL_LINE_CHARS As Global.System.Data.DataColumn
        
        Private columnTORSATRA_RECORD_TYPE As Global.System.Data.DataColumn
        
        Private columnBlock_1_SendingFinancialInstitutionInformation As Global.System.Data.DataColumn
        
        Private columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation As Global.System.Data.DataColumn
        
        Private columnBlock_3_AdditionalTagInformation As Global.System.Data.DataColumn
        
        Private columnBlock_4_Beginning As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_20 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_21F As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_23E As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_32A As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_36 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_50 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_52 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_53 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_56 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_57 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_59 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_70 As Global.System.Data.DataColumn
        
        Private columnBlock_4_Tag_71A As Global.System.Data.DataColumn
        
        Private columnBlock_4_End As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TORSATRA_WIRE_TRANSFER_MT103"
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
        Public ReadOnly Property Block_1_SendingFinancialInstitutionInformationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_1_SendingFinancialInstitutionInformation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_2_MessageType_Or_ReceivingFinancialInstitutionInformationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_3_AdditionalTagInformationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_3_AdditionalTagInformation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_BeginningColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Beginning
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_20Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_20
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_21FColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_21F
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_23EColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_23E
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_32AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_32A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_36Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_36
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_50Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_50
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_52Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_52
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_53Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_53
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_56Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_56
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_57Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_57
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_59Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_59
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_70Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_70
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_Tag_71AColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_Tag_71A
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Block_4_EndColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBlock_4_End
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As TORSATRA_WIRE_TRANSFER_MT103Row
            Get
                Return CType(Me.Rows(index),TORSATRA_WIRE_TRANSFER_MT103Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_WIRE_TRANSFER_MT103RowChanging As TORSATRA_WIRE_TRANSFER_MT103RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_WIRE_TRANSFER_MT103RowChanged As TORSATRA_WIRE_TRANSFER_MT103RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_WIRE_TRANSFER_MT103RowDeleting As TORSATRA_WIRE_TRANSFER_MT103RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_WIRE_TRANSFER_MT103RowDeleted As TORSATRA_WIRE_TRANSFER_MT103RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddTORSATRA_WIRE_TRANSFER_MT103Row(ByVal row As TORSATRA_WIRE_TRANSFER_MT103Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTORSATRA_WIRE_TRANSFER_MT103Row( _
                    ByVal TORSATRA_BANK_ACCOUNT_ID As String,  _
                    ByVal TORSATRA_CONTROL_NO As Integer,  _
                    ByVal TORSATRA_CREATED_DATE As Date,  _
                    ByVal TORSATRA_CREATED_BY As String,  _
                    ByVal TORSATRA_TOTAL_LINE_CHARS As Short,  _
                    ByVal TORSATRA_RECORD_TYPE As String,  _
                    ByVal Block_1_SendingFinancialInstitutionInformation As String,  _
                    ByVal Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation As String,  _
                    ByVal Block_3_AdditionalTagInformation As String,  _
                    ByVal Block_4_Beginning As String,  _
                    ByVal Block_4_Tag_20 As String,  _
                    ByVal Block_4_Tag_21F As String,  _
                    ByVal Block_4_Tag_23E As String,  _
                    ByVal Block_4_Tag_32A As String,  _
                    ByVal Block_4_Tag_36 As String,  _
                    ByVal Block_4_Tag_50 As String,  _
                    ByVal Block_4_Tag_52 As String,  _
                    ByVal Block_4_Tag_53 As String,  _
                    ByVal Block_4_Tag_56 As String,  _
                    ByVal Block_4_Tag_57 As String,  _
                    ByVal Block_4_Tag_59 As String,  _
                    ByVal Block_4_Tag_70 As String,  _
                    ByVal Block_4_Tag_71A As String,  _
                    ByVal Block_4_End As String) As TORSATRA_WIRE_TRANSFER_MT103Row
            Dim rowTORSATRA_WIRE_TRANSFER_MT103Row As TORSATRA_WIRE_TRANSFER_MT103Row = CType(Me.NewRow,TORSATRA_WIRE_TRANSFER_MT103Row)
            Dim columnValuesArray() As Object = New Object() {Nothing, TORSATRA_BANK_ACCOUNT_ID, TORSATRA_CONTROL_NO, TORSATRA_CREATED_DATE, TORSATRA_CREATED_BY, TORSATRA_TOTAL_LINE_CHARS, TORSATRA_RECORD_TYPE, Block_1_SendingFinancialInstitutionInformation, Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation, Block_3_AdditionalTagInformation, Block_4_Beginning, Block_4_Tag_20, Block_4_Tag_21F, Block_4_Tag_23E, Block_4_Tag_32A, Block_4_Tag_36, Block_4_Tag_50, Block_4_Tag_52, Block_4_Tag_53, Block_4_Tag_56, Block_4_Tag_57, Block_4_Tag_59, Block_4_Tag_70, Block_4_Tag_71A, Block_4_End}
            rowTORSATRA_WIRE_TRANSFER_MT103Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowTORSATRA_WIRE_TRANSFER_MT103Row)
            Return rowTORSATRA_WIRE_TRANSFER_MT103Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TORSATRA_WIRE_TRANSFER_MT103DataTable = CType(MyBase.Clone,TORSATRA_WIRE_TRANSFER_MT103DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TORSATRA_WIRE_TRANSFER_MT103DataTable()
        End Function
        
    End Class
    
End Class
