Option Strict Off
Option Explicit On

Partial Public Class DsPhyCo
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PHYS_COUNT_TAGDataTable
        Inherits Global.System.Data.TypedTableBase(Of PHYS_COUNT_TAGRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TotValueAfterCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotValueAfterCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property VarianceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVariance
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
         Global.System.ComponentModel.Browsable(false)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As PHYS_COUNT_TAGRow
            Get
                Return CType(Me.Rows(index),PHYS_COUNT_TAGRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event PHYS_COUNT_TAGRowChanging As PHYS_COUNT_TAGRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event PHYS_COUNT_TAGRowChanged As PHYS_COUNT_TAGRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event PHYS_COUNT_TAGRowDeleting As PHYS_COUNT_TAGRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event PHYS_COUNT_TAGRowDeleted As PHYS_COUNT_TAGRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Overloads Sub AddPHYS_COUNT_TAGRow(ByVal row As PHYS_COUNT_TAGRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Overloads Function AddPHYS_COUNT_TAGRow( _
                    ByVal PHYS_COUNT_ID As String,  _
                    ByVal TAG_NO As Integer,  _
                    ByVal GROUP_NO As Integer,  _
                    ByVal PART_ID As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal COUNT_QTY As Decimal,  _
                    ByVal COUNT_USER_ID As String,  _
                    ByVal RECOUNT_QTY As Decimal,  _
                    ByVal RECOUNT_USER_ID As String,  _
                    ByVal COUNT_DATE As Date,  _
                    ByVal STATUS As String,  _
                    ByVal TRACE_ID As String,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal WBS_CODE As String,  _
                    ByVal PROJ_REF_SEQ_NO As Short,  _
                    ByVal PROJ_REF_SUB_ID As String,  _
                    ByVal DEPARTMENT_ID As String,  _
                    ByVal STOCK_UM As String,  _
                    ByVal PartStatus As String,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal LOCATION_ID As String,  _
                    ByVal TotUnitCost As Decimal,  _
                    ByVal FIXED_COST As Decimal,  _
                    ByVal QTY_ON_HAND As Decimal,  _
                    ByVal TotValueBeforeCount As Decimal,  _
                    ByVal TotValueAfterCount As Decimal,  _
                    ByVal Variance As Decimal) As PHYS_COUNT_TAGRow
            Dim rowPHYS_COUNT_TAGRow As PHYS_COUNT_TAGRow = CType(Me.NewRow,PHYS_COUNT_TAGRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, PRODUCT_CODE, COMMODITY_CODE, COUNT_QTY, COUNT_USER_ID, RECOUNT_QTY, RECOUNT_USER_ID, COUNT_DATE, STATUS, TRACE_ID, WAREHOUSE_ID, WBS_CODE, PROJ_REF_SEQ_NO, PROJ_REF_SUB_ID, DEPARTMENT_ID, STOCK_UM, PartStatus, DESCRIPTION, LOCATION_ID, TotUnitCost, FIXED_COST, QTY_ON_HAND, TotValueBeforeCount, TotValueAfterCount, Variance}
            rowPHYS_COUNT_TAGRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPHYS_COUNT_TAGRow)
            Return rowPHYS_COUNT_TAGRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Overloads Function AddPHYS_COUNT_TAGRow( _
                    ByVal PHYS_COUNT_ID As String,  _
                    ByVal TAG_NO As Integer,  _
                    ByVal GROUP_NO As Integer,  _
                    ByVal PART_ID As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal COUNT_QTY As Decimal,  _
                    ByVal COUNT_USER_ID As String,  _
                    ByVal RECOUNT_QTY As Decimal,  _
                    ByVal RECOUNT_USER_ID As String,  _
                    ByVal COUNT_DATE As Date,  _
                    ByVal STATUS As String,  _
                    ByVal TRACE_ID As String,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal WBS_CODE As String,  _
                    ByVal PROJ_REF_SEQ_NO As Short,  _
                    ByVal PROJ_REF_SUB_ID As String,  _
                    ByVal DEPARTMENT_ID As String,  _
                    ByVal STOCK_UM As String,  _
                    ByVal PartStatus As String,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal LOCATION_ID As String,  _
                    ByVal TotUnitCost As Decimal,  _
                    ByVal FIXED_COST As Decimal,  _
                    ByVal QTY_ON_HAND As Decimal) As PHYS_COUNT_TAGRow
            Dim rowPHYS_COUNT_TAGRow As PHYS_COUNT_TAGRow = CType(Me.NewRow,PHYS_COUNT_TAGRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, PRODUCT_CODE, COMMODITY_CODE, COUNT_QTY, COUNT_USER_ID, RECOUNT_QTY, RECOUNT_USER_ID, COUNT_DATE, STATUS, TRACE_ID, WAREHOUSE_ID, WBS_CODE, PROJ_REF_SEQ_NO, PROJ_REF_SUB_ID, DEPARTMENT_ID, STOCK_UM, PartStatus, DESCRIPTION, LOCATION_ID, TotUnitCost, FIXED_COST, QTY_ON_HAND, Nothing, Nothing, Nothing}
            rowPHYS_COUNT_TAGRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPHYS_COUNT_TAGRow)
            Return rowPHYS_COUNT_TAGRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function FindByPHYS_COUNT_IDTAG_NO(ByVal PHYS_COUNT_ID As String, ByVal TAG_NO As Integer) As PHYS_COUNT_TAGRow
            Return CType(Me.Rows.Find(New Object() {PHYS_COUNT_ID, TAG_NO}),PHYS_COUNT_TAGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PHYS_COUNT_TAGDataTable = CType(MyBase.Clone,PHYS_COUNT_TAGDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PHYS_COUNT_TAGDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Friend Sub InitVars()
            Me.columnROWID = MyBase.Columns("ROWID")
            Me.columnPHYS_COUNT_ID = MyBase.Columns("PHYS_COUNT_ID")
            Me.columnTAG_NO = MyBase.Columns("TAG_NO")
            Me.columnGROUP_NO = MyBase.Columns("GROUP_NO")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnPRODUCT_CODE = MyBase.Columns("PRODUCT_CODE")
            Me.columnCOMMODITY_CODE = MyBase.Columns("COMMODITY_CODE")
            Me.columnCOUNT_QTY = MyBase.Columns("COUNT_QTY")
            Me.columnCOUNT_USER_ID = MyBase.Columns("COUNT_USER_ID")
            Me.columnRECOUNT_QTY = MyBase.Columns("RECOUNT_QTY")
            Me.columnRECOUNT_USER_ID = MyBase.Columns("RECOUNT_USER_ID")
            Me.columnCOUNT_DATE = MyBase.Columns("COUNT_DATE")
            Me.columnSTATUS = MyBase.Columns("STATUS")
            Me.columnTRACE_ID = MyBase.Columns("TRACE_ID")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnWBS_CODE = MyBase.Columns("WBS_CODE")
            Me.columnPROJ_REF_SEQ_NO = MyBase.Columns("PROJ_REF_SEQ_NO")
            Me.columnPROJ_REF_SUB_ID = MyBase.Columns("PROJ_REF_SUB_ID")
            Me.columnDEPARTMENT_ID = MyBase.Columns("DEPARTMENT_ID")
            Me.columnSTOCK_UM = MyBase.Columns("STOCK_UM")
            Me.columnPartStatus = MyBase.Columns("PartStatus")
            Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
            Me.columnLOCATION_ID = MyBase.Columns("LOCATION_ID")
            Me.columnTotUnitCost = MyBase.Columns("TotUnitCost")
            Me.columnFIXED_COST = MyBase.Columns("FIXED_COST")
            Me.columnQTY_ON_HAND = MyBase.Columns("QTY_ON_HAND")
            Me.columnTotValueBeforeCount = MyBase.Columns("TotValueBeforeCount")
            Me.columnTotValueAfterCount = MyBase.Columns("TotValueAfterCount")
            Me.columnVariance = MyBase.Columns("Variance")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Private Sub InitClass()
            Me.columnROWID = New Global.System.Data.DataColumn("ROWID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnROWID)
            Me.columnPHYS_COUNT_ID = New Global.System.Data.DataColumn("PHYS_COUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPHYS_COUNT_ID)
            Me.columnTAG_NO = New Global.System.Data.DataColumn("TAG_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTAG_NO)
            Me.columnGROUP_NO = New Global.System.Data.DataColumn("GROUP_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGROUP_NO)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnPRODUCT_CODE = New Global.System.Data.DataColumn("PRODUCT_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRODUCT_CODE)
            Me.columnCOMMODITY_CODE = New Global.System.Data.DataColumn("COMMODITY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOMMODITY_CODE)
            Me.columnCOUNT_QTY = New Global.System.Data.DataColumn("COUNT_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNT_QTY)
            Me.columnCOUNT_USER_ID = New Global.System.Data.DataColumn("COUNT_USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNT_USER_ID)
            Me.columnRECOUNT_QTY = New Global.System.Data.DataColumn("RECOUNT_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECOUNT_QTY)
            Me.columnRECOUNT_USER_ID = New Global.System.Data.DataColumn("RECOUNT_USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECOUNT_USER_ID)
            Me.columnCOUNT_DATE = New Global.System.Data.DataColumn("COUNT_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNT_DATE)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnTRACE_ID = New Global.System.Data.DataColumn("TRACE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRACE_ID)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnWBS_CODE = New Global.System.Data.DataColumn("WBS_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWBS_CODE)
            Me.columnPROJ_REF_SEQ_NO = New Global.System.Data.DataColumn("PROJ_REF_SEQ_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPROJ_REF_SEQ_NO)
            Me.columnPROJ_REF_SUB_ID = New Global.System.Data.DataColumn("PROJ_REF_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPROJ_REF_SUB_ID)
            Me.columnDEPARTMENT_ID = New Global.System.Data.DataColumn("DEPARTMENT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPARTMENT_ID)
            Me.columnSTOCK_UM = New Global.System.Data.DataColumn("STOCK_UM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTOCK_UM)
            Me.columnPartStatus = New Global.System.Data.DataColumn("PartStatus", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPartStatus)
            Me.columnDESCRIPTION = New Global.System.Data.DataColumn("DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPTION)
            Me.columnLOCATION_ID = New Global.System.Data.DataColumn("LOCATION_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLOCATION_ID)
            Me.columnTotUnitCost = New Global.System.Data.DataColumn("TotUnitCost", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotUnitCost)
            Me.columnFIXED_COST = New Global.System.Data.DataColumn("FIXED_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFIXED_COST)
            Me.columnQTY_ON_HAND = New Global.System.Data.DataColumn("QTY_ON_HAND", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY_ON_HAND)
            Me.columnTotValueBeforeCount = New Global.System.Data.DataColumn("TotValueBeforeCount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotValueBeforeCount)
            Me.columnTotValueAfterCount = New Global.System.Data.DataColumn("TotValueAfterCount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotValueAfterCount)
            Me.columnVariance = New Global.System.Data.DataColumn("Variance", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVariance)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnPHYS_COUNT_ID, Me.columnTAG_NO}, true))
            Me.columnROWID.AutoIncrement = true
            Me.columnROWID.AutoIncrementSeed = -1
            Me.columnROWID.AutoIncrementStep = -1
            Me.columnROWID.AllowDBNull = false
            Me.columnROWID.ReadOnly = true
            Me.columnPHYS_COUNT_ID.AllowDBNull = false
            Me.columnTAG_NO.AllowDBNull = false
            Me.columnGROUP_NO.AllowDBNull = false
            Me.columnCOUNT_QTY.DefaultValue = CType(0,Decimal)
            Me.columnCOUNT_USER_ID.MaxLength = 20
            Me.columnRECOUNT_USER_ID.MaxLength = 20
            Me.columnSTATUS.AllowDBNull = false
            Me.columnSTATUS.MaxLength = 1
            Me.columnTRACE_ID.MaxLength = 30
            Me.columnWAREHOUSE_ID.MaxLength = 15
            Me.columnPROJ_REF_SUB_ID.MaxLength = 3
            Me.columnDEPARTMENT_ID.MaxLength = 15
            Me.columnSTOCK_UM.MaxLength = 15
            Me.columnPartStatus.ReadOnly = true
            Me.columnLOCATION_ID.ReadOnly = true
            Me.columnLOCATION_ID.MaxLength = 15
            Me.columnTotUnitCost.ReadOnly = true
            Me.columnTotUnitCost.DefaultValue = CType(0,Decimal)
            Me.columnTotValueBeforeCount.ReadOnly = true
            Me.columnTotValueBeforeCount.Caption = "Tot Value Before Count"
            Me.columnTotValueBeforeCount.DefaultValue = CType(0,Decimal)
            Me.columnTotValueAfterCount.ReadOnly = true
            Me.columnTotValueAfterCount.Caption = "Tot Value After Count"
            Me.columnTotValueAfterCount.DefaultValue = CType(0,Decimal)
            Me.columnVariance.ReadOnly = true
            Me.columnVariance.DefaultValue = CType(0,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function NewPHYS_COUNT_TAGRow() As PHYS_COUNT_TAGRow
            Return CType(Me.NewRow,PHYS_COUNT_TAGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PHYS_COUNT_TAGRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PHYS_COUNT_TAGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Private Sub InitExpressions()
            Me.TotValueBeforeCountColumn.Expression = "(TotUnitCost * QTY_ON_HAND ) +  FIXED_COST"
            Me.TotValueAfterCountColumn.Expression = "IIF(RECOUNT_QTY IS NULL,(TotUnitCost * COUNT_QTY ) +  FIXED_COST, (TotUnitCost * R"& _ 
                "ECOUNT_QTY) +  FIXED_COST)"
            Me.VarianceColumn.Expression = "isnull(TotValueAfterCount,0) - isnull(TotValueBeforeCount,0)"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PHYS_COUNT_TAGRowChangedEvent) Is Nothing) Then
                RaiseEvent PHYS_COUNT_TAGRowChanged(Me, New PHYS_COUNT_TAGRowChangeEvent(CType(e.Row,PHYS_COUNT_TAGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PHYS_COUNT_TAGRowChangingEvent) Is Nothing) Then
                RaiseEvent PHYS_COUNT_TAGRowChanging(Me, New PHYS_COUNT_TAGRowChangeEvent(CType(e.Row,PHYS_COUNT_TAGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PHYS_COUNT_TAGRowDeletedEvent) Is Nothing) Then
                RaiseEvent PHYS_COUNT_TAGRowDeleted(Me, New PHYS_COUNT_TAGRowChangeEvent(CType(e.Row,PHYS_COUNT_TAGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PHYS_COUNT_TAGRowDeletingEvent) Is Nothing) Then
                RaiseEvent PHYS_COUNT_TAGRowDeleting(Me, New PHYS_COUNT_TAGRowChangeEvent(CType(e.Row,PHYS_COUNT_TAGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub RemovePHYS_COUNT_TAGRow(ByVal row As PHYS_COUNT_TAGRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
