Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SPLIT_TRANS_FROMDataTable
        Inherits Global.System.Data.TypedTableBase(Of SPLIT_TRANS_FROMRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddSPLIT_TRANS_FROMRow(ByVal FROM_WO_BASE_ID As String, ByVal FROM_WO_LOT_ID As String, ByVal FROM_WO_SPLIT_ID As String, ByVal MATERIAL_COST As Decimal, ByVal LABOR_COST As Decimal, ByVal BURDEN_COST As Decimal, ByVal SERVICE_COST As Decimal) As SPLIT_TRANS_FROMRow
            Dim rowSPLIT_TRANS_FROMRow As SPLIT_TRANS_FROMRow = CType(Me.NewRow,SPLIT_TRANS_FROMRow)
            Dim columnValuesArray() As Object = New Object() {FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID, MATERIAL_COST, LABOR_COST, BURDEN_COST, SERVICE_COST}
            rowSPLIT_TRANS_FROMRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSPLIT_TRANS_FROMRow)
            Return rowSPLIT_TRANS_FROMRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SPLIT_TRANS_FROMDataTable = CType(MyBase.Clone,SPLIT_TRANS_FROMDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SPLIT_TRANS_FROMDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnFROM_WO_BASE_ID = MyBase.Columns("FROM_WO_BASE_ID")
            Me.columnFROM_WO_LOT_ID = MyBase.Columns("FROM_WO_LOT_ID")
            Me.columnFROM_WO_SPLIT_ID = MyBase.Columns("FROM_WO_SPLIT_ID")
            Me.columnMATERIAL_COST = MyBase.Columns("MATERIAL_COST")
            Me.columnLABOR_COST = MyBase.Columns("LABOR_COST")
            Me.columnBURDEN_COST = MyBase.Columns("BURDEN_COST")
            Me.columnSERVICE_COST = MyBase.Columns("SERVICE_COST")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnFROM_WO_BASE_ID = New Global.System.Data.DataColumn("FROM_WO_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFROM_WO_BASE_ID)
            Me.columnFROM_WO_LOT_ID = New Global.System.Data.DataColumn("FROM_WO_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFROM_WO_LOT_ID)
            Me.columnFROM_WO_SPLIT_ID = New Global.System.Data.DataColumn("FROM_WO_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFROM_WO_SPLIT_ID)
            Me.columnMATERIAL_COST = New Global.System.Data.DataColumn("MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMATERIAL_COST)
            Me.columnLABOR_COST = New Global.System.Data.DataColumn("LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLABOR_COST)
            Me.columnBURDEN_COST = New Global.System.Data.DataColumn("BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBURDEN_COST)
            Me.columnSERVICE_COST = New Global.System.Data.DataColumn("SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_COST)
            Me.columnFROM_WO_BASE_ID.AllowDBNull = false
            Me.columnFROM_WO_BASE_ID.MaxLength = 30
            Me.columnFROM_WO_LOT_ID.AllowDBNull = false
            Me.columnFROM_WO_LOT_ID.MaxLength = 3
            Me.columnFROM_WO_SPLIT_ID.AllowDBNull = false
            Me.columnFROM_WO_SPLIT_ID.MaxLength = 3
            Me.columnMATERIAL_COST.ReadOnly = true
            Me.columnLABOR_COST.ReadOnly = true
            Me.columnBURDEN_COST.ReadOnly = true
            Me.columnSERVICE_COST.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewSPLIT_TRANS_FROMRow() As SPLIT_TRANS_FROMRow
            Return CType(Me.NewRow,SPLIT_TRANS_FROMRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SPLIT_TRANS_FROMRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SPLIT_TRANS_FROMRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SPLIT_TRANS_FROMRowChanged(Me, New SPLIT_TRANS_FROMRowChangeEvent(CType(e.Row,SPLIT_TRANS_FROMRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SPLIT_TRANS_FROMRowChanging(Me, New SPLIT_TRANS_FROMRowChangeEvent(CType(e.Row,SPLIT_TRANS_FROMRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SPLIT_TRANS_FROMRowDeleted(Me, New SPLIT_TRANS_FROMRowChangeEvent(CType(e.Row,SPLIT_TRANS_FROMRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SPLIT_TRANS_FROMRowDeleting(Me, New SPLIT_TRANS_FROMRowChangeEvent(CType(e.Row,SPLIT_TRANS_FROMRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveSPLIT_TRANS_FROMRow(ByVal row As SPLIT_TRANS_FROMRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsWIP = New DsWIP()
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
            attribute2.FixedValue = "SPLIT_TRANS_FROMDataTable"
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
    Partial Public Class SPLIT_TRANS_TODataTable
        Inherits Global.System.Data.TypedTableBase(Of SPLIT_TRANS_TORow)
        
        Private columnTO_WO_BASE_ID As Global.System.Data.DataColumn
        
        Private columnTO_WO_LOT_ID As Global.System.Data.DataColumn
        
        Private columnTO_WO_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnMATERIAL_COST As Global.System.Data.DataColumn
        
        Private columnLABOR_COST As Global.System.Data.DataColumn
        
        Private columnBURDEN_COST As Global.System.Data.DataColumn
        
        Private columnSERVICE_COST As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "SPLIT_TRANS_TO"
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
        Public ReadOnly Property TO_WO_BASE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTO_WO_BASE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TO_WO_LOT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTO_WO_LOT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TO_WO_SPLIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTO_WO_SPLIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMATERIAL_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLABOR_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBURDEN_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_COST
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As SPLIT_TRANS_TORow
            Get
                Return CType(Me.Rows(index),SPLIT_TRANS_TORow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SPLIT_TRANS_TORowChanging As SPLIT_TRANS_TORowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SPLIT_TRANS_TORowChanged As SPLIT_TRANS_TORowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SPLIT_TRANS_TORowDeleting As SPLIT_TRANS_TORowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SPLIT_TRANS_TORowDeleted As SPLIT_TRANS_TORowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddSPLIT_TRANS_TORow(ByVal row As SPLIT_TRANS_TORow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddSPLIT_TRANS_TORow(ByVal TO_WO_BASE_ID As String, ByVal TO_WO_LOT_ID As String, ByVal TO_WO_SPLIT_ID As String, ByVal MATERIAL_COST As Decimal, ByVal LABOR_COST As Decimal, ByVal BURDEN_COST As Decimal, ByVal SERVICE_COST As Decimal) As SPLIT_TRANS_TORow
            Dim rowSPLIT_TRANS_TORow As SPLIT_TRANS_TORow = CType(Me.NewRow,SPLIT_TRANS_TORow)
            Dim columnValuesArray() As Object = New Object() {TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID, MATERIAL_COST, LABOR_COST, BURDEN_COST, SERVICE_COST}
            rowSPLIT_TRANS_TORow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSPLIT_TRANS_TORow)
            Return rowSPLIT_TRANS_TORow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SPLIT_TRANS_TODataTable = CType(MyBase.Clone,SPLIT_TRANS_TODataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SPLIT_TRANS_TODataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnTO_WO_BASE_ID = MyBase.Columns("TO_WO_BASE_ID")
            Me.columnTO_WO_LOT_ID = MyBase.Columns("TO_WO_LOT_ID")
            Me.columnTO_WO_SPLIT_ID = MyBase.Columns("TO_WO_SPLIT_ID")
            Me.columnMATERIAL_COST = MyBase.Columns("MATERIAL_COST")
            Me.columnLABOR_COST = MyBase.Columns("LABOR_COST")
            Me.columnBURDEN_COST = MyBase.Columns("BURDEN_COST")
            Me.columnSERVICE_COST = MyBase.Columns("SERVICE_COST")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnTO_WO_BASE_ID = New Global.System.Data.DataColumn("TO_WO_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTO_WO_BASE_ID)
            Me.columnTO_WO_LOT_ID = New Global.System.Data.DataColumn("TO_WO_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTO_WO_LOT_ID)
            Me.columnTO_WO_SPLIT_ID = New Global.System.Data.DataColumn("TO_WO_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTO_WO_SPLIT_ID)
            Me.columnMATERIAL_COST = New Global.System.Data.DataColumn("MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMATERIAL_COST)
            Me.columnLABOR_COST = New Global.System.Data.DataColumn("LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLABOR_COST)
            Me.columnBURDEN_COST = New Global.System.Data.DataColumn("BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBURDEN_COST)
            Me.columnSERVICE_COST = New Global.System.Data.DataColumn("SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_COST)
            Me.columnTO_WO_BASE_ID.AllowDBNull = false
            Me.columnTO_WO_BASE_ID.MaxLength = 30
            Me.columnTO_WO_LOT_ID.AllowDBNull = false
            Me.columnTO_WO_LOT_ID.MaxLength = 3
            Me.columnTO_WO_SPLIT_ID.AllowDBNull = false
            Me.columnTO_WO_SPLIT_ID.MaxLength = 3
            Me.columnMATERIAL_COST.ReadOnly = true
            Me.columnLABOR_COST.ReadOnly = true
            Me.columnBURDEN_COST.ReadOnly = true
            Me.columnSERVICE_COST.ReadOnly = true
        End Sub
        
    End Class
    
End Class
