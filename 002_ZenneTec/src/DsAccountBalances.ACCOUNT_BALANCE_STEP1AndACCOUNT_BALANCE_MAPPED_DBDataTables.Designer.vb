Option Strict Off
Option Explicit On

Partial Public Class DsAccountBalances
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ACCOUNT_BALANCE_STEP1DataTable
        Inherits Global.System.Data.TypedTableBase(Of ACCOUNT_BALANCE_STEP1Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ACCOUNT_BALANCE_STEP1DataTable = CType(MyBase.Clone,ACCOUNT_BALANCE_STEP1DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ACCOUNT_BALANCE_STEP1DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnACCOUNT_ID = MyBase.Columns("ACCOUNT_ID")
            Me.columnACC_TYPE = MyBase.Columns("ACC_TYPE")
            Me.columnACCT_PERIOD = MyBase.Columns("ACCT_PERIOD")
            Me.columnCALC_BAL_SIGN = MyBase.Columns("CALC_BAL_SIGN")
            Me.columnCALC_BAL = MyBase.Columns("CALC_BAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnACCOUNT_ID = New Global.System.Data.DataColumn("ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_ID)
            Me.columnACC_TYPE = New Global.System.Data.DataColumn("ACC_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACC_TYPE)
            Me.columnACCT_PERIOD = New Global.System.Data.DataColumn("ACCT_PERIOD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCT_PERIOD)
            Me.columnCALC_BAL_SIGN = New Global.System.Data.DataColumn("CALC_BAL_SIGN", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALC_BAL_SIGN)
            Me.columnCALC_BAL = New Global.System.Data.DataColumn("CALC_BAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALC_BAL)
            Me.columnACCOUNT_ID.AllowDBNull = false
            Me.columnACCOUNT_ID.MaxLength = 30
            Me.columnACC_TYPE.AllowDBNull = false
            Me.columnACC_TYPE.MaxLength = 1
            Me.columnACCT_PERIOD.AllowDBNull = false
            Me.columnCALC_BAL_SIGN.ReadOnly = true
            Me.columnCALC_BAL.ReadOnly = true
            Me.ExtendedProperties.Add("Generator_RowClassName", "ACCOUNT_BALANCE_STEP1Row")
            Me.ExtendedProperties.Add("Generator_RowEvArgName", "ACCOUNT_BALANCE_STEP1RowChangeEvent")
            Me.ExtendedProperties.Add("Generator_RowEvHandlerName", "ACCOUNT_BALANCE_STEP1RowChangeEventHandler")
            Me.ExtendedProperties.Add("Generator_TableClassName", "ACCOUNT_BALANCE_STEP1DataTable")
            Me.ExtendedProperties.Add("Generator_TableVarName", "tableACCOUNT_BALANCE_STEP1")
            Me.ExtendedProperties.Add("Generator_UserTableName", "ACCOUNT_BALANCE_MASTER_DB")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewACCOUNT_BALANCE_STEP1Row() As ACCOUNT_BALANCE_STEP1Row
            Return CType(Me.NewRow,ACCOUNT_BALANCE_STEP1Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ACCOUNT_BALANCE_STEP1Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ACCOUNT_BALANCE_STEP1Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ACCOUNT_BALANCE_STEP1RowChanged(Me, New ACCOUNT_BALANCE_STEP1RowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_STEP1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ACCOUNT_BALANCE_STEP1RowChanging(Me, New ACCOUNT_BALANCE_STEP1RowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_STEP1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ACCOUNT_BALANCE_STEP1RowDeleted(Me, New ACCOUNT_BALANCE_STEP1RowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_STEP1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ACCOUNT_BALANCE_STEP1RowDeleting(Me, New ACCOUNT_BALANCE_STEP1RowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_STEP1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveACCOUNT_BALANCE_STEP1Row(ByVal row As ACCOUNT_BALANCE_STEP1Row)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsAccountBalances = New DsAccountBalances()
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
            attribute2.FixedValue = "ACCOUNT_BALANCE_STEP1DataTable"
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
    Partial Public Class ACCOUNT_BALANCE_MAPPED_DBDataTable
        Inherits Global.System.Data.TypedTableBase(Of ACCOUNT_BALANCE_MAPPED_DBRow)
        
        Private columnACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnAccDesc As Global.System.Data.DataColumn
        
        Private columnACC_TYPE As Global.System.Data.DataColumn
        
        Private columnCURRENCY_ID As Global.System.Data.DataColumn
        
        Private columnENTITY_ID As Global.System.Data.DataColumn
        
        Private columnPARENT_ACCT_ID As Global.System.Data.DataColumn
        
        Private columnACCT_PERIOD As Global.System.Data.DataColumn
        
        Private columnCALC_BAL_SIGN As Global.System.Data.DataColumn
        
        Private columnCALC_BAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ACCOUNT_BALANCE_MAPPED_DB"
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
        Public ReadOnly Property ACCOUNT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AccDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAccDesc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACC_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACC_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CURRENCY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCURRENCY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ENTITY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENTITY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PARENT_ACCT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPARENT_ACCT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACCT_PERIODColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCT_PERIOD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CALC_BAL_SIGNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCALC_BAL_SIGN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CALC_BALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCALC_BAL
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ACCOUNT_BALANCE_MAPPED_DBRow
            Get
                Return CType(Me.Rows(index),ACCOUNT_BALANCE_MAPPED_DBRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event ACCOUNT_BALANCE_MAPPED_DBRowChanging As ACCOUNT_BALANCE_MAPPED_DBRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event ACCOUNT_BALANCE_MAPPED_DBRowChanged As ACCOUNT_BALANCE_MAPPED_DBRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event ACCOUNT_BALANCE_MAPPED_DBRowDeleting As ACCOUNT_BALANCE_MAPPED_DBRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event ACCOUNT_BALANCE_MAPPED_DBRowDeleted As ACCOUNT_BALANCE_MAPPED_DBRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddACCOUNT_BALANCE_MAPPED_DBRow(ByVal row As ACCOUNT_BALANCE_MAPPED_DBRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddACCOUNT_BALANCE_MAPPED_DBRow(ByVal ACCOUNT_ID As String, ByVal AccDesc As String, ByVal ACC_TYPE As String, ByVal CURRENCY_ID As String, ByVal ENTITY_ID As String, ByVal PARENT_ACCT_ID As String, ByVal ACCT_PERIOD As Decimal, ByVal CALC_BAL_SIGN As Integer, ByVal CALC_BAL As Decimal) As ACCOUNT_BALANCE_MAPPED_DBRow
            Dim rowACCOUNT_BALANCE_MAPPED_DBRow As ACCOUNT_BALANCE_MAPPED_DBRow = CType(Me.NewRow,ACCOUNT_BALANCE_MAPPED_DBRow)
            Dim columnValuesArray() As Object = New Object() {ACCOUNT_ID, AccDesc, ACC_TYPE, CURRENCY_ID, ENTITY_ID, PARENT_ACCT_ID, ACCT_PERIOD, CALC_BAL_SIGN, CALC_BAL}
            rowACCOUNT_BALANCE_MAPPED_DBRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowACCOUNT_BALANCE_MAPPED_DBRow)
            Return rowACCOUNT_BALANCE_MAPPED_DBRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ACCOUNT_BALANCE_MAPPED_DBDataTable = CType(MyBase.Clone,ACCOUNT_BALANCE_MAPPED_DBDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ACCOUNT_BALANCE_MAPPED_DBDataTable()
        End Function
        
    End Class
    
End Class
