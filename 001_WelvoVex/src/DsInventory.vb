' Holds inventory data in a DataSet with two strongly typed tables. T_INV_BACKDATEDDataTable
' creates its columns in InitClass with defaults, read-only flags, null rules and length limits.
' It derives total cost, total unit cost and the gap to the recorded balance through column
' expressions, and re-raises row change and delete notifications as typed events. When the columns
' already exist, as after Clone, InitVars binds the column fields to them by name.
' GetTypedTableSchema describes the table for XML serialization and adds the dataset schema to a
' set unless a byte-identical copy is already there. T_INVENTORY_BALANCEDataTable exposes PART_ID,
' TotQty and TotAmnt columns.
Partial Class DsInventory
    Inherits Global.System.Data.DataSet
    
    Partial Public Class T_INV_BACKDATEDDataTable
        Inherits Global.System.Data.TypedTableBase(Of T_INV_BACKDATEDRow)
        
        ''' <summary>
        ''' Copies the table through the base Clone, which gets its new instance from
        ''' CreateInstance, then casts the result back to this type.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' InitVars re-reads each column by name, so the clone's column fields refer to the
            ' clone's own columns instead of the original table's.
            Dim cln As T_INV_BACKDATEDDataTable = CType(MyBase.Clone,T_INV_BACKDATEDDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' The base class calls this whenever it needs a fresh table of the same type, so copies
        ''' stay T_INV_BACKDATEDDataTable and the cast in Clone holds.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New T_INV_BACKDATEDDataTable()
        End Function
        
        ''' <summary>
        ''' Rebinds every column field by looking the column up by name in the existing Columns
        ''' collection. It creates nothing, so it is only correct once columns with these exact
        ''' names exist. A name missing from Columns leaves that field Nothing, and later access
        ''' through it fails.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSiteId = MyBase.Columns("SiteId")
            Me.columnPart = MyBase.Columns("Part")
            Me.columnTotQty = MyBase.Columns("TotQty")
            Me.columnMaterialCost = MyBase.Columns("MaterialCost")
            Me.columnLaborCost = MyBase.Columns("LaborCost")
            Me.columnBurdenCost = MyBase.Columns("BurdenCost")
            Me.columnServiceCost = MyBase.Columns("ServiceCost")
            Me.columnInventoryBalance = MyBase.Columns("InventoryBalance")
            Me.columnDifference = MyBase.Columns("Difference")
            Me.columnTotCost = MyBase.Columns("TotCost")
            Me.columnWhs = MyBase.Columns("Whs")
            Me.columnLoc = MyBase.Columns("Loc")
            Me.columnQtyConsumed = MyBase.Columns("QtyConsumed")
            Me.columnDollarsConsumed = MyBase.Columns("DollarsConsumed")
            Me.columnTurns = MyBase.Columns("Turns")
            Me.columnDescription = MyBase.Columns("Description")
            Me.columnCmdty = MyBase.Columns("Cmdty")
            Me.columnProdCode = MyBase.Columns("ProdCode")
            Me.columnCalcValByWhsWhenFIFObyPart = MyBase.Columns("CalcValByWhsWhenFIFObyPart")
            Me.columnUoM = MyBase.Columns("UoM")
            Me.columnTOT_UNIT_COST = MyBase.Columns("TOT_UNIT_COST")
            Me.columnFABRICATED = MyBase.Columns("FABRICATED")
            Me.columnPURCHASED = MyBase.Columns("PURCHASED")
            Me.columnMFG_PART_ID = MyBase.Columns("MFG_PART_ID")
            Me.columnSAFETY_STOCK_QTY = MyBase.Columns("SAFETY_STOCK_QTY")
            Me.columnPLANNER_USER_ID = MyBase.Columns("PLANNER_USER_ID")
            Me.columnBUYER_USER_ID = MyBase.Columns("BUYER_USER_ID")
            Me.columnABC_CODE = MyBase.Columns("ABC_CODE")
            Me.columnUNIT_MATERIAL_COST = MyBase.Columns("UNIT_MATERIAL_COST")
            Me.columnUNIT_LABOR_COST = MyBase.Columns("UNIT_LABOR_COST")
            Me.columnUNIT_BURDEN_COST = MyBase.Columns("UNIT_BURDEN_COST")
            Me.columnUNIT_SERVICE_COST = MyBase.Columns("UNIT_SERVICE_COST")
            Me.columnFIXED_COST = MyBase.Columns("FIXED_COST")
            Me.columnUNIT_PRICE = MyBase.Columns("UNIT_PRICE")
            Me.columnQTY_ON_HAND = MyBase.Columns("QTY_ON_HAND")
            Me.columnQTY_ON_ORDER = MyBase.Columns("QTY_ON_ORDER")
            Me.columnQTY_IN_DEMAND = MyBase.Columns("QTY_IN_DEMAND")
            Me.columnTraceable = MyBase.Columns("Traceable")
        End Sub
        
        ''' <summary>
        ''' Creates each column with its .NET type and adds it to the table. Defaults and
        ''' constraints are set only after all Add calls, because they are applied through the
        ''' fields that these calls have just filled.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSiteId = New Global.System.Data.DataColumn("SiteId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSiteId)
            Me.columnPart = New Global.System.Data.DataColumn("Part", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPart)
            Me.columnTotQty = New Global.System.Data.DataColumn("TotQty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotQty)
            Me.columnMaterialCost = New Global.System.Data.DataColumn("MaterialCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaterialCost)
            Me.columnLaborCost = New Global.System.Data.DataColumn("LaborCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLaborCost)
            Me.columnBurdenCost = New Global.System.Data.DataColumn("BurdenCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBurdenCost)
            Me.columnServiceCost = New Global.System.Data.DataColumn("ServiceCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnServiceCost)
            Me.columnInventoryBalance = New Global.System.Data.DataColumn("InventoryBalance", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInventoryBalance)
            Me.columnDifference = New Global.System.Data.DataColumn("Difference", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDifference)
            Me.columnTotCost = New Global.System.Data.DataColumn("TotCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCost)
            Me.columnWhs = New Global.System.Data.DataColumn("Whs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWhs)
            Me.columnLoc = New Global.System.Data.DataColumn("Loc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLoc)
            Me.columnQtyConsumed = New Global.System.Data.DataColumn("QtyConsumed", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQtyConsumed)
            Me.columnDollarsConsumed = New Global.System.Data.DataColumn("DollarsConsumed", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDollarsConsumed)
            Me.columnTurns = New Global.System.Data.DataColumn("Turns", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTurns)
            Me.columnDescription = New Global.System.Data.DataColumn("Description", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescription)
            Me.columnCmdty = New Global.System.Data.DataColumn("Cmdty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCmdty)
            Me.columnProdCode = New Global.System.Data.DataColumn("ProdCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProdCode)
            Me.columnCalcValByWhsWhenFIFObyPart = New Global.System.Data.DataColumn("CalcValByWhsWhenFIFObyPart", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCalcValByWhsWhenFIFObyPart)
            Me.columnUoM = New Global.System.Data.DataColumn("UoM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUoM)
            Me.columnTOT_UNIT_COST = New Global.System.Data.DataColumn("TOT_UNIT_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOT_UNIT_COST)
            Me.columnFABRICATED = New Global.System.Data.DataColumn("FABRICATED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFABRICATED)
            Me.columnPURCHASED = New Global.System.Data.DataColumn("PURCHASED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPURCHASED)
            Me.columnMFG_PART_ID = New Global.System.Data.DataColumn("MFG_PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMFG_PART_ID)
            Me.columnSAFETY_STOCK_QTY = New Global.System.Data.DataColumn("SAFETY_STOCK_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSAFETY_STOCK_QTY)
            Me.columnPLANNER_USER_ID = New Global.System.Data.DataColumn("PLANNER_USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPLANNER_USER_ID)
            Me.columnBUYER_USER_ID = New Global.System.Data.DataColumn("BUYER_USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBUYER_USER_ID)
            Me.columnABC_CODE = New Global.System.Data.DataColumn("ABC_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABC_CODE)
            Me.columnUNIT_MATERIAL_COST = New Global.System.Data.DataColumn("UNIT_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIT_MATERIAL_COST)
            Me.columnUNIT_LABOR_COST = New Global.System.Data.DataColumn("UNIT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIT_LABOR_COST)
            Me.columnUNIT_BURDEN_COST = New Global.System.Data.DataColumn("UNIT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIT_BURDEN_COST)
            Me.columnUNIT_SERVICE_COST = New Global.System.Data.DataColumn("UNIT_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIT_SERVICE_COST)
            Me.columnFIXED_COST = New Global.System.Data.DataColumn("FIXED_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFIXED_COST)
            Me.columnUNIT_PRICE = New Global.System.Data.DataColumn("UNIT_PRICE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIT_PRICE)
            Me.columnQTY_ON_HAND = New Global.System.Data.DataColumn("QTY_ON_HAND", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY_ON_HAND)
            Me.columnQTY_ON_ORDER = New Global.System.Data.DataColumn("QTY_ON_ORDER", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY_ON_ORDER)
            Me.columnQTY_IN_DEMAND = New Global.System.Data.DataColumn("QTY_IN_DEMAND", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY_IN_DEMAND)
            Me.columnTraceable = New Global.System.Data.DataColumn("Traceable", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTraceable)
            ' A new row gets "-" rather than DBNull in the two identifying text columns, so SiteId
            ' and Part hold a value even when the caller never sets them.
            Me.columnSiteId.DefaultValue = CType("-",String)
            Me.columnPart.DefaultValue = CType("-",String)
            ' The cost and quantity totals are read-only with a zero default. A new row starts at
            ' 0, and once the row is in the table, writing these columns throws. TotCost,
            ' Difference and TOT_UNIT_COST also get expressions in InitExpressions, so their
            ' values are computed.
            Me.columnTotQty.ReadOnly = true
            Me.columnTotQty.DefaultValue = CType(0,Decimal)
            Me.columnMaterialCost.ReadOnly = true
            Me.columnMaterialCost.DefaultValue = CType(0,Decimal)
            Me.columnLaborCost.ReadOnly = true
            Me.columnLaborCost.DefaultValue = CType(0,Decimal)
            Me.columnBurdenCost.ReadOnly = true
            Me.columnBurdenCost.DefaultValue = CType(0,Decimal)
            Me.columnServiceCost.ReadOnly = true
            Me.columnServiceCost.DefaultValue = CType(0,Decimal)
            ' InventoryBalance, QtyConsumed, DollarsConsumed, Turns and CalcValByWhsWhenFIFObyPart
            ' default to 0 but stay writable, so rows already in the table can be updated.
            ' Difference depends on InventoryBalance and follows any such change.
            Me.columnInventoryBalance.DefaultValue = CType(0,Decimal)
            Me.columnDifference.ReadOnly = true
            Me.columnDifference.DefaultValue = CType(0,Decimal)
            Me.columnTotCost.ReadOnly = true
            Me.columnTotCost.DefaultValue = CType(0,Decimal)
            Me.columnQtyConsumed.DefaultValue = CType(0,Decimal)
            Me.columnDollarsConsumed.DefaultValue = CType(0,Decimal)
            Me.columnTurns.DefaultValue = CType(0,Decimal)
            ' Description, Cmdty and ProdCode are read-only and have no default. A new row holds
            ' DBNull in them unless values are supplied before the row is added.
            Me.columnDescription.ReadOnly = true
            Me.columnCmdty.ReadOnly = true
            Me.columnProdCode.ReadOnly = true
            Me.columnCalcValByWhsWhenFIFObyPart.DefaultValue = CType(0,Decimal)
            ' UoM, FABRICATED, PURCHASED, the four unit cost columns, FIXED_COST and the three
            ' QTY_ columns reject DBNull and have no default, so every row needs real values there
            ' before it can be added. MaxLength caps UoM at 15 characters and FABRICATED and
            ' PURCHASED at one character, and longer strings are refused.
            Me.columnUoM.AllowDBNull = false
            Me.columnUoM.MaxLength = 15
            Me.columnTOT_UNIT_COST.ReadOnly = true
            Me.columnTOT_UNIT_COST.DefaultValue = CType(0,Decimal)
            Me.columnFABRICATED.AllowDBNull = false
            Me.columnFABRICATED.MaxLength = 1
            Me.columnPURCHASED.AllowDBNull = false
            Me.columnPURCHASED.MaxLength = 1
            ' PLANNER_USER_ID and ABC_CODE accept DBNull but are limited to 20 and 1 characters.
            ' No length limit is set here for MFG_PART_ID or BUYER_USER_ID.
            Me.columnPLANNER_USER_ID.MaxLength = 20
            Me.columnABC_CODE.MaxLength = 1
            Me.columnUNIT_MATERIAL_COST.AllowDBNull = false
            Me.columnUNIT_LABOR_COST.AllowDBNull = false
            Me.columnUNIT_BURDEN_COST.AllowDBNull = false
            Me.columnUNIT_SERVICE_COST.AllowDBNull = false
            Me.columnFIXED_COST.AllowDBNull = false
            Me.columnQTY_ON_HAND.AllowDBNull = false
            Me.columnQTY_ON_ORDER.AllowDBNull = false
            Me.columnQTY_IN_DEMAND.AllowDBNull = false
            ' Traceable is read-only with neither a default nor a null rule, so it keeps whatever
            ' value the row had when it was added, including DBNull.
            Me.columnTraceable.ReadOnly = true
        End Sub
        
        ''' <summary>
        ''' Returns a detached row from NewRow, which must be filled and then added to Rows to
        ''' become part of the table. The cast succeeds because NewRowFromBuilder creates typed
        ''' rows.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewT_INV_BACKDATEDRow() As T_INV_BACKDATEDRow
            Return CType(Me.NewRow,T_INV_BACKDATEDRow)
        End Function
        
        ''' <summary>
        ''' The base table uses this for every row it creates, so each row of this table is a
        ''' T_INV_BACKDATEDRow and the casts in the row event handlers below hold.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New T_INV_BACKDATEDRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports the typed row class to the base DataTable, so row arrays it builds use that
        ''' class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(T_INV_BACKDATEDRow)
        End Function
        
        ''' <summary>
        ''' Sets computed columns by name. With MaterialCost 10, LaborCost 5, BurdenCost 2 and
        ''' ServiceCost 1, TotCost is 18. With InventoryBalance 20, Difference is 18 - 20 = -2, so a
        ''' negative Difference means the recorded balance exceeds the summed costs. TOT_UNIT_COST
        ''' adds the four unit costs the same way. Difference refers to TotCost, which is itself an
        ''' expression. Renaming any referenced column in InitClass without changing these strings
        ''' breaks the expressions.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.DifferenceColumn.Expression = "TotCost-InventoryBalance"
            Me.TotCostColumn.Expression = "MaterialCost + LaborCost + BurdenCost + ServiceCost"
            Me.TOT_UNIT_COSTColumn.Expression = "UNIT_MATERIAL_COST + UNIT_LABOR_COST + UNIT_BURDEN_COST + UNIT_SERVICE_COST"
        End Sub
        
        ''' <summary>
        ''' Runs the base handling first, so untyped RowChanged handlers fire before the typed one.
        ''' The typed event is raised only when it has subscribers, and it carries the row cast to
        ''' T_INV_BACKDATEDRow along with the same action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.T_INV_BACKDATEDRowChangedEvent) Is Nothing) Then
                RaiseEvent T_INV_BACKDATEDRowChanged(Me, New T_INV_BACKDATEDRowChangeEvent(CType(e.Row,T_INV_BACKDATEDRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same pattern before a change is committed, so an exception thrown by a typed
        ''' RowChanging handler propagates to the code that made the change.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.T_INV_BACKDATEDRowChangingEvent) Is Nothing) Then
                RaiseEvent T_INV_BACKDATEDRowChanging(Me, New T_INV_BACKDATEDRowChangeEvent(CType(e.Row,T_INV_BACKDATEDRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards a deletion after it has taken effect. By then the row's current values can no
        ''' longer be read, so handlers must use the Original row version.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.T_INV_BACKDATEDRowDeletedEvent) Is Nothing) Then
                RaiseEvent T_INV_BACKDATEDRowDeleted(Me, New T_INV_BACKDATEDRowChangeEvent(CType(e.Row,T_INV_BACKDATEDRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards a pending deletion before it takes effect, while the row's values can still be
        ''' read normally.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.T_INV_BACKDATEDRowDeletingEvent) Is Nothing) Then
                RaiseEvent T_INV_BACKDATEDRowDeleting(Me, New T_INV_BACKDATEDRowChangeEvent(CType(e.Row,T_INV_BACKDATEDRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the row out of the table entirely through Rows.Remove instead of marking it
        ''' deleted. No Deleted row is left behind for change tracking; marking a row deleted is
        ''' done with the row's own Delete.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveT_INV_BACKDATEDRow(ByVal row As T_INV_BACKDATEDRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Builds the XML schema type for this table. The type holds any number of elements from
        ''' the XML Schema namespace, then at least one diffgram element, both validated laxly. It
        ''' also has fixed attributes that name the dataset namespace and the table type.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' This DsInventory instance is used only to read the dataset namespace and schema;
            ' nothing is added to it.
            Dim ds As DsInventory = New DsInventory()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            ' MinOccurs 0 with MaxOccurs Decimal.MaxValue lets these elements appear any number of
            ' times, including none, because the schema classes treat that maximum as unbounded.
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' The diffgram element must appear at least once. MaxOccurs is left at its default,
            ' which limits it to one.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "T_INV_BACKDATEDDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' Adds the dataset schema to the caller's set unless an identical copy is already
            ' there, so repeated calls for tables of the same dataset do not register that schema
            ' twice.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' The dataset schema is written once into s1. Each existing schema with the
                    ' same target namespace is then written into s2 for comparison.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' Truncating s2 before each write stops bytes from a longer earlier
                        ' candidate from trailing after the current one.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Only schemas whose serialized length matches are compared byte by byte.
                        ' Both streams are rewound first, because writing left them at their ends.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' The empty loop advances both streams while their bytes agree. For
                            ' two 100-byte streams that first differ at index 40, ReadByte has
                            ' already consumed that byte, so the loop stops with s1 at position
                            ' 41, which does not count as a match. A full match stops at position
                            ' 100.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 means every byte matched, so the set is left
                            ' unchanged. The Finally block still closes both streams on this early
                            ' return.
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
            ' Either no schema existed for that namespace or none was identical, so the dataset
            ' schema is added before the type is returned.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class T_INVENTORY_BALANCEDataTable
        Inherits Global.System.Data.TypedTableBase(Of T_INVENTORY_BALANCERow)
        
        ''' <summary>
        ''' Creates the table named T_INVENTORY_BALANCE. The column setup in InitClass runs between
        ''' BeginInit and EndInit, so the table applies it as one initialization step.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "T_INVENTORY_BALANCE"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies the name and settings of an existing untyped table but none of its columns or
        ''' rows. CaseSensitive, Locale and Namespace are copied only when the source overrides its
        ''' dataset's value; otherwise this table takes the value of the dataset it joins.
        ''' table.DataSet is read unconditionally, so the source table must belong to a DataSet.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through their string names, so two distinct culture objects for
            ' the same culture count as equal and are not copied.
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
        ''' On deserialization, the base constructor restores the table from the serialized data.
        ''' InitVars then binds the column fields by name, because InitClass does not run on this
        ''' path.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' The column accessors return the fields set by InitClass or InitVars. A field is Nothing
        ''' if its named column was absent when InitVars ran.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_ID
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
        Public ReadOnly Property TotAmntColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotAmnt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Returns the same value as Rows.Count. Browsable(false) keeps it out of property
                ' browsers.
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As T_INVENTORY_BALANCERow
            Get
                ' Indexes Rows by position and casts the result to the typed row. An index outside
                ' 0 to Count - 1 throws from the Rows collection.
                Return CType(Me.Rows(index),T_INVENTORY_BALANCERow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event T_INVENTORY_BALANCERowChanging As T_INVENTORY_BALANCERowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event T_INVENTORY_BALANCERowChanged As T_INVENTORY_BALANCERowChangeEventHandler
        
    End Class
    
End Class
