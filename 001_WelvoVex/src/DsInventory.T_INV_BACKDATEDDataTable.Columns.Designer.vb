'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Partial Public Class DsInventory
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitExpressions()
        Me.T_INV_BACKDATED.DifferenceColumn.Expression = "TotCost-InventoryBalance"
        Me.T_INV_BACKDATED.TotCostColumn.Expression = "MaterialCost + LaborCost + BurdenCost + ServiceCost"
        Me.T_INV_BACKDATED.TOT_UNIT_COSTColumn.Expression = "UNIT_MATERIAL_COST + UNIT_LABOR_COST + UNIT_BURDEN_COST + UNIT_SERVICE_COST"
        Me.INVENTORY_TRANS_DETAILS.TOT_COSTColumn.Expression = "ACT_MATERIAL_COST +ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST"
        Me.INVENTORY_TRANS_DETAILS.TotUnitTrxCostColumn.Expression = "iif (QTY<>0,TOT_COST/QTY,0)"
        Me.INVENTORY_TRANS_DETAILS.TotUnitTrxCostGaugeColumn.Expression = "TotUnitTrxCost"
        Me.CONSUMPTION.TotCostColumn.Expression = "MaterialCost + LaborCost + BurdenCost + ServiceCost"
        Me.INV_BALANCE_BY_GL.TotalColumn.Expression = "Material + Labor + Burden + Service"
        Me.INV_BALANCE_BY_GL.DifferenceColumn.Expression = "Total - GLBalance"
        Me.INV_BALANCE_BY_GL.DifferenceOtherPostingDateColumn.Expression = "TotalOtherPostingDate - GLBalanceOtherPostingDate"
        Me.GL_TRANS_DETAILS.TotalColumn.Expression = "Material + Labor + Burden + Service"
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class T_INV_BACKDATEDDataTable
        Inherits Global.System.Data.TypedTableBase(Of T_INV_BACKDATEDRow)
        
        Private columnSiteId As Global.System.Data.DataColumn
        
        Private columnPart As Global.System.Data.DataColumn
        
        Private columnTotQty As Global.System.Data.DataColumn
        
        Private columnMaterialCost As Global.System.Data.DataColumn
        
        Private columnLaborCost As Global.System.Data.DataColumn
        
        Private columnBurdenCost As Global.System.Data.DataColumn
        
        Private columnServiceCost As Global.System.Data.DataColumn
        
        Private columnInventoryBalance As Global.System.Data.DataColumn
        
        Private columnDifference As Global.System.Data.DataColumn
        
        Private columnTotCost As Global.System.Data.DataColumn
        
        Private columnWhs As Global.System.Data.DataColumn
        
        Private columnLoc As Global.System.Data.DataColumn
        
        Private columnQtyConsumed As Global.System.Data.DataColumn
        
        Private columnDollarsConsumed As Global.System.Data.DataColumn
        
        Private columnTurns As Global.System.Data.DataColumn
        
        Private columnDescription As Global.System.Data.DataColumn
        
        Private columnCmdty As Global.System.Data.DataColumn
        
        Private columnProdCode As Global.System.Data.DataColumn
        
        Private columnCalcValByWhsWhenFIFObyPart As Global.System.Data.DataColumn
        
        Private columnUoM As Global.System.Data.DataColumn
        
        Private columnTOT_UNIT_COST As Global.System.Data.DataColumn
        
        Private columnFABRICATED As Global.System.Data.DataColumn
        
        Private columnPURCHASED As Global.System.Data.DataColumn
        
        Private columnMFG_PART_ID As Global.System.Data.DataColumn
        
        Private columnSAFETY_STOCK_QTY As Global.System.Data.DataColumn
        
        Private columnPLANNER_USER_ID As Global.System.Data.DataColumn
        
        Private columnBUYER_USER_ID As Global.System.Data.DataColumn
        
        Private columnABC_CODE As Global.System.Data.DataColumn
        
        Private columnUNIT_MATERIAL_COST As Global.System.Data.DataColumn
        
        Private columnUNIT_LABOR_COST As Global.System.Data.DataColumn
        
        Private columnUNIT_BURDEN_COST As Global.System.Data.DataColumn
        
        Private columnUNIT_SERVICE_COST As Global.System.Data.DataColumn
        
        Private columnFIXED_COST As Global.System.Data.DataColumn
        
        Private columnUNIT_PRICE As Global.System.Data.DataColumn
        
        Private columnQTY_ON_HAND As Global.System.Data.DataColumn
        
        Private columnQTY_ON_ORDER As Global.System.Data.DataColumn
        
        Private columnQTY_IN_DEMAND As Global.System.Data.DataColumn
        
        Private columnTraceable As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            Me.New(false)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "T_INV_BACKDATED"
            Me.BeginInit
            Me.InitClass
            If (initExpressions = true) Then
                Me.InitExpressions
            End If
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
        Public ReadOnly Property SiteIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSiteId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PartColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPart
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotQtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotQty
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property MaterialCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaterialCost
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LaborCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLaborCost
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BurdenCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBurdenCost
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ServiceCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnServiceCost
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property InventoryBalanceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInventoryBalance
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DifferenceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDifference
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotCost
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WhsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWhs
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LocColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLoc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QtyConsumedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQtyConsumed
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DollarsConsumedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDollarsConsumed
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TurnsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTurns
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescription
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CmdtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCmdty
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ProdCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProdCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CalcValByWhsWhenFIFObyPartColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCalcValByWhsWhenFIFObyPart
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UoMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUoM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TOT_UNIT_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOT_UNIT_COST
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
        Public ReadOnly Property MFG_PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMFG_PART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SAFETY_STOCK_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSAFETY_STOCK_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PLANNER_USER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPLANNER_USER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BUYER_USER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBUYER_USER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ABC_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABC_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNIT_MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIT_MATERIAL_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNIT_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIT_LABOR_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNIT_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIT_BURDEN_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNIT_SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIT_SERVICE_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FIXED_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFIXED_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNIT_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIT_PRICE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QTY_ON_HANDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTY_ON_HAND
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QTY_ON_ORDERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTY_ON_ORDER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QTY_IN_DEMANDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTY_IN_DEMAND
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TraceableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTraceable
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As T_INV_BACKDATEDRow
            Get
                Return CType(Me.Rows(index),T_INV_BACKDATEDRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event T_INV_BACKDATEDRowChanging As T_INV_BACKDATEDRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event T_INV_BACKDATEDRowChanged As T_INV_BACKDATEDRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event T_INV_BACKDATEDRowDeleting As T_INV_BACKDATEDRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event T_INV_BACKDATEDRowDeleted As T_INV_BACKDATEDRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddT_INV_BACKDATEDRow(ByVal row As T_INV_BACKDATEDRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddT_INV_BACKDATEDRow(ByVal SiteId As String, ByVal Part As String, ByVal TotQty As Decimal, ByVal MaterialCost As Decimal, ByVal LaborCost As Decimal, ByVal BurdenCost As Decimal, ByVal ServiceCost As Decimal, ByVal InventoryBalance As Decimal, ByVal Difference As Decimal, ByVal TotCost As Decimal, ByVal Whs As String, ByVal Loc As String, ByVal QtyConsumed As Decimal, ByVal DollarsConsumed As Decimal, ByVal Turns As Decimal, ByVal Description As String, ByVal Cmdty As String, ByVal ProdCode As String, ByVal CalcValByWhsWhenFIFObyPart As Decimal, ByVal UoM As String, ByVal TOT_UNIT_COST As Decimal, ByVal FABRICATED As String, ByVal PURCHASED As String, ByVal MFG_PART_ID As String, ByVal SAFETY_STOCK_QTY As Decimal, ByVal PLANNER_USER_ID As String, ByVal BUYER_USER_ID As String, ByVal ABC_CODE As String, ByVal UNIT_MATERIAL_COST As Decimal, ByVal UNIT_LABOR_COST As Decimal, ByVal UNIT_BURDEN_COST As Decimal, ByVal UNIT_SERVICE_COST As Decimal, ByVal FIXED_COST As Decimal, ByVal UNIT_PRICE As Decimal, ByVal QTY_ON_HAND As Decimal, ByVal QTY_ON_ORDER As Decimal, ByVal QTY_IN_DEMAND As Decimal, ByVal Traceable As Boolean) As T_INV_BACKDATEDRow
            Dim rowT_INV_BACKDATEDRow As T_INV_BACKDATEDRow = CType(Me.NewRow,T_INV_BACKDATEDRow)
            Dim columnValuesArray() As Object = New Object() {SiteId, Part, TotQty, MaterialCost, LaborCost, BurdenCost, ServiceCost, InventoryBalance, Difference, TotCost, Whs, Loc, QtyConsumed, DollarsConsumed, Turns, Description, Cmdty, ProdCode, CalcValByWhsWhenFIFObyPart, UoM, TOT_UNIT_COST, FABRICATED, PURCHASED, MFG_PART_ID, SAFETY_STOCK_QTY, PLANNER_USER_ID, BUYER_USER_ID, ABC_CODE, UNIT_MATERIAL_COST, UNIT_LABOR_COST, UNIT_BURDEN_COST, UNIT_SERVICE_COST, FIXED_COST, UNIT_PRICE, QTY_ON_HAND, QTY_ON_ORDER, QTY_IN_DEMAND, Traceable}
            rowT_INV_BACKDATEDRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowT_INV_BACKDATEDRow)
            Return rowT_INV_BACKDATEDRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddT_INV_BACKDATEDRow(ByVal SiteId As String, ByVal Part As String, ByVal TotQty As Decimal, ByVal MaterialCost As Decimal, ByVal LaborCost As Decimal, ByVal BurdenCost As Decimal, ByVal ServiceCost As Decimal, ByVal InventoryBalance As Decimal, ByVal Whs As String, ByVal Loc As String, ByVal QtyConsumed As Decimal, ByVal DollarsConsumed As Decimal, ByVal Turns As Decimal, ByVal Description As String, ByVal Cmdty As String, ByVal ProdCode As String, ByVal CalcValByWhsWhenFIFObyPart As Decimal, ByVal UoM As String, ByVal FABRICATED As String, ByVal PURCHASED As String, ByVal MFG_PART_ID As String, ByVal SAFETY_STOCK_QTY As Decimal, ByVal PLANNER_USER_ID As String, ByVal BUYER_USER_ID As String, ByVal ABC_CODE As String, ByVal UNIT_MATERIAL_COST As Decimal, ByVal UNIT_LABOR_COST As Decimal, ByVal UNIT_BURDEN_COST As Decimal, ByVal UNIT_SERVICE_COST As Decimal, ByVal FIXED_COST As Decimal, ByVal UNIT_PRICE As Decimal, ByVal QTY_ON_HAND As Decimal, ByVal QTY_ON_ORDER As Decimal, ByVal QTY_IN_DEMAND As Decimal, ByVal Traceable As Boolean) As T_INV_BACKDATEDRow
            Dim rowT_INV_BACKDATEDRow As T_INV_BACKDATEDRow = CType(Me.NewRow,T_INV_BACKDATEDRow)
            Dim columnValuesArray() As Object = New Object() {SiteId, Part, TotQty, MaterialCost, LaborCost, BurdenCost, ServiceCost, InventoryBalance, Nothing, Nothing, Whs, Loc, QtyConsumed, DollarsConsumed, Turns, Description, Cmdty, ProdCode, CalcValByWhsWhenFIFObyPart, UoM, Nothing, FABRICATED, PURCHASED, MFG_PART_ID, SAFETY_STOCK_QTY, PLANNER_USER_ID, BUYER_USER_ID, ABC_CODE, UNIT_MATERIAL_COST, UNIT_LABOR_COST, UNIT_BURDEN_COST, UNIT_SERVICE_COST, FIXED_COST, UNIT_PRICE, QTY_ON_HAND, QTY_ON_ORDER, QTY_IN_DEMAND, Traceable}
            rowT_INV_BACKDATEDRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowT_INV_BACKDATEDRow)
            Return rowT_INV_BACKDATEDRow
        End Function
        
    End Class
    
End Class
