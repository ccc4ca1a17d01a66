' Defines a strongly typed DataSet with two typed tables: one holding inventory transaction detail
' rows, the other holding balance-evolution rows. For the transaction table, InitClass builds the
' columns in a fixed order. That order is also the positional order the Add overloads use for
' ItemArray. InitClass also makes TRANSACTION_ID the primary key, which FindByTRANSACTION_ID
' depends on. InitExpressions then turns three read-only columns into values computed from the
' cost and quantity columns. The per-column fields set by InitClass are re-bound by name in
' InitVars after Clone, so the typed accessors follow whichever column collection the instance
' owns.
Partial Public Class DsInventory
  Inherits Global.System.Data.DataSet
  
  Partial Public Class INVENTORY_TRANS_DETAILSDataTable
    Inherits Global.System.Data.TypedTableBase(Of INVENTORY_TRANS_DETAILSRow)
    
    ''' <summary>
    ''' Creates the row through NewRow, so it is the typed row class and starts with the column
    ''' defaults. It then fills all 34 columns by position and appends the row. The argument order
    ''' must match the column order in InitClass, because ItemArray maps values by index. Appending
    ''' a TRANSACTION_ID that is already present fails the unique primary-key constraint with a
    ''' ConstraintException, and no row is added.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Overloads Function AddINVENTORY_TRANS_DETAILSRow(ByVal SiteId As String, ByVal TRANSACTION_ID As Integer, ByVal WORKORDER_TYPE As String, ByVal WORKORDER_BASE_ID As String, ByVal WORKORDER_LOT_ID As String, ByVal WORKORDER_SPLIT_ID As String, ByVal WORKORDER_SUB_ID As String, ByVal OPERATION_SEQ_NO As Short, ByVal REQ_PIECE_NO As Short, ByVal CUST_ORDER_ID As String, ByVal CUST_ORDER_LINE_NO As Short, ByVal PURC_ORDER_ID As String, ByVal PURC_ORDER_LINE_NO As Short, ByVal PART_ID As String, ByVal QTY As Decimal, ByVal COSTED_QTY As Decimal, ByVal TRANSACTION_DATE As Date, ByVal WAREHOUSE_ID As String, ByVal LOCATION_ID As String, ByVal DESCRIPTION As String, ByVal USER_ID As String, ByVal ACT_MATERIAL_COST As Decimal, ByVal ACT_LABOR_COST As Decimal, ByVal ACT_BURDEN_COST As Decimal, ByVal ACT_SERVICE_COST As Decimal, ByVal IBT_ID As String, ByVal IBT_LINE_NO As Short, ByVal TOT_COST As Decimal, ByVal TRX_TYPE As String, ByVal TraceInfo As String, ByVal CummQty As Decimal, ByVal CummTotCost As Decimal, ByVal TotUnitTrxCost As Decimal, ByVal TotUnitTrxCostGauge As Decimal) As INVENTORY_TRANS_DETAILSRow
      Dim rowINVENTORY_TRANS_DETAILSRow As INVENTORY_TRANS_DETAILSRow = CType(Me.NewRow,INVENTORY_TRANS_DETAILSRow)
      ' The positions run from 0 to 33 and follow InitClass exactly. For example, index 27 is
      ' TOT_COST and index 33 is TotUnitTrxCostGauge.
      Dim columnValuesArray() As Object = New Object() {SiteId, TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, PART_ID, QTY, COSTED_QTY, TRANSACTION_DATE, WAREHOUSE_ID, LOCATION_ID, DESCRIPTION, USER_ID, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, IBT_ID, IBT_LINE_NO, TOT_COST, TRX_TYPE, TraceInfo, CummQty, CummTotCost, TotUnitTrxCost, TotUnitTrxCostGauge}
      ' Assigning ItemArray converts each value to its column type. A string longer than its
      ' column's MaxLength, such as a 31-character PART_ID, is rejected with an ArgumentException.
      rowINVENTORY_TRANS_DETAILSRow.ItemArray = columnValuesArray
      ' Adding attaches the row and enforces the table's constraints. These are the unique
      ' TRANSACTION_ID and the non-null TRANSACTION_ID, COSTED_QTY and TRANSACTION_DATE columns.
      Me.Rows.Add(rowINVENTORY_TRANS_DETAILSRow)
      Return rowINVENTORY_TRANS_DETAILSRow
    End Function
    
    ''' <summary>
    ''' This overload takes only 31 values. It leaves out TOT_COST, TotUnitTrxCost and
    ''' TotUnitTrxCostGauge, the three columns that InitClass marks read-only and InitExpressions
    ''' computes.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Overloads Function AddINVENTORY_TRANS_DETAILSRow(ByVal SiteId As String, ByVal TRANSACTION_ID As Integer, ByVal WORKORDER_TYPE As String, ByVal WORKORDER_BASE_ID As String, ByVal WORKORDER_LOT_ID As String, ByVal WORKORDER_SPLIT_ID As String, ByVal WORKORDER_SUB_ID As String, ByVal OPERATION_SEQ_NO As Short, ByVal REQ_PIECE_NO As Short, ByVal CUST_ORDER_ID As String, ByVal CUST_ORDER_LINE_NO As Short, ByVal PURC_ORDER_ID As String, ByVal PURC_ORDER_LINE_NO As Short, ByVal PART_ID As String, ByVal QTY As Decimal, ByVal COSTED_QTY As Decimal, ByVal TRANSACTION_DATE As Date, ByVal WAREHOUSE_ID As String, ByVal LOCATION_ID As String, ByVal DESCRIPTION As String, ByVal USER_ID As String, ByVal ACT_MATERIAL_COST As Decimal, ByVal ACT_LABOR_COST As Decimal, ByVal ACT_BURDEN_COST As Decimal, ByVal ACT_SERVICE_COST As Decimal, ByVal IBT_ID As String, ByVal IBT_LINE_NO As Short, ByVal TRX_TYPE As String, ByVal TraceInfo As String, ByVal CummQty As Decimal, ByVal CummTotCost As Decimal) As INVENTORY_TRANS_DETAILSRow
      Dim rowINVENTORY_TRANS_DETAILSRow As INVENTORY_TRANS_DETAILSRow = CType(Me.NewRow,INVENTORY_TRANS_DETAILSRow)
      ' Nothing entries in an ItemArray leave that column's current value unchanged. So positions
      ' 27, 32 and 33 keep their default or computed values instead of being overwritten.
      Dim columnValuesArray() As Object = New Object() {SiteId, TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, PART_ID, QTY, COSTED_QTY, TRANSACTION_DATE, WAREHOUSE_ID, LOCATION_ID, DESCRIPTION, USER_ID, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, IBT_ID, IBT_LINE_NO, Nothing, TRX_TYPE, TraceInfo, CummQty, CummTotCost, Nothing, Nothing}
      rowINVENTORY_TRANS_DETAILSRow.ItemArray = columnValuesArray
      Me.Rows.Add(rowINVENTORY_TRANS_DETAILSRow)
      Return rowINVENTORY_TRANS_DETAILSRow
    End Function
    
    ''' <summary>
    ''' Looks up a row by the primary key defined in InitClass and returns Nothing when no row has
    ''' that TRANSACTION_ID. Find needs a primary key, so removing the isPrimaryKey constraint would
    ''' make this call throw.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Function FindByTRANSACTION_ID(ByVal TRANSACTION_ID As Integer) As INVENTORY_TRANS_DETAILSRow
      Return CType(Me.Rows.Find(New Object() {TRANSACTION_ID}),INVENTORY_TRANS_DETAILSRow)
    End Function
    
    ''' <summary>
    ''' The base Clone copies the schema into an instance obtained from CreateInstance. InitVars
    ''' then points the typed column fields at the clone's own Columns collection by name. Without
    ''' that step, accessors such as TOT_COSTColumn would not refer to the clone's columns.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataTable
      Dim cln As INVENTORY_TRANS_DETAILSDataTable = CType(MyBase.Clone,INVENTORY_TRANS_DETAILSDataTable)
      cln.InitVars
      Return cln
    End Function
    
    ''' <summary>
    ''' The base class calls this when it needs a fresh table, for example inside Clone. Returning
    ''' the typed class keeps copies typed instead of plain DataTable objects.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
      Return New INVENTORY_TRANS_DETAILSDataTable()
    End Function
    
    ''' <summary>
    ''' Re-binds each column field by looking up its name in the existing Columns collection instead
    ''' of creating columns. A name that is not present yields Nothing for that field. Each string
    ''' must therefore match the name used in InitClass exactly.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Sub InitVars()
      Me.columnSiteId = MyBase.Columns("SiteId")
      Me.columnTRANSACTION_ID = MyBase.Columns("TRANSACTION_ID")
      Me.columnWORKORDER_TYPE = MyBase.Columns("WORKORDER_TYPE")
      Me.columnWORKORDER_BASE_ID = MyBase.Columns("WORKORDER_BASE_ID")
      Me.columnWORKORDER_LOT_ID = MyBase.Columns("WORKORDER_LOT_ID")
      Me.columnWORKORDER_SPLIT_ID = MyBase.Columns("WORKORDER_SPLIT_ID")
      Me.columnWORKORDER_SUB_ID = MyBase.Columns("WORKORDER_SUB_ID")
      Me.columnOPERATION_SEQ_NO = MyBase.Columns("OPERATION_SEQ_NO")
      Me.columnREQ_PIECE_NO = MyBase.Columns("REQ_PIECE_NO")
      Me.columnCUST_ORDER_ID = MyBase.Columns("CUST_ORDER_ID")
      Me.columnCUST_ORDER_LINE_NO = MyBase.Columns("CUST_ORDER_LINE_NO")
      Me.columnPURC_ORDER_ID = MyBase.Columns("PURC_ORDER_ID")
      Me.columnPURC_ORDER_LINE_NO = MyBase.Columns("PURC_ORDER_LINE_NO")
      Me.columnPART_ID = MyBase.Columns("PART_ID")
      Me.columnQTY = MyBase.Columns("QTY")
      Me.columnCOSTED_QTY = MyBase.Columns("COSTED_QTY")
      Me.columnTRANSACTION_DATE = MyBase.Columns("TRANSACTION_DATE")
      Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
      Me.columnLOCATION_ID = MyBase.Columns("LOCATION_ID")
      Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
      Me.columnUSER_ID = MyBase.Columns("USER_ID")
      Me.columnACT_MATERIAL_COST = MyBase.Columns("ACT_MATERIAL_COST")
      Me.columnACT_LABOR_COST = MyBase.Columns("ACT_LABOR_COST")
      Me.columnACT_BURDEN_COST = MyBase.Columns("ACT_BURDEN_COST")
      Me.columnACT_SERVICE_COST = MyBase.Columns("ACT_SERVICE_COST")
      Me.columnIBT_ID = MyBase.Columns("IBT_ID")
      Me.columnIBT_LINE_NO = MyBase.Columns("IBT_LINE_NO")
      Me.columnTOT_COST = MyBase.Columns("TOT_COST")
      Me.columnTRX_TYPE = MyBase.Columns("TRX_TYPE")
      Me.columnTraceInfo = MyBase.Columns("TraceInfo")
      Me.columnCummQty = MyBase.Columns("CummQty")
      Me.columnCummTotCost = MyBase.Columns("CummTotCost")
      Me.columnTotUnitTrxCost = MyBase.Columns("TotUnitTrxCost")
      Me.columnTotUnitTrxCostGauge = MyBase.Columns("TotUnitTrxCostGauge")
    End Sub
    
    ''' <summary>
    ''' Creates the 34 columns in the order that defines ItemArray positions for the Add overloads,
    ''' then applies the key, nullability, length and default settings. Changing the order of the
    ''' Columns.Add calls shifts every positional value passed by AddINVENTORY_TRANS_DETAILSRow.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
      ' MappingType.Element makes each column serialize as a child XML element of the row, not as
      ' an attribute.
      Me.columnSiteId = New Global.System.Data.DataColumn("SiteId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnSiteId)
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
      Me.columnOPERATION_SEQ_NO = New Global.System.Data.DataColumn("OPERATION_SEQ_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnOPERATION_SEQ_NO)
      Me.columnREQ_PIECE_NO = New Global.System.Data.DataColumn("REQ_PIECE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnREQ_PIECE_NO)
      Me.columnCUST_ORDER_ID = New Global.System.Data.DataColumn("CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnCUST_ORDER_ID)
      Me.columnCUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("CUST_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnCUST_ORDER_LINE_NO)
      Me.columnPURC_ORDER_ID = New Global.System.Data.DataColumn("PURC_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnPURC_ORDER_ID)
      Me.columnPURC_ORDER_LINE_NO = New Global.System.Data.DataColumn("PURC_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnPURC_ORDER_LINE_NO)
      Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnPART_ID)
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
      Me.columnACT_MATERIAL_COST = New Global.System.Data.DataColumn("ACT_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnACT_MATERIAL_COST)
      Me.columnACT_LABOR_COST = New Global.System.Data.DataColumn("ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnACT_LABOR_COST)
      Me.columnACT_BURDEN_COST = New Global.System.Data.DataColumn("ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnACT_BURDEN_COST)
      Me.columnACT_SERVICE_COST = New Global.System.Data.DataColumn("ACT_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnACT_SERVICE_COST)
      Me.columnIBT_ID = New Global.System.Data.DataColumn("IBT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnIBT_ID)
      Me.columnIBT_LINE_NO = New Global.System.Data.DataColumn("IBT_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnIBT_LINE_NO)
      Me.columnTOT_COST = New Global.System.Data.DataColumn("TOT_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnTOT_COST)
      Me.columnTRX_TYPE = New Global.System.Data.DataColumn("TRX_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnTRX_TYPE)
      Me.columnTraceInfo = New Global.System.Data.DataColumn("TraceInfo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnTraceInfo)
      Me.columnCummQty = New Global.System.Data.DataColumn("CummQty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnCummQty)
      Me.columnCummTotCost = New Global.System.Data.DataColumn("CummTotCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnCummTotCost)
      Me.columnTotUnitTrxCost = New Global.System.Data.DataColumn("TotUnitTrxCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnTotUnitTrxCost)
      Me.columnTotUnitTrxCostGauge = New Global.System.Data.DataColumn("TotUnitTrxCostGauge", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
      MyBase.Columns.Add(Me.columnTotUnitTrxCostGauge)
      ' Passing True as the last argument makes this unique constraint the primary key on
      ' TRANSACTION_ID. That is what lets Rows.Find in FindByTRANSACTION_ID work, and it rejects
      ' duplicate IDs when rows are added.
      Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnTRANSACTION_ID}, true))
      ' A primary-key column must also be non-null, and these two lines state both rules on the
      ' column itself.
      Me.columnTRANSACTION_ID.AllowDBNull = false
      Me.columnTRANSACTION_ID.Unique = true
      ' The MaxLength values cap string lengths when values are set. For example, WORKORDER_TYPE
      ' holds one character and WORKORDER_LOT_ID three. A longer value raises an exception instead
      ' of being truncated.
      Me.columnWORKORDER_TYPE.MaxLength = 1
      Me.columnWORKORDER_BASE_ID.MaxLength = 30
      Me.columnWORKORDER_LOT_ID.MaxLength = 3
      Me.columnWORKORDER_SPLIT_ID.MaxLength = 3
      Me.columnWORKORDER_SUB_ID.MaxLength = 3
      Me.columnCUST_ORDER_ID.MaxLength = 15
      Me.columnPURC_ORDER_ID.MaxLength = 15
      Me.columnPART_ID.MaxLength = 30
      ' Apart from TRANSACTION_ID, only COSTED_QTY and TRANSACTION_DATE are required. Every other
      ' column accepts DBNull.
      Me.columnCOSTED_QTY.AllowDBNull = false
      Me.columnTRANSACTION_DATE.AllowDBNull = false
      Me.columnWAREHOUSE_ID.MaxLength = 15
      Me.columnLOCATION_ID.MaxLength = 15
      Me.columnDESCRIPTION.MaxLength = 80
      Me.columnUSER_ID.MaxLength = 20
      ' Zero defaults mean a row created without cost values still has numbers in all four cost
      ' columns. This keeps the TOT_COST sum numeric instead of null for such rows.
      Me.columnACT_MATERIAL_COST.DefaultValue = CType(0,Decimal)
      Me.columnACT_LABOR_COST.DefaultValue = CType(0,Decimal)
      Me.columnACT_BURDEN_COST.DefaultValue = CType(0,Decimal)
      Me.columnACT_SERVICE_COST.DefaultValue = CType(0,Decimal)
      Me.columnIBT_ID.MaxLength = 15
      ' TOT_COST is read-only because its value comes from the expression set in InitExpressions,
      ' not from callers.
      Me.columnTOT_COST.ReadOnly = true
      Me.columnTOT_COST.DefaultValue = CType(0,Decimal)
      Me.columnTRX_TYPE.ReadOnly = true
      Me.columnTRX_TYPE.MaxLength = 14
      Me.columnTraceInfo.ReadOnly = true
      ' 2147483647 is Integer.MaxValue, so this length limit never restricts TraceInfo in
      ' practice.
      Me.columnTraceInfo.MaxLength = 2147483647
      ' The caption is what bound grids and other UI show as the header instead of the column
      ' name.
      Me.columnCummQty.Caption = "Cumm Qty"
      Me.columnCummQty.DefaultValue = CType(0,Decimal)
      Me.columnCummTotCost.DefaultValue = CType(0,Decimal)
      ' TotUnitTrxCost and its gauge copy are both read-only because InitExpressions computes them
      ' from TOT_COST and QTY.
      Me.columnTotUnitTrxCost.ReadOnly = true
      Me.columnTotUnitTrxCost.DefaultValue = CType(0,Decimal)
      Me.columnTotUnitTrxCostGauge.ReadOnly = true
      Me.columnTotUnitTrxCostGauge.DefaultValue = CType(0,Decimal)
    End Sub
    
    ''' <summary>
    ''' Returns a detached row that carries the column defaults. It is not part of the table until
    ''' the caller passes it to Rows.Add, and only then do the key and null constraints apply.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Function NewINVENTORY_TRANS_DETAILSRow() As INVENTORY_TRANS_DETAILSRow
      Return CType(Me.NewRow,INVENTORY_TRANS_DETAILSRow)
    End Function
    
    ''' <summary>
    ''' NewRow calls this to build each row, which is why the casts to INVENTORY_TRANS_DETAILSRow
    ''' elsewhere in the class succeed.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
      Return New INVENTORY_TRANS_DETAILSRow(builder)
    End Function
    
    ''' <summary>
    ''' Tells the base class which row type to use when it creates typed row arrays.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function GetRowType() As Global.System.Type
      Return GetType(INVENTORY_TRANS_DETAILSRow)
    End Function
    
    ''' <summary>
    ''' Defines the three computed columns. TOT_COST is the sum of the four actual costs.
    ''' TotUnitTrxCost divides that sum by QTY. The gauge column repeats the unit cost. For example,
    ''' material 10, labor 5, burden 3 and service 2 give TOT_COST 20; with QTY 4 the unit cost is
    ''' 5, and with QTY 0 it is 0. The values recompute whenever a referenced column changes.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitExpressions()
      Me.TOT_COSTColumn.Expression = "ACT_MATERIAL_COST +ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST"
      ' The QTY<>0 test picks 0 as the result for zero-quantity rows instead of dividing by zero.
      Me.TotUnitTrxCostColumn.Expression = "iif (QTY<>0,TOT_COST/QTY,0)"
      ' This column always holds the same value as TotUnitTrxCost.
      Me.TotUnitTrxCostGaugeColumn.Expression = "TotUnitTrxCost"
    End Sub
    
    ''' <summary>
    ''' Runs the base handling first, so untyped RowChanged subscribers are notified before typed
    ''' ones. The typed event is raised only when someone is subscribed, which also skips building
    ''' the event arguments otherwise.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.INVENTORY_TRANS_DETAILSRowChangedEvent) Is Nothing) Then
        RaiseEvent INVENTORY_TRANS_DETAILSRowChanged(Me, New INVENTORY_TRANS_DETAILSRowChangeEvent(CType(e.Row,INVENTORY_TRANS_DETAILSRow), e.Action))
      End If
    End Sub
    
    ''' <summary>
    ''' RowChanging fires before the change is committed. An exception thrown by a handler here
    ''' stops the change from being applied.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.INVENTORY_TRANS_DETAILSRowChangingEvent) Is Nothing) Then
        RaiseEvent INVENTORY_TRANS_DETAILSRowChanging(Me, New INVENTORY_TRANS_DETAILSRowChangeEvent(CType(e.Row,INVENTORY_TRANS_DETAILSRow), e.Action))
      End If
    End Sub
    
    ''' <summary>
    ''' Fires after a row has been marked deleted and passes the typed row to subscribers of the
    ''' typed event.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.INVENTORY_TRANS_DETAILSRowDeletedEvent) Is Nothing) Then
        RaiseEvent INVENTORY_TRANS_DETAILSRowDeleted(Me, New INVENTORY_TRANS_DETAILSRowChangeEvent(CType(e.Row,INVENTORY_TRANS_DETAILSRow), e.Action))
      End If
    End Sub
    
    ''' <summary>
    ''' Fires before a row is marked deleted, following the same subscriber check as the other row
    ''' events.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.INVENTORY_TRANS_DETAILSRowDeletingEvent) Is Nothing) Then
        RaiseEvent INVENTORY_TRANS_DETAILSRowDeleting(Me, New INVENTORY_TRANS_DETAILSRowChangeEvent(CType(e.Row,INVENTORY_TRANS_DETAILSRow), e.Action))
      End If
    End Sub
    
    ''' <summary>
    ''' Rows.Remove detaches the row outright, unlike DataRow.Delete, which only marks it. A removed
    ''' row is therefore not sent as a deletion when changes are later written back through an
    ''' adapter.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Sub RemoveINVENTORY_TRANS_DETAILSRow(ByVal row As INVENTORY_TRANS_DETAILSRow)
      Me.Rows.Remove(row)
    End Sub
    
    ''' <summary>
    ''' Serves as the XML schema provider for the table type. It builds a complex type that accepts
    ''' any XML Schema content (zero or more) followed by one diffgram element. It adds fixed
    ''' attributes naming the dataset namespace and this table type. It adds the dataset's own
    ''' schema to the set only if no byte-identical schema with the same target namespace is already
    ''' there.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
      Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
      Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
      ' A throwaway DsInventory instance is created only to read its Namespace and serializable
      ' schema.
      Dim ds As DsInventory = New DsInventory()
      Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
      any1.Namespace = "http://www.w3.org/2001/XMLSchema"
      any1.MinOccurs = New Decimal(0)
      ' Using Decimal.MaxValue for MaxOccurs marks the element as unbounded.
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
      attribute2.FixedValue = "INVENTORY_TRANS_DETAILSDataTable"
      type.Attributes.Add(attribute2)
      type.Particle = sequence
      Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
      ' Comparing content is needed only when the set already holds a schema under the same target
      ' namespace. Otherwise the schema is added directly below.
      If xs.Contains(dsSchema.TargetNamespace) Then
        Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Try 
          Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
          dsSchema.Write(s1)
          Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
          Do While schemas.MoveNext
            schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
            ' Truncating s2 before each candidate is written makes sure earlier candidates' bytes
            ' do not stay in the buffer and skew the comparison.
            s2.SetLength(0)
            schema.Write(s2)
            ' Schemas of different serialized length cannot be identical, so the byte loop runs
            ' only when the lengths match.
            If (s1.Length = s2.Length) Then
              s1.Position = 0
              s2.Position = 0
              
              ' Advances both streams one byte at a time and stops at the first differing byte or
              ' at the end of s1.
              Do While ((s1.Position <> s1.Length)  _
                        AndAlso (s1.ReadByte = s2.ReadByte))
                
                
              Loop
              ' Reaching the end of s1 means every byte matched, so the schema is already in the
              ' set. The type is returned without adding a duplicate.
              If (s1.Position = s1.Length) Then
                Return type
              End If
            End If
            
          Loop
        Finally
          ' The Finally block closes both streams on every exit, including the early Return inside
          ' the loop.
          If (Not (s1) Is Nothing) Then
            s1.Close
          End If
          If (Not (s2) Is Nothing) Then
            s2.Close
          End If
        End Try
      End If
      ' Reached when no identical schema was found, or when the namespace was absent from the set.
      xs.Add(dsSchema)
      Return type
    End Function
  End Class
  
  '''<summary>
  '''Represents the strongly named DataTable class.
  '''</summary>
  <Global.System.Serializable(),  _
   Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
  Partial Public Class INVENTORY_BALANCE_EVOLUTIONDataTable
    Inherits Global.System.Data.TypedTableBase(Of INVENTORY_BALANCE_EVOLUTIONRow)
    
    ''' <summary>
    ''' Sets the table name, then runs InitClass between BeginInit and EndInit. This defers applying
    ''' the initialization until EndInit completes it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Sub New()
      MyBase.New
      Me.TableName = "INVENTORY_BALANCE_EVOLUTION"
      Me.BeginInit
      Me.InitClass
      Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Copies only table-level settings from another table, not its columns or rows. CaseSensitive,
    ''' Locale and Namespace are copied only when the source table overrides its DataSet's value, so
    ''' otherwise they stay inherited. The source table must belong to a DataSet, because
    ''' table.DataSet is dereferenced.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Sub New(ByVal table As Global.System.Data.DataTable)
      MyBase.New
      Me.TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      ' Locales are compared by their culture name string, not by object identity.
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Me.Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub
    
    ''' <summary>
    ''' The base constructor restores the schema and data from the serialization stream. InitVars
    ''' then binds the column fields to the restored columns by name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars
    End Sub
    
    ''' <summary>
    ''' Returns the cached column field, which stays Nothing until the table's initialization has
    ''' set it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public ReadOnly Property POSTING_DATEColumn() As Global.System.Data.DataColumn
      Get
        Return Me.columnPOSTING_DATE
      End Get
    End Property
    
    ''' <summary>
    ''' Like the other column property, this returns the field bound during initialization rather
    ''' than looking the column up by name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public ReadOnly Property Tot_AmntColumn() As Global.System.Data.DataColumn
      Get
        Return Me.columnTot_Amnt
      End Get
    End Property
    
    ''' <summary>
    ''' Browsable(False) hides this from property grids. The count comes from Rows.Count, which
    ''' still includes rows marked deleted until their changes are accepted.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property
    
  End Class
  
End Class
