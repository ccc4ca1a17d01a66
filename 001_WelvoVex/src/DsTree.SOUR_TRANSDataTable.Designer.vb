Option Strict Off
Option Explicit On

Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SOUR_TRANSDataTable
        Inherits Global.System.Data.TypedTableBase(Of SOUR_TRANSRow)
        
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As SOUR_TRANSRow
            Get
                Return CType(Me.Rows(index),SOUR_TRANSRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_TRANSRowChanging As SOUR_TRANSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_TRANSRowChanged As SOUR_TRANSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_TRANSRowDeleting As SOUR_TRANSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_TRANSRowDeleted As SOUR_TRANSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddSOUR_TRANSRow(ByVal row As SOUR_TRANSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddSOUR_TRANSRow( _
                    ByVal OUT_TRANS_ID As Integer,  _
                    ByVal SOUR_TRANSACTION_ID As Integer,  _
                    ByVal SOUR_WORKORDER_TYPE As String,  _
                    ByVal SOUR_WORKORDER_BASE_ID As String,  _
                    ByVal SOUR_WORKORDER_LOT_ID As String,  _
                    ByVal SOUR_WORKORDER_SPLIT_ID As String,  _
                    ByVal SOUR_WORKORDER_SUB_ID As String,  _
                    ByVal SOUR_OPERATION_SEQ_NO As Short,  _
                    ByVal SOUR_REQ_PIECE_NO As Short,  _
                    ByVal SOUR_CUST_ORDER_ID As String,  _
                    ByVal SOUR_CUST_ORDER_LINE_NO As Short,  _
                    ByVal SOUR_PURC_ORDER_ID As String,  _
                    ByVal SOUR_PURC_ORDER_LINE_NO As Short,  _
                    ByVal SOUR_PART_ID As String,  _
                    ByVal SOUR_TRX_TYPE_STRG As String,  _
                    ByVal SOUR_QTY As Decimal,  _
                    ByVal SOUR_COSTED_QTY As Decimal,  _
                    ByVal SOUR_TRANSACTION_DATE As Date,  _
                    ByVal SOUR_WAREHOUSE_ID As String,  _
                    ByVal SOUR_LOCATION_ID As String,  _
                    ByVal SOUR_DESCRIPTION As String,  _
                    ByVal SOUR_USER_ID As String,  _
                    ByVal IsCoProduct As String) As SOUR_TRANSRow
            Dim rowSOUR_TRANSRow As SOUR_TRANSRow = CType(Me.NewRow,SOUR_TRANSRow)
            Dim columnValuesArray() As Object = New Object() {OUT_TRANS_ID, SOUR_TRANSACTION_ID, SOUR_WORKORDER_TYPE, SOUR_WORKORDER_BASE_ID, SOUR_WORKORDER_LOT_ID, SOUR_WORKORDER_SPLIT_ID, SOUR_WORKORDER_SUB_ID, SOUR_OPERATION_SEQ_NO, SOUR_REQ_PIECE_NO, SOUR_CUST_ORDER_ID, SOUR_CUST_ORDER_LINE_NO, SOUR_PURC_ORDER_ID, SOUR_PURC_ORDER_LINE_NO, SOUR_PART_ID, SOUR_TRX_TYPE_STRG, SOUR_QTY, SOUR_COSTED_QTY, SOUR_TRANSACTION_DATE, SOUR_WAREHOUSE_ID, SOUR_LOCATION_ID, SOUR_DESCRIPTION, SOUR_USER_ID, IsCoProduct}
            rowSOUR_TRANSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSOUR_TRANSRow)
            Return rowSOUR_TRANSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SOUR_TRANSDataTable = CType(MyBase.Clone,SOUR_TRANSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SOUR_TRANSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnOUT_TRANS_ID = MyBase.Columns("OUT_TRANS_ID")
            Me.columnSOUR_TRANSACTION_ID = MyBase.Columns("SOUR_TRANSACTION_ID")
            Me.columnSOUR_WORKORDER_TYPE = MyBase.Columns("SOUR_WORKORDER_TYPE")
            Me.columnSOUR_WORKORDER_BASE_ID = MyBase.Columns("SOUR_WORKORDER_BASE_ID")
            Me.columnSOUR_WORKORDER_LOT_ID = MyBase.Columns("SOUR_WORKORDER_LOT_ID")
            Me.columnSOUR_WORKORDER_SPLIT_ID = MyBase.Columns("SOUR_WORKORDER_SPLIT_ID")
            Me.columnSOUR_WORKORDER_SUB_ID = MyBase.Columns("SOUR_WORKORDER_SUB_ID")
            Me.columnSOUR_OPERATION_SEQ_NO = MyBase.Columns("SOUR_OPERATION_SEQ_NO")
            Me.columnSOUR_REQ_PIECE_NO = MyBase.Columns("SOUR_REQ_PIECE_NO")
            Me.columnSOUR_CUST_ORDER_ID = MyBase.Columns("SOUR_CUST_ORDER_ID")
            Me.columnSOUR_CUST_ORDER_LINE_NO = MyBase.Columns("SOUR_CUST_ORDER_LINE_NO")
            Me.columnSOUR_PURC_ORDER_ID = MyBase.Columns("SOUR_PURC_ORDER_ID")
            Me.columnSOUR_PURC_ORDER_LINE_NO = MyBase.Columns("SOUR_PURC_ORDER_LINE_NO")
            Me.columnSOUR_PART_ID = MyBase.Columns("SOUR_PART_ID")
            Me.columnSOUR_TRX_TYPE_STRG = MyBase.Columns("SOUR_TRX_TYPE_STRG")
            Me.columnSOUR_QTY = MyBase.Columns("SOUR_QTY")
            Me.columnSOUR_COSTED_QTY = MyBase.Columns("SOUR_COSTED_QTY")
            Me.columnSOUR_TRANSACTION_DATE = MyBase.Columns("SOUR_TRANSACTION_DATE")
            Me.columnSOUR_WAREHOUSE_ID = MyBase.Columns("SOUR_WAREHOUSE_ID")
            Me.columnSOUR_LOCATION_ID = MyBase.Columns("SOUR_LOCATION_ID")
            Me.columnSOUR_DESCRIPTION = MyBase.Columns("SOUR_DESCRIPTION")
            Me.columnSOUR_USER_ID = MyBase.Columns("SOUR_USER_ID")
            Me.columnIsCoProduct = MyBase.Columns("IsCoProduct")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnOUT_TRANS_ID = New Global.System.Data.DataColumn("OUT_TRANS_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOUT_TRANS_ID)
            Me.columnSOUR_TRANSACTION_ID = New Global.System.Data.DataColumn("SOUR_TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_TRANSACTION_ID)
            Me.columnSOUR_WORKORDER_TYPE = New Global.System.Data.DataColumn("SOUR_WORKORDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_TYPE)
            Me.columnSOUR_WORKORDER_BASE_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_BASE_ID)
            Me.columnSOUR_WORKORDER_LOT_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_LOT_ID)
            Me.columnSOUR_WORKORDER_SPLIT_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_SPLIT_ID)
            Me.columnSOUR_WORKORDER_SUB_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_SUB_ID)
            Me.columnSOUR_OPERATION_SEQ_NO = New Global.System.Data.DataColumn("SOUR_OPERATION_SEQ_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_OPERATION_SEQ_NO)
            Me.columnSOUR_REQ_PIECE_NO = New Global.System.Data.DataColumn("SOUR_REQ_PIECE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_REQ_PIECE_NO)
            Me.columnSOUR_CUST_ORDER_ID = New Global.System.Data.DataColumn("SOUR_CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_CUST_ORDER_ID)
            Me.columnSOUR_CUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("SOUR_CUST_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_CUST_ORDER_LINE_NO)
            Me.columnSOUR_PURC_ORDER_ID = New Global.System.Data.DataColumn("SOUR_PURC_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_PURC_ORDER_ID)
            Me.columnSOUR_PURC_ORDER_LINE_NO = New Global.System.Data.DataColumn("SOUR_PURC_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_PURC_ORDER_LINE_NO)
            Me.columnSOUR_PART_ID = New Global.System.Data.DataColumn("SOUR_PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_PART_ID)
            Me.columnSOUR_TRX_TYPE_STRG = New Global.System.Data.DataColumn("SOUR_TRX_TYPE_STRG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_TRX_TYPE_STRG)
            Me.columnSOUR_QTY = New Global.System.Data.DataColumn("SOUR_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_QTY)
            Me.columnSOUR_COSTED_QTY = New Global.System.Data.DataColumn("SOUR_COSTED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_COSTED_QTY)
            Me.columnSOUR_TRANSACTION_DATE = New Global.System.Data.DataColumn("SOUR_TRANSACTION_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_TRANSACTION_DATE)
            Me.columnSOUR_WAREHOUSE_ID = New Global.System.Data.DataColumn("SOUR_WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WAREHOUSE_ID)
            Me.columnSOUR_LOCATION_ID = New Global.System.Data.DataColumn("SOUR_LOCATION_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_LOCATION_ID)
            Me.columnSOUR_DESCRIPTION = New Global.System.Data.DataColumn("SOUR_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_DESCRIPTION)
            Me.columnSOUR_USER_ID = New Global.System.Data.DataColumn("SOUR_USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_USER_ID)
            Me.columnIsCoProduct = New Global.System.Data.DataColumn("IsCoProduct", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsCoProduct)
            Me.columnOUT_TRANS_ID.AllowDBNull = false
            Me.columnSOUR_TRANSACTION_ID.AllowDBNull = false
            Me.columnSOUR_WORKORDER_TYPE.ReadOnly = true
            Me.columnSOUR_WORKORDER_TYPE.MaxLength = 1
            Me.columnSOUR_WORKORDER_BASE_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_BASE_ID.MaxLength = 30
            Me.columnSOUR_WORKORDER_LOT_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_LOT_ID.MaxLength = 3
            Me.columnSOUR_WORKORDER_SPLIT_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_SPLIT_ID.MaxLength = 3
            Me.columnSOUR_WORKORDER_SUB_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_SUB_ID.MaxLength = 3
            Me.columnSOUR_OPERATION_SEQ_NO.ReadOnly = true
            Me.columnSOUR_REQ_PIECE_NO.ReadOnly = true
            Me.columnSOUR_CUST_ORDER_ID.ReadOnly = true
            Me.columnSOUR_CUST_ORDER_ID.MaxLength = 15
            Me.columnSOUR_CUST_ORDER_LINE_NO.ReadOnly = true
            Me.columnSOUR_PURC_ORDER_ID.ReadOnly = true
            Me.columnSOUR_PURC_ORDER_ID.MaxLength = 15
            Me.columnSOUR_PURC_ORDER_LINE_NO.ReadOnly = true
            Me.columnSOUR_PART_ID.ReadOnly = true
            Me.columnSOUR_PART_ID.MaxLength = 30
            Me.columnSOUR_TRX_TYPE_STRG.ReadOnly = true
            Me.columnSOUR_TRX_TYPE_STRG.MaxLength = 15
            Me.columnSOUR_QTY.AllowDBNull = false
            Me.columnSOUR_COSTED_QTY.AllowDBNull = false
            Me.columnSOUR_TRANSACTION_DATE.AllowDBNull = false
            Me.columnSOUR_WAREHOUSE_ID.ReadOnly = true
            Me.columnSOUR_WAREHOUSE_ID.MaxLength = 15
            Me.columnSOUR_LOCATION_ID.ReadOnly = true
            Me.columnSOUR_LOCATION_ID.MaxLength = 15
            Me.columnSOUR_DESCRIPTION.ReadOnly = true
            Me.columnSOUR_USER_ID.ReadOnly = true
            Me.columnIsCoProduct.ReadOnly = true
            Me.columnIsCoProduct.MaxLength = 1
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewSOUR_TRANSRow() As SOUR_TRANSRow
            Return CType(Me.NewRow,SOUR_TRANSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SOUR_TRANSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SOUR_TRANSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SOUR_TRANSRowChangedEvent) Is Nothing) Then
                RaiseEvent SOUR_TRANSRowChanged(Me, New SOUR_TRANSRowChangeEvent(CType(e.Row,SOUR_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SOUR_TRANSRowChangingEvent) Is Nothing) Then
                RaiseEvent SOUR_TRANSRowChanging(Me, New SOUR_TRANSRowChangeEvent(CType(e.Row,SOUR_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SOUR_TRANSRowDeletedEvent) Is Nothing) Then
                RaiseEvent SOUR_TRANSRowDeleted(Me, New SOUR_TRANSRowChangeEvent(CType(e.Row,SOUR_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SOUR_TRANSRowDeletingEvent) Is Nothing) Then
                RaiseEvent SOUR_TRANSRowDeleting(Me, New SOUR_TRANSRowChangeEvent(CType(e.Row,SOUR_TRANSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveSOUR_TRANSRow(ByVal row As SOUR_TRANSRow)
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
            attribute2.FixedValue = "SOUR_TRANSDataTable"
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
    
End Class
