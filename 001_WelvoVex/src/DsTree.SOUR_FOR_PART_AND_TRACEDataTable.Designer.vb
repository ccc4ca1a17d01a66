Option Strict Off
Option Explicit On

Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class SOUR_FOR_PART_AND_TRACEDataTable
        Inherits Global.System.Data.TypedTableBase(Of SOUR_FOR_PART_AND_TRACERow)
        
        Private columnPART_ID As Global.System.Data.DataColumn
        
        Private columnTRACE_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_TYPE As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_BASE_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_LOT_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_CUST_ORDER_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_CUST_ORDER_LINE_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_PURC_ORDER_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_PURC_ORDER_LINE_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_IBT_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_IBT_LINE_NO As Global.System.Data.DataColumn
        
        Private columnSOUR_TRX_TYPE_STRG As Global.System.Data.DataColumn
        
        Private columnSOUR_TRANSACTION_DATE As Global.System.Data.DataColumn
        
        Private columnSOUR_WORKORDER_SUB_ID As Global.System.Data.DataColumn
        
        Private columnSOUR_QTY As Global.System.Data.DataColumn
        
        Private columnSOUR_TRANSACTION_ID As Global.System.Data.DataColumn
        
        Private columnIsCoProduct As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "SOUR_FOR_PART_AND_TRACE"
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
        Public ReadOnly Property PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TRACE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRACE_ID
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
        Public ReadOnly Property SOUR_IBT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_IBT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SOUR_IBT_LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_IBT_LINE_NO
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
        Public ReadOnly Property SOUR_TRANSACTION_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_TRANSACTION_DATE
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
        Public ReadOnly Property SOUR_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSOUR_QTY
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
        Public ReadOnly Property IsCoProductColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsCoProduct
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As SOUR_FOR_PART_AND_TRACERow
            Get
                Return CType(Me.Rows(index),SOUR_FOR_PART_AND_TRACERow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_FOR_PART_AND_TRACERowChanging As SOUR_FOR_PART_AND_TRACERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_FOR_PART_AND_TRACERowChanged As SOUR_FOR_PART_AND_TRACERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_FOR_PART_AND_TRACERowDeleting As SOUR_FOR_PART_AND_TRACERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event SOUR_FOR_PART_AND_TRACERowDeleted As SOUR_FOR_PART_AND_TRACERowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddSOUR_FOR_PART_AND_TRACERow(ByVal row As SOUR_FOR_PART_AND_TRACERow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddSOUR_FOR_PART_AND_TRACERow( _
                    ByVal PART_ID As String,  _
                    ByVal TRACE_ID As String,  _
                    ByVal SOUR_WORKORDER_TYPE As String,  _
                    ByVal SOUR_WORKORDER_BASE_ID As String,  _
                    ByVal SOUR_WORKORDER_LOT_ID As String,  _
                    ByVal SOUR_WORKORDER_SPLIT_ID As String,  _
                    ByVal SOUR_CUST_ORDER_ID As String,  _
                    ByVal SOUR_CUST_ORDER_LINE_NO As Short,  _
                    ByVal SOUR_PURC_ORDER_ID As String,  _
                    ByVal SOUR_PURC_ORDER_LINE_NO As Short,  _
                    ByVal SOUR_IBT_ID As String,  _
                    ByVal SOUR_IBT_LINE_NO As Short,  _
                    ByVal SOUR_TRX_TYPE_STRG As String,  _
                    ByVal SOUR_TRANSACTION_DATE As Date,  _
                    ByVal SOUR_WORKORDER_SUB_ID As String,  _
                    ByVal SOUR_QTY As Decimal,  _
                    ByVal SOUR_TRANSACTION_ID As Integer,  _
                    ByVal IsCoProduct As String) As SOUR_FOR_PART_AND_TRACERow
            Dim rowSOUR_FOR_PART_AND_TRACERow As SOUR_FOR_PART_AND_TRACERow = CType(Me.NewRow,SOUR_FOR_PART_AND_TRACERow)
            Dim columnValuesArray() As Object = New Object() {PART_ID, TRACE_ID, SOUR_WORKORDER_TYPE, SOUR_WORKORDER_BASE_ID, SOUR_WORKORDER_LOT_ID, SOUR_WORKORDER_SPLIT_ID, SOUR_CUST_ORDER_ID, SOUR_CUST_ORDER_LINE_NO, SOUR_PURC_ORDER_ID, SOUR_PURC_ORDER_LINE_NO, SOUR_IBT_ID, SOUR_IBT_LINE_NO, SOUR_TRX_TYPE_STRG, SOUR_TRANSACTION_DATE, SOUR_WORKORDER_SUB_ID, SOUR_QTY, SOUR_TRANSACTION_ID, IsCoProduct}
            rowSOUR_FOR_PART_AND_TRACERow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSOUR_FOR_PART_AND_TRACERow)
            Return rowSOUR_FOR_PART_AND_TRACERow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SOUR_FOR_PART_AND_TRACEDataTable = CType(MyBase.Clone,SOUR_FOR_PART_AND_TRACEDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SOUR_FOR_PART_AND_TRACEDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnTRACE_ID = MyBase.Columns("TRACE_ID")
            Me.columnSOUR_WORKORDER_TYPE = MyBase.Columns("SOUR_WORKORDER_TYPE")
            Me.columnSOUR_WORKORDER_BASE_ID = MyBase.Columns("SOUR_WORKORDER_BASE_ID")
            Me.columnSOUR_WORKORDER_LOT_ID = MyBase.Columns("SOUR_WORKORDER_LOT_ID")
            Me.columnSOUR_WORKORDER_SPLIT_ID = MyBase.Columns("SOUR_WORKORDER_SPLIT_ID")
            Me.columnSOUR_CUST_ORDER_ID = MyBase.Columns("SOUR_CUST_ORDER_ID")
            Me.columnSOUR_CUST_ORDER_LINE_NO = MyBase.Columns("SOUR_CUST_ORDER_LINE_NO")
            Me.columnSOUR_PURC_ORDER_ID = MyBase.Columns("SOUR_PURC_ORDER_ID")
            Me.columnSOUR_PURC_ORDER_LINE_NO = MyBase.Columns("SOUR_PURC_ORDER_LINE_NO")
            Me.columnSOUR_IBT_ID = MyBase.Columns("SOUR_IBT_ID")
            Me.columnSOUR_IBT_LINE_NO = MyBase.Columns("SOUR_IBT_LINE_NO")
            Me.columnSOUR_TRX_TYPE_STRG = MyBase.Columns("SOUR_TRX_TYPE_STRG")
            Me.columnSOUR_TRANSACTION_DATE = MyBase.Columns("SOUR_TRANSACTION_DATE")
            Me.columnSOUR_WORKORDER_SUB_ID = MyBase.Columns("SOUR_WORKORDER_SUB_ID")
            Me.columnSOUR_QTY = MyBase.Columns("SOUR_QTY")
            Me.columnSOUR_TRANSACTION_ID = MyBase.Columns("SOUR_TRANSACTION_ID")
            Me.columnIsCoProduct = MyBase.Columns("IsCoProduct")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnTRACE_ID = New Global.System.Data.DataColumn("TRACE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRACE_ID)
            Me.columnSOUR_WORKORDER_TYPE = New Global.System.Data.DataColumn("SOUR_WORKORDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_TYPE)
            Me.columnSOUR_WORKORDER_BASE_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_BASE_ID)
            Me.columnSOUR_WORKORDER_LOT_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_LOT_ID)
            Me.columnSOUR_WORKORDER_SPLIT_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_SPLIT_ID)
            Me.columnSOUR_CUST_ORDER_ID = New Global.System.Data.DataColumn("SOUR_CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_CUST_ORDER_ID)
            Me.columnSOUR_CUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("SOUR_CUST_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_CUST_ORDER_LINE_NO)
            Me.columnSOUR_PURC_ORDER_ID = New Global.System.Data.DataColumn("SOUR_PURC_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_PURC_ORDER_ID)
            Me.columnSOUR_PURC_ORDER_LINE_NO = New Global.System.Data.DataColumn("SOUR_PURC_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_PURC_ORDER_LINE_NO)
            Me.columnSOUR_IBT_ID = New Global.System.Data.DataColumn("SOUR_IBT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_IBT_ID)
            Me.columnSOUR_IBT_LINE_NO = New Global.System.Data.DataColumn("SOUR_IBT_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_IBT_LINE_NO)
            Me.columnSOUR_TRX_TYPE_STRG = New Global.System.Data.DataColumn("SOUR_TRX_TYPE_STRG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_TRX_TYPE_STRG)
            Me.columnSOUR_TRANSACTION_DATE = New Global.System.Data.DataColumn("SOUR_TRANSACTION_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_TRANSACTION_DATE)
            Me.columnSOUR_WORKORDER_SUB_ID = New Global.System.Data.DataColumn("SOUR_WORKORDER_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_WORKORDER_SUB_ID)
            Me.columnSOUR_QTY = New Global.System.Data.DataColumn("SOUR_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_QTY)
            Me.columnSOUR_TRANSACTION_ID = New Global.System.Data.DataColumn("SOUR_TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSOUR_TRANSACTION_ID)
            Me.columnIsCoProduct = New Global.System.Data.DataColumn("IsCoProduct", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsCoProduct)
            Me.columnPART_ID.MaxLength = 30
            Me.columnTRACE_ID.AllowDBNull = false
            Me.columnTRACE_ID.MaxLength = 30
            Me.columnSOUR_WORKORDER_TYPE.ReadOnly = true
            Me.columnSOUR_WORKORDER_TYPE.MaxLength = 1
            Me.columnSOUR_WORKORDER_BASE_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_BASE_ID.MaxLength = 30
            Me.columnSOUR_WORKORDER_LOT_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_LOT_ID.MaxLength = 3
            Me.columnSOUR_WORKORDER_SPLIT_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_SPLIT_ID.MaxLength = 3
            Me.columnSOUR_CUST_ORDER_ID.ReadOnly = true
            Me.columnSOUR_CUST_ORDER_ID.MaxLength = 15
            Me.columnSOUR_CUST_ORDER_LINE_NO.ReadOnly = true
            Me.columnSOUR_PURC_ORDER_ID.ReadOnly = true
            Me.columnSOUR_PURC_ORDER_ID.MaxLength = 15
            Me.columnSOUR_PURC_ORDER_LINE_NO.ReadOnly = true
            Me.columnSOUR_IBT_ID.ReadOnly = true
            Me.columnSOUR_IBT_ID.MaxLength = 15
            Me.columnSOUR_IBT_LINE_NO.ReadOnly = true
            Me.columnSOUR_TRX_TYPE_STRG.ReadOnly = true
            Me.columnSOUR_TRANSACTION_DATE.AllowDBNull = false
            Me.columnSOUR_WORKORDER_SUB_ID.ReadOnly = true
            Me.columnSOUR_WORKORDER_SUB_ID.MaxLength = 3
            Me.columnSOUR_QTY.AllowDBNull = false
            Me.columnSOUR_TRANSACTION_ID.AllowDBNull = false
            Me.columnIsCoProduct.ReadOnly = true
            Me.columnIsCoProduct.MaxLength = 1
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewSOUR_FOR_PART_AND_TRACERow() As SOUR_FOR_PART_AND_TRACERow
            Return CType(Me.NewRow,SOUR_FOR_PART_AND_TRACERow)
        End Function
        
    End Class
    
End Class
