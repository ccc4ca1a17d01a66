Option Strict Off
Option Explicit On

Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    Partial Public Class WORK_ORDER_INFODataTable
        Inherits Global.System.Data.TypedTableBase(Of WORK_ORDER_INFORow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnTYPE = New Global.System.Data.DataColumn("TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTYPE)
            Me.columnBASE_ID = New Global.System.Data.DataColumn("BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBASE_ID)
            Me.columnLOT_ID = New Global.System.Data.DataColumn("LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLOT_ID)
            Me.columnSPLIT_ID = New Global.System.Data.DataColumn("SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSPLIT_ID)
            Me.columnSUB_ID = New Global.System.Data.DataColumn("SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSUB_ID)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnTYPE, Me.columnBASE_ID, Me.columnLOT_ID, Me.columnSPLIT_ID, Me.columnSUB_ID}, true))
            Me.columnTYPE.AllowDBNull = false
            Me.columnTYPE.MaxLength = 1
            Me.columnBASE_ID.AllowDBNull = false
            Me.columnBASE_ID.MaxLength = 30
            Me.columnLOT_ID.AllowDBNull = false
            Me.columnLOT_ID.MaxLength = 3
            Me.columnSPLIT_ID.AllowDBNull = false
            Me.columnSPLIT_ID.MaxLength = 3
            Me.columnSUB_ID.AllowDBNull = false
            Me.columnSUB_ID.MaxLength = 3
            Me.columnPART_ID.ReadOnly = true
            Me.columnPART_ID.MaxLength = 30
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewWORK_ORDER_INFORow() As WORK_ORDER_INFORow
            Return CType(Me.NewRow,WORK_ORDER_INFORow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New WORK_ORDER_INFORow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(WORK_ORDER_INFORow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.WORK_ORDER_INFORowChangedEvent) Is Nothing) Then
                RaiseEvent WORK_ORDER_INFORowChanged(Me, New WORK_ORDER_INFORowChangeEvent(CType(e.Row,WORK_ORDER_INFORow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.WORK_ORDER_INFORowChangingEvent) Is Nothing) Then
                RaiseEvent WORK_ORDER_INFORowChanging(Me, New WORK_ORDER_INFORowChangeEvent(CType(e.Row,WORK_ORDER_INFORow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.WORK_ORDER_INFORowDeletedEvent) Is Nothing) Then
                RaiseEvent WORK_ORDER_INFORowDeleted(Me, New WORK_ORDER_INFORowChangeEvent(CType(e.Row,WORK_ORDER_INFORow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.WORK_ORDER_INFORowDeletingEvent) Is Nothing) Then
                RaiseEvent WORK_ORDER_INFORowDeleting(Me, New WORK_ORDER_INFORowChangeEvent(CType(e.Row,WORK_ORDER_INFORow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveWORK_ORDER_INFORow(ByVal row As WORK_ORDER_INFORow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsTree = New DsTree()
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
            attribute2.FixedValue = "WORK_ORDER_INFODataTable"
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
    Partial Public Class REQUIREMENTDataTable
        Inherits Global.System.Data.TypedTableBase(Of REQUIREMENTRow)
        
        Private columnWORKORDER_TYPE As Global.System.Data.DataColumn
        
        Private columnWORKORDER_BASE_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_LOT_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_SUB_ID As Global.System.Data.DataColumn
        
        Private columnOPERATION_SEQ_NO As Global.System.Data.DataColumn
        
        Private columnPIECE_NO As Global.System.Data.DataColumn
        
        Private columnSUBORD_WO_SUB_ID As Global.System.Data.DataColumn
        
        Private columnPART_ID As Global.System.Data.DataColumn
        
        Private columnCALC_QTY As Global.System.Data.DataColumn
        
        Private columnISSUED_QTY As Global.System.Data.DataColumn
        
        Private columnIsLeg As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "REQUIREMENT"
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
        Public ReadOnly Property WORKORDER_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_BASE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_BASE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_LOT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_LOT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_SPLIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_SPLIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_SUB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_SUB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OPERATION_SEQ_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOPERATION_SEQ_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PIECE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPIECE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SUBORD_WO_SUB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSUBORD_WO_SUB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CALC_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCALC_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ISSUED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnISSUED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property IsLegColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsLeg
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As REQUIREMENTRow
            Get
                Return CType(Me.Rows(index),REQUIREMENTRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event REQUIREMENTRowChanging As REQUIREMENTRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event REQUIREMENTRowChanged As REQUIREMENTRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event REQUIREMENTRowDeleting As REQUIREMENTRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event REQUIREMENTRowDeleted As REQUIREMENTRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddREQUIREMENTRow(ByVal row As REQUIREMENTRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddREQUIREMENTRow(ByVal WORKORDER_TYPE As String, ByVal WORKORDER_BASE_ID As String, ByVal WORKORDER_LOT_ID As String, ByVal WORKORDER_SPLIT_ID As String, ByVal WORKORDER_SUB_ID As String, ByVal OPERATION_SEQ_NO As Short, ByVal PIECE_NO As Short, ByVal SUBORD_WO_SUB_ID As String, ByVal PART_ID As String, ByVal CALC_QTY As Decimal, ByVal ISSUED_QTY As Decimal, ByVal IsLeg As String) As REQUIREMENTRow
            Dim rowREQUIREMENTRow As REQUIREMENTRow = CType(Me.NewRow,REQUIREMENTRow)
            Dim columnValuesArray() As Object = New Object() {WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID, PART_ID, CALC_QTY, ISSUED_QTY, IsLeg}
            rowREQUIREMENTRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowREQUIREMENTRow)
            Return rowREQUIREMENTRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByWORKORDER_TYPEWORKORDER_BASE_IDWORKORDER_LOT_IDWORKORDER_SPLIT_IDWORKORDER_SUB_IDOPERATION_SEQ_NOPIECE_NO(ByVal WORKORDER_TYPE As String, ByVal WORKORDER_BASE_ID As String, ByVal WORKORDER_LOT_ID As String, ByVal WORKORDER_SPLIT_ID As String, ByVal WORKORDER_SUB_ID As String, ByVal OPERATION_SEQ_NO As Short, ByVal PIECE_NO As Short) As REQUIREMENTRow
            Return CType(Me.Rows.Find(New Object() {WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO}),REQUIREMENTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As REQUIREMENTDataTable = CType(MyBase.Clone,REQUIREMENTDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New REQUIREMENTDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnWORKORDER_TYPE = MyBase.Columns("WORKORDER_TYPE")
            Me.columnWORKORDER_BASE_ID = MyBase.Columns("WORKORDER_BASE_ID")
            Me.columnWORKORDER_LOT_ID = MyBase.Columns("WORKORDER_LOT_ID")
            Me.columnWORKORDER_SPLIT_ID = MyBase.Columns("WORKORDER_SPLIT_ID")
            Me.columnWORKORDER_SUB_ID = MyBase.Columns("WORKORDER_SUB_ID")
            Me.columnOPERATION_SEQ_NO = MyBase.Columns("OPERATION_SEQ_NO")
            Me.columnPIECE_NO = MyBase.Columns("PIECE_NO")
            Me.columnSUBORD_WO_SUB_ID = MyBase.Columns("SUBORD_WO_SUB_ID")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnCALC_QTY = MyBase.Columns("CALC_QTY")
            Me.columnISSUED_QTY = MyBase.Columns("ISSUED_QTY")
            Me.columnIsLeg = MyBase.Columns("IsLeg")
        End Sub
        
    End Class
    
End Class
