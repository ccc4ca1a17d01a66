Option Strict Off
Option Explicit On

Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DEST_TRANSDataTable
        Inherits Global.System.Data.TypedTableBase(Of DEST_TRANSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDEST_TRANSRow(ByVal DEST_TRANSACTION_ID As Integer, ByVal DEST_WORKORDER_TYPE As String, ByVal DEST_WORKORDER_BASE_ID As String, ByVal DEST_WORKORDER_LOT_ID As String, ByVal DEST_WORKORDER_SPLIT_ID As String, ByVal DEST_WORKORDER_SUB_ID As String, ByVal DEST_CUST_ORDER_ID As String, ByVal DEST_TRX_TYPE_STRG As String, ByVal QTY As Decimal, ByVal COSTED_QTY As Decimal, ByVal TRANSACTION_DATE As Date, ByVal WAREHOUSE_ID As String, ByVal LOCATION_ID As String, ByVal DESCRIPTION As String, ByVal USER_ID As String, ByVal PartIdFromTraceInvTrans As String, ByVal TRACE_ID As String, ByVal DEST_OPERATION_SEQ_NO As String, ByVal DEST_PIECE_NO As String, ByVal DEST_CUST_ORDER_LINE_NO As String) As DEST_TRANSRow
            Dim rowDEST_TRANSRow As DEST_TRANSRow = CType(Me.NewRow,DEST_TRANSRow)
            Dim columnValuesArray() As Object = New Object() {DEST_TRANSACTION_ID, DEST_WORKORDER_TYPE, DEST_WORKORDER_BASE_ID, DEST_WORKORDER_LOT_ID, DEST_WORKORDER_SPLIT_ID, DEST_WORKORDER_SUB_ID, DEST_CUST_ORDER_ID, DEST_TRX_TYPE_STRG, QTY, COSTED_QTY, TRANSACTION_DATE, WAREHOUSE_ID, LOCATION_ID, DESCRIPTION, USER_ID, PartIdFromTraceInvTrans, TRACE_ID, DEST_OPERATION_SEQ_NO, DEST_PIECE_NO, DEST_CUST_ORDER_LINE_NO}
            rowDEST_TRANSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDEST_TRANSRow)
            Return rowDEST_TRANSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DEST_TRANSDataTable = CType(MyBase.Clone,DEST_TRANSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DEST_TRANSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnDEST_TRANSACTION_ID = MyBase.Columns("DEST_TRANSACTION_ID")
            Me.columnDEST_WORKORDER_TYPE = MyBase.Columns("DEST_WORKORDER_TYPE")
            Me.columnDEST_WORKORDER_BASE_ID = MyBase.Columns("DEST_WORKORDER_BASE_ID")
            Me.columnDEST_WORKORDER_LOT_ID = MyBase.Columns("DEST_WORKORDER_LOT_ID")
            Me.columnDEST_WORKORDER_SPLIT_ID = MyBase.Columns("DEST_WORKORDER_SPLIT_ID")
            Me.columnDEST_WORKORDER_SUB_ID = MyBase.Columns("DEST_WORKORDER_SUB_ID")
            Me.columnDEST_CUST_ORDER_ID = MyBase.Columns("DEST_CUST_ORDER_ID")
            Me.columnDEST_TRX_TYPE_STRG = MyBase.Columns("DEST_TRX_TYPE_STRG")
            Me.columnQTY = MyBase.Columns("QTY")
            Me.columnCOSTED_QTY = MyBase.Columns("COSTED_QTY")
            Me.columnTRANSACTION_DATE = MyBase.Columns("TRANSACTION_DATE")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnLOCATION_ID = MyBase.Columns("LOCATION_ID")
            Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
            Me.columnUSER_ID = MyBase.Columns("USER_ID")
            Me.columnPartIdFromTraceInvTrans = MyBase.Columns("PartIdFromTraceInvTrans")
            Me.columnTRACE_ID = MyBase.Columns("TRACE_ID")
            Me.columnDEST_OPERATION_SEQ_NO = MyBase.Columns("DEST_OPERATION_SEQ_NO")
            Me.columnDEST_PIECE_NO = MyBase.Columns("DEST_PIECE_NO")
            Me.columnDEST_CUST_ORDER_LINE_NO = MyBase.Columns("DEST_CUST_ORDER_LINE_NO")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnDEST_TRANSACTION_ID = New Global.System.Data.DataColumn("DEST_TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_TRANSACTION_ID)
            Me.columnDEST_WORKORDER_TYPE = New Global.System.Data.DataColumn("DEST_WORKORDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_WORKORDER_TYPE)
            Me.columnDEST_WORKORDER_BASE_ID = New Global.System.Data.DataColumn("DEST_WORKORDER_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_WORKORDER_BASE_ID)
            Me.columnDEST_WORKORDER_LOT_ID = New Global.System.Data.DataColumn("DEST_WORKORDER_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_WORKORDER_LOT_ID)
            Me.columnDEST_WORKORDER_SPLIT_ID = New Global.System.Data.DataColumn("DEST_WORKORDER_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_WORKORDER_SPLIT_ID)
            Me.columnDEST_WORKORDER_SUB_ID = New Global.System.Data.DataColumn("DEST_WORKORDER_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_WORKORDER_SUB_ID)
            Me.columnDEST_CUST_ORDER_ID = New Global.System.Data.DataColumn("DEST_CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_CUST_ORDER_ID)
            Me.columnDEST_TRX_TYPE_STRG = New Global.System.Data.DataColumn("DEST_TRX_TYPE_STRG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_TRX_TYPE_STRG)
            Me.columnQTY = New Global.System.Data.DataColumn("QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY)
            Me.columnCOSTED_QTY = New Global.System.Data.DataColumn("COSTED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOSTED_QTY)
            Me.columnTRANSACTION_DATE = New Global.System.Data.DataColumn("TRANSACTION_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_DATE)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnLOCATION_ID = New Global.System.Data.DataColumn("LOCATION_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLOCATION_ID)
            Me.columnDESCRIPTION = New Global.System.Data.DataColumn("DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPTION)
            Me.columnUSER_ID = New Global.System.Data.DataColumn("USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUSER_ID)
            Me.columnPartIdFromTraceInvTrans = New Global.System.Data.DataColumn("PartIdFromTraceInvTrans", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPartIdFromTraceInvTrans)
            Me.columnTRACE_ID = New Global.System.Data.DataColumn("TRACE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRACE_ID)
            Me.columnDEST_OPERATION_SEQ_NO = New Global.System.Data.DataColumn("DEST_OPERATION_SEQ_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_OPERATION_SEQ_NO)
            Me.columnDEST_PIECE_NO = New Global.System.Data.DataColumn("DEST_PIECE_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_PIECE_NO)
            Me.columnDEST_CUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("DEST_CUST_ORDER_LINE_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEST_CUST_ORDER_LINE_NO)
            Me.columnDEST_TRANSACTION_ID.AllowDBNull = false
            Me.columnDEST_WORKORDER_TYPE.ReadOnly = true
            Me.columnDEST_WORKORDER_TYPE.MaxLength = 1
            Me.columnDEST_WORKORDER_BASE_ID.ReadOnly = true
            Me.columnDEST_WORKORDER_BASE_ID.MaxLength = 30
            Me.columnDEST_WORKORDER_LOT_ID.ReadOnly = true
            Me.columnDEST_WORKORDER_LOT_ID.MaxLength = 3
            Me.columnDEST_WORKORDER_SPLIT_ID.ReadOnly = true
            Me.columnDEST_WORKORDER_SPLIT_ID.MaxLength = 3
            Me.columnDEST_WORKORDER_SUB_ID.ReadOnly = true
            Me.columnDEST_WORKORDER_SUB_ID.MaxLength = 3
            Me.columnDEST_CUST_ORDER_ID.ReadOnly = true
            Me.columnDEST_CUST_ORDER_ID.MaxLength = 15
            Me.columnDEST_TRX_TYPE_STRG.ReadOnly = true
            Me.columnDEST_TRX_TYPE_STRG.MaxLength = 15
            Me.columnCOSTED_QTY.AllowDBNull = false
            Me.columnTRANSACTION_DATE.AllowDBNull = false
            Me.columnWAREHOUSE_ID.MaxLength = 15
            Me.columnLOCATION_ID.MaxLength = 15
            Me.columnUSER_ID.MaxLength = 20
            Me.columnPartIdFromTraceInvTrans.ReadOnly = true
            Me.columnPartIdFromTraceInvTrans.MaxLength = 30
            Me.columnTRACE_ID.ReadOnly = true
            Me.columnTRACE_ID.MaxLength = 30
            Me.columnDEST_OPERATION_SEQ_NO.ReadOnly = true
            Me.columnDEST_OPERATION_SEQ_NO.MaxLength = 5
            Me.columnDEST_PIECE_NO.ReadOnly = true
            Me.columnDEST_PIECE_NO.MaxLength = 5
            Me.columnDEST_CUST_ORDER_LINE_NO.ReadOnly = true
            Me.columnDEST_CUST_ORDER_LINE_NO.MaxLength = 5
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewDEST_TRANSRow() As DEST_TRANSRow
            Return CType(Me.NewRow,DEST_TRANSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DEST_TRANSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DEST_TRANSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DEST_TRANSRowChangedEvent) Is Nothing) Then
                RaiseEvent DEST_TRANSRowChanged(Me, New DEST_TRANSRowChangeEvent(CType(e.Row,DEST_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DEST_TRANSRowChangingEvent) Is Nothing) Then
                RaiseEvent DEST_TRANSRowChanging(Me, New DEST_TRANSRowChangeEvent(CType(e.Row,DEST_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DEST_TRANSRowDeletedEvent) Is Nothing) Then
                RaiseEvent DEST_TRANSRowDeleted(Me, New DEST_TRANSRowChangeEvent(CType(e.Row,DEST_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DEST_TRANSRowDeletingEvent) Is Nothing) Then
                RaiseEvent DEST_TRANSRowDeleting(Me, New DEST_TRANSRowChangeEvent(CType(e.Row,DEST_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDEST_TRANSRow(ByVal row As DEST_TRANSRow)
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
            attribute2.FixedValue = "DEST_TRANSDataTable"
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
    Partial Public Class SOUR_TRANSDataTable
        Inherits Global.System.Data.TypedTableBase(Of SOUR_TRANSRow)
        
        Private columnOUT_TRANS_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_TRANSACTION_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_TYPE As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_BASE_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_LOT_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_SUB_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_OPERATION_SEQ_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_REQ_PIECE_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_CUST_ORDER_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_CUST_ORDER_LINE_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_PURC_ORDER_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_PURC_ORDER_LINE_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_PART_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_TRX_TYPE_STRG As Global.System.Data.DataColumn
        
        Private columnSOUR_QTY As Global.System.Data.DataColumn
        
        Private columnSOUR_COSTED_QTY As Global.System.Data.DataColumn
        
        Private columnSOUR_TRANSACTION_DATE As Global.System.Data.DataColumn
        
        Private columnSOUR_WAREHOUSE_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_LOCATION_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnSOUR_USER_ID As Global.System.Data.DataColumn
        
        Private columnIsCoProduct As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "SOUR_TRANS"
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
        Public ReadOnly Property OUT_TRANS_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOUT_TRANS_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_TRANSACTION_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_TRANSACTION_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_WORKORDER_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_WORKORDER_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_WORKORDER_BASE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_WORKORDER_BASE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_WORKORDER_LOT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_WORKORDER_LOT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_WORKORDER_SPLIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_WORKORDER_SPLIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_WORKORDER_SUB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_WORKORDER_SUB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_OPERATION_SEQ_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_OPERATION_SEQ_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_REQ_PIECE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_REQ_PIECE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_CUST_ORDER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_CUST_ORDER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_CUST_ORDER_LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_CUST_ORDER_LINE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_PURC_ORDER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_PURC_ORDER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_PURC_ORDER_LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_PURC_ORDER_LINE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_PART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_TRX_TYPE_STRGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_TRX_TYPE_STRG
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_COSTED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_COSTED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_TRANSACTION_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_TRANSACTION_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_WAREHOUSE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_WAREHOUSE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_LOCATION_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_LOCATION_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_DESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_USER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_USER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property IsCoProductColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsCoProduct
            End Get
        End Property
        
    End Class
    
End Class
