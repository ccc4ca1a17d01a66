Option Strict Off
Option Explicit On

Partial Public Class DsPartTracing
    Inherits Global.System.Data.DataSet
    
    Partial Public Class T_PART_TRACINGDataTable
        Inherits Global.System.Data.TypedTableBase(Of T_PART_TRACINGRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PartDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPartDescription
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
        Public ReadOnly Property REQ_PIECE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREQ_PIECE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TransactionTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTransactionType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property STOCK_UMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTOCK_UM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PRODUCT_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COMMODITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOMMODITY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FABRICATEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFABRICATED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PURCHASEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPURCHASED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_DESIRED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_DESIRED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_RECEIVED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_RECEIVED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TRACE_INV_TRANS_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRACE_INV_TRANS_QTY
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As T_PART_TRACINGRow
            Get
                Return CType(Me.Rows(index),T_PART_TRACINGRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddT_PART_TRACINGRow(ByVal row As T_PART_TRACINGRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddT_PART_TRACINGRow( _
                    ByVal PART_ID As String,  _
                    ByVal TRACE_ID As String,  _
                    ByVal TRANSACTION_ID As Integer,  _
                    ByVal WORKORDER_TYPE As String,  _
                    ByVal WORKORDER_BASE_ID As String,  _
                    ByVal WORKORDER_LOT_ID As String,  _
                    ByVal WORKORDER_SPLIT_ID As String,  _
                    ByVal WORKORDER_SUB_ID As String,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUST_ORDER_LINE_NO As Short,  _
                    ByVal PURC_ORDER_ID As String,  _
                    ByVal PURC_ORDER_LINE_NO As Short,  _
                    ByVal TYPE As String,  _
                    ByVal _CLASS As String,  _
                    ByVal QTY As Decimal,  _
                    ByVal TRANSACTION_DATE As Date,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal LOCATION_ID As String,  _
                    ByVal Trx_Description As String,  _
                    ByVal USER_ID As String,  _
                    ByVal IBT_ID As String,  _
                    ByVal IBT_LINE_NO As Short,  _
                    ByVal StillInStock As Decimal,  _
                    ByVal PartDescription As String,  _
                    ByVal OPERATION_SEQ_NO As Short,  _
                    ByVal REQ_PIECE_NO As Short,  _
                    ByVal TransactionType As String,  _
                    ByVal STOCK_UM As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal FABRICATED As String,  _
                    ByVal PURCHASED As String,  _
                    ByVal WO_STATUS As String,  _
                    ByVal WO_DESIRED_QTY As Decimal,  _
                    ByVal WO_RECEIVED_QTY As Decimal,  _
                    ByVal TRACE_INV_TRANS_QTY As Decimal) As T_PART_TRACINGRow
            Dim rowT_PART_TRACINGRow As T_PART_TRACINGRow = CType(Me.NewRow,T_PART_TRACINGRow)
            Dim columnValuesArray() As Object = New Object() {PART_ID, TRACE_ID, TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, TYPE, _CLASS, QTY, TRANSACTION_DATE, WAREHOUSE_ID, LOCATION_ID, Trx_Description, USER_ID, IBT_ID, IBT_LINE_NO, StillInStock, PartDescription, OPERATION_SEQ_NO, REQ_PIECE_NO, TransactionType, STOCK_UM, PRODUCT_CODE, COMMODITY_CODE, FABRICATED, PURCHASED, WO_STATUS, WO_DESIRED_QTY, WO_RECEIVED_QTY, TRACE_INV_TRANS_QTY}
            rowT_PART_TRACINGRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowT_PART_TRACINGRow)
            Return rowT_PART_TRACINGRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByPART_IDTRACE_IDTRANSACTION_ID(ByVal PART_ID As String, ByVal TRACE_ID As String, ByVal TRANSACTION_ID As Integer) As T_PART_TRACINGRow
            Return CType(Me.Rows.Find(New Object() {PART_ID, TRACE_ID, TRANSACTION_ID}),T_PART_TRACINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As T_PART_TRACINGDataTable = CType(MyBase.Clone,T_PART_TRACINGDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New T_PART_TRACINGDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnTRACE_ID = MyBase.Columns("TRACE_ID")
            Me.columnTRANSACTION_ID = MyBase.Columns("TRANSACTION_ID")
            Me.columnWORKORDER_TYPE = MyBase.Columns("WORKORDER_TYPE")
            Me.columnWORKORDER_BASE_ID = MyBase.Columns("WORKORDER_BASE_ID")
            Me.columnWORKORDER_LOT_ID = MyBase.Columns("WORKORDER_LOT_ID")
            Me.columnWORKORDER_SPLIT_ID = MyBase.Columns("WORKORDER_SPLIT_ID")
            Me.columnWORKORDER_SUB_ID = MyBase.Columns("WORKORDER_SUB_ID")
            Me.columnCUST_ORDER_ID = MyBase.Columns("CUST_ORDER_ID")
            Me.columnCUST_ORDER_LINE_NO = MyBase.Columns("CUST_ORDER_LINE_NO")
            Me.columnPURC_ORDER_ID = MyBase.Columns("PURC_ORDER_ID")
            Me.columnPURC_ORDER_LINE_NO = MyBase.Columns("PURC_ORDER_LINE_NO")
            Me.columnTYPE = MyBase.Columns("TYPE")
            Me.columnCLASS = MyBase.Columns("CLASS")
            Me.columnQTY = MyBase.Columns("QTY")
            Me.columnTRANSACTION_DATE = MyBase.Columns("TRANSACTION_DATE")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnLOCATION_ID = MyBase.Columns("LOCATION_ID")
            Me.columnTrx_Description = MyBase.Columns("Trx_Description")
            Me.columnUSER_ID = MyBase.Columns("USER_ID")
            Me.columnIBT_ID = MyBase.Columns("IBT_ID")
            Me.columnIBT_LINE_NO = MyBase.Columns("IBT_LINE_NO")
            Me.columnStillInStock = MyBase.Columns("StillInStock")
            Me.columnPartDescription = MyBase.Columns("PartDescription")
            Me.columnOPERATION_SEQ_NO = MyBase.Columns("OPERATION_SEQ_NO")
            Me.columnREQ_PIECE_NO = MyBase.Columns("REQ_PIECE_NO")
            Me.columnTransactionType = MyBase.Columns("TransactionType")
            Me.columnSTOCK_UM = MyBase.Columns("STOCK_UM")
            Me.columnPRODUCT_CODE = MyBase.Columns("PRODUCT_CODE")
            Me.columnCOMMODITY_CODE = MyBase.Columns("COMMODITY_CODE")
            Me.columnFABRICATED = MyBase.Columns("FABRICATED")
            Me.columnPURCHASED = MyBase.Columns("PURCHASED")
            Me.columnWO_STATUS = MyBase.Columns("WO_STATUS")
            Me.columnWO_DESIRED_QTY = MyBase.Columns("WO_DESIRED_QTY")
            Me.columnWO_RECEIVED_QTY = MyBase.Columns("WO_RECEIVED_QTY")
            Me.columnTRACE_INV_TRANS_QTY = MyBase.Columns("TRACE_INV_TRANS_QTY")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnTRACE_ID = New Global.System.Data.DataColumn("TRACE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRACE_ID)
            Me.columnTRANSACTION_ID = New Global.System.Data.DataColumn("TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_ID)
            Me.columnWORKORDER_TYPE = New Global.System.Data.DataColumn("WORKORDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_TYPE)
            Me.columnWORKORDER_BASE_ID = New Global.System.Data.DataColumn("WORKORDER_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_BASE_ID)
            Me.columnWORKORDER_LOT_ID = New Global.System.Data.DataColumn("WORKORDER_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_LOT_ID)
            Me.columnWORKORDER_SPLIT_ID = New Global.System.Data.DataColumn("WORKORDER_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_SPLIT_ID)
            Me.columnWORKORDER_SUB_ID = New Global.System.Data.DataColumn("WORKORDER_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_SUB_ID)
            Me.columnCUST_ORDER_ID = New Global.System.Data.DataColumn("CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_ID)
            Me.columnCUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("CUST_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_LINE_NO)
            Me.columnPURC_ORDER_ID = New Global.System.Data.DataColumn("PURC_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPURC_ORDER_ID)
            Me.columnPURC_ORDER_LINE_NO = New Global.System.Data.DataColumn("PURC_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPURC_ORDER_LINE_NO)
            Me.columnTYPE = New Global.System.Data.DataColumn("TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTYPE)
            Me.columnCLASS = New Global.System.Data.DataColumn("CLASS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.columnCLASS.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "CLASSColumn")
            Me.columnCLASS.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnCLASS")
            Me.columnCLASS.ExtendedProperties.Add("Generator_UserColumnName", "CLASS")
            MyBase.Columns.Add(Me.columnCLASS)
            Me.columnQTY = New Global.System.Data.DataColumn("QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY)
            Me.columnTRANSACTION_DATE = New Global.System.Data.DataColumn("TRANSACTION_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_DATE)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnLOCATION_ID = New Global.System.Data.DataColumn("LOCATION_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLOCATION_ID)
            Me.columnTrx_Description = New Global.System.Data.DataColumn("Trx_Description", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTrx_Description)
            Me.columnUSER_ID = New Global.System.Data.DataColumn("USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUSER_ID)
            Me.columnIBT_ID = New Global.System.Data.DataColumn("IBT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIBT_ID)
            Me.columnIBT_LINE_NO = New Global.System.Data.DataColumn("IBT_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIBT_LINE_NO)
            Me.columnStillInStock = New Global.System.Data.DataColumn("StillInStock", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStillInStock)
            Me.columnPartDescription = New Global.System.Data.DataColumn("PartDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPartDescription)
            Me.columnOPERATION_SEQ_NO = New Global.System.Data.DataColumn("OPERATION_SEQ_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOPERATION_SEQ_NO)
            Me.columnREQ_PIECE_NO = New Global.System.Data.DataColumn("REQ_PIECE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREQ_PIECE_NO)
            Me.columnTransactionType = New Global.System.Data.DataColumn("TransactionType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTransactionType)
            Me.columnSTOCK_UM = New Global.System.Data.DataColumn("STOCK_UM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTOCK_UM)
            Me.columnPRODUCT_CODE = New Global.System.Data.DataColumn("PRODUCT_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRODUCT_CODE)
            Me.columnCOMMODITY_CODE = New Global.System.Data.DataColumn("COMMODITY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOMMODITY_CODE)
            Me.columnFABRICATED = New Global.System.Data.DataColumn("FABRICATED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFABRICATED)
            Me.columnPURCHASED = New Global.System.Data.DataColumn("PURCHASED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPURCHASED)
            Me.columnWO_STATUS = New Global.System.Data.DataColumn("WO_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_STATUS)
            Me.columnWO_DESIRED_QTY = New Global.System.Data.DataColumn("WO_DESIRED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_DESIRED_QTY)
            Me.columnWO_RECEIVED_QTY = New Global.System.Data.DataColumn("WO_RECEIVED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_RECEIVED_QTY)
            Me.columnTRACE_INV_TRANS_QTY = New Global.System.Data.DataColumn("TRACE_INV_TRANS_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRACE_INV_TRANS_QTY)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnPART_ID, Me.columnTRACE_ID, Me.columnTRANSACTION_ID}, true))
            Me.columnPART_ID.AllowDBNull = false
            Me.columnPART_ID.MaxLength = 30
            Me.columnTRACE_ID.AllowDBNull = false
            Me.columnTRACE_ID.MaxLength = 30
            Me.columnTRANSACTION_ID.AllowDBNull = false
            Me.columnWORKORDER_TYPE.MaxLength = 1
            Me.columnWORKORDER_BASE_ID.MaxLength = 30
            Me.columnWORKORDER_LOT_ID.MaxLength = 3
            Me.columnWORKORDER_SPLIT_ID.MaxLength = 3
            Me.columnWORKORDER_SUB_ID.MaxLength = 3
            Me.columnCUST_ORDER_ID.MaxLength = 15
            Me.columnPURC_ORDER_ID.MaxLength = 15
            Me.columnTYPE.AllowDBNull = false
            Me.columnTYPE.MaxLength = 1
            Me.columnCLASS.AllowDBNull = false
            Me.columnCLASS.MaxLength = 1
            Me.columnQTY.AllowDBNull = false
            Me.columnTRANSACTION_DATE.AllowDBNull = false
            Me.columnWAREHOUSE_ID.MaxLength = 15
            Me.columnLOCATION_ID.MaxLength = 15
            Me.columnUSER_ID.MaxLength = 20
            Me.columnIBT_ID.MaxLength = 15
            Me.columnStillInStock.ReadOnly = true
            Me.columnOPERATION_SEQ_NO.ReadOnly = true
            Me.columnREQ_PIECE_NO.ReadOnly = true
            Me.columnTransactionType.ReadOnly = true
            Me.columnTransactionType.MaxLength = 19
            Me.columnSTOCK_UM.MaxLength = 15
            Me.columnPRODUCT_CODE.MaxLength = 15
            Me.columnCOMMODITY_CODE.MaxLength = 15
            Me.columnFABRICATED.MaxLength = 1
            Me.columnPURCHASED.MaxLength = 1
            Me.columnWO_STATUS.MaxLength = 1
            Me.columnWO_DESIRED_QTY.ReadOnly = true
            Me.columnWO_RECEIVED_QTY.ReadOnly = true
            Me.columnTRACE_INV_TRANS_QTY.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewT_PART_TRACINGRow() As T_PART_TRACINGRow
            Return CType(Me.NewRow,T_PART_TRACINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New T_PART_TRACINGRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(T_PART_TRACINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.T_PART_TRACINGRowChangedEvent) Is Nothing) Then
                RaiseEvent T_PART_TRACINGRowChanged(Me, New T_PART_TRACINGRowChangeEvent(CType(e.Row,T_PART_TRACINGRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
