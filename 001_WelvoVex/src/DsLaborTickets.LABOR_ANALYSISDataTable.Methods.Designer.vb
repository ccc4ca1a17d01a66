Option Strict Off
Option Explicit On

Partial Public Class DsLaborTickets
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LABOR_ANALYSISDataTable
        Inherits Global.System.Data.TypedTableBase(Of LABOR_ANALYSISRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSkip = MyBase.Columns("Skip")
            Me.columnSiteId = MyBase.Columns("SiteId")
            Me.columnWO_PART_ID = MyBase.Columns("WO_PART_ID")
            Me.columnWO_DESIRED_QTY = MyBase.Columns("WO_DESIRED_QTY")
            Me.columnWO_RECEIVED_QTY = MyBase.Columns("WO_RECEIVED_QTY")
            Me.columnWO_STATUS = MyBase.Columns("WO_STATUS")
            Me.columnWO_PRODUCT_CODE = MyBase.Columns("WO_PRODUCT_CODE")
            Me.columnWO_WAREHOUSE_ID = MyBase.Columns("WO_WAREHOUSE_ID")
            Me.columnOP_COMPLETED_QTY = MyBase.Columns("OP_COMPLETED_QTY")
            Me.columnOP_DEVIATED_QTY = MyBase.Columns("OP_DEVIATED_QTY")
            Me.columnOP_STATUS = MyBase.Columns("OP_STATUS")
            Me.columnLT_TYPE = MyBase.Columns("LT_TYPE")
            Me.columnLT_EMPLOYEE_INFO = MyBase.Columns("LT_EMPLOYEE_INFO")
            Me.columnLT_DPT = MyBase.Columns("LT_DPT")
            Me.columnLT_HOURS_BREAK = MyBase.Columns("LT_HOURS_BREAK")
            Me.columnLT_GOOD_QTY = MyBase.Columns("LT_GOOD_QTY")
            Me.columnLT_BAD_QTY = MyBase.Columns("LT_BAD_QTY")
            Me.columnLT_TRX_DATE = MyBase.Columns("LT_TRX_DATE")
            Me.columnLT_INDIRECT_ID = MyBase.Columns("LT_INDIRECT_ID")
            Me.columnLT_TRX = MyBase.Columns("LT_TRX")
            Me.columnWO_BASE_ID = MyBase.Columns("WO_BASE_ID")
            Me.columnWO_LOT_ID = MyBase.Columns("WO_LOT_ID")
            Me.columnWO_SPLIT_ID = MyBase.Columns("WO_SPLIT_ID")
            Me.columnOP_SUB_ID = MyBase.Columns("OP_SUB_ID")
            Me.columnOP_SEQ = MyBase.Columns("OP_SEQ")
            Me.columnOP_SETUP_HRS = MyBase.Columns("OP_SETUP_HRS")
            Me.columnOP_RUN_HRS = MyBase.Columns("OP_RUN_HRS")
            Me.columnOP_CALC_QTY = MyBase.Columns("OP_CALC_QTY")
            Me.columnLT_TOT_HOURS_WORKED = MyBase.Columns("LT_TOT_HOURS_WORKED")
            Me.columnLT_SETUP_HOURS_WORKED = MyBase.Columns("LT_SETUP_HOURS_WORKED")
            Me.columnLT_RUN_HOURS_WORKED = MyBase.Columns("LT_RUN_HOURS_WORKED")
            Me.columnLT_ESTIMATED_QTY = MyBase.Columns("LT_ESTIMATED_QTY")
            Me.columnLT_EFFICIENCY = MyBase.Columns("LT_EFFICIENCY")
            Me.columnLT_DirectVsIndirect = MyBase.Columns("LT_DirectVsIndirect")
            Me.columnLT_IndirectDesc = MyBase.Columns("LT_IndirectDesc")
            Me.columnLT_RESOURCE = MyBase.Columns("LT_RESOURCE")
            Me.columnLT_IN_PROCESS = MyBase.Columns("LT_IN_PROCESS")
            Me.columnOP_ACT_SETUP_HRS = MyBase.Columns("OP_ACT_SETUP_HRS")
            Me.columnOP_ACT_RUN_HRS = MyBase.Columns("OP_ACT_RUN_HRS")
            Me.columnIndirectGL = MyBase.Columns("IndirectGL")
            Me.columnACT_LABOR_COST = MyBase.Columns("ACT_LABOR_COST")
            Me.columnACT_BURDEN_COST = MyBase.Columns("ACT_BURDEN_COST")
            Me.columnMonthYear = MyBase.Columns("MonthYear")
            Me.columnYearMonth = MyBase.Columns("YearMonth")
            Me.columnTOT_ACT_COST = MyBase.Columns("TOT_ACT_COST")
            Me.columnEARNING_CODE = MyBase.Columns("EARNING_CODE")
            Me.columnHOURLY_COST = MyBase.Columns("HOURLY_COST")
            Me.columnLT_DESCRIPTION = MyBase.Columns("LT_DESCRIPTION")
            Me.columnLabor_GL_Acc = MyBase.Columns("Labor_GL_Acc")
            Me.columnBurden_GL_Acc = MyBase.Columns("Burden_GL_Acc")
            Me.columnLabor_GL_Acc_Desc = MyBase.Columns("Labor_GL_Acc_Desc")
            Me.columnBurden_GL_Acc_Desc = MyBase.Columns("Burden_GL_Acc_Desc")
            Me.columnCLOCK_IN = MyBase.Columns("CLOCK_IN")
            Me.columnCLOCK_OUT = MyBase.Columns("CLOCK_OUT")
            Me.columnACT_CLOCK_IN = MyBase.Columns("ACT_CLOCK_IN")
            Me.columnACT_CLOCK_OUT = MyBase.Columns("ACT_CLOCK_OUT")
            Me.columnUNADJ_CLOCK_IN = MyBase.Columns("UNADJ_CLOCK_IN")
            Me.columnUNADJ_CLOCK_OUT = MyBase.Columns("UNADJ_CLOCK_OUT")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSkip = New Global.System.Data.DataColumn("Skip", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSkip)
            Me.columnSiteId = New Global.System.Data.DataColumn("SiteId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSiteId)
            Me.columnWO_PART_ID = New Global.System.Data.DataColumn("WO_PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_PART_ID)
            Me.columnWO_DESIRED_QTY = New Global.System.Data.DataColumn("WO_DESIRED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_DESIRED_QTY)
            Me.columnWO_RECEIVED_QTY = New Global.System.Data.DataColumn("WO_RECEIVED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_RECEIVED_QTY)
            Me.columnWO_STATUS = New Global.System.Data.DataColumn("WO_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_STATUS)
            Me.columnWO_PRODUCT_CODE = New Global.System.Data.DataColumn("WO_PRODUCT_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_PRODUCT_CODE)
            Me.columnWO_WAREHOUSE_ID = New Global.System.Data.DataColumn("WO_WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_WAREHOUSE_ID)
            Me.columnOP_COMPLETED_QTY = New Global.System.Data.DataColumn("OP_COMPLETED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_COMPLETED_QTY)
            Me.columnOP_DEVIATED_QTY = New Global.System.Data.DataColumn("OP_DEVIATED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_DEVIATED_QTY)
            Me.columnOP_STATUS = New Global.System.Data.DataColumn("OP_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_STATUS)
            Me.columnLT_TYPE = New Global.System.Data.DataColumn("LT_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_TYPE)
            Me.columnLT_EMPLOYEE_INFO = New Global.System.Data.DataColumn("LT_EMPLOYEE_INFO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EMPLOYEE_INFO)
            Me.columnLT_DPT = New Global.System.Data.DataColumn("LT_DPT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DPT)
            Me.columnLT_HOURS_BREAK = New Global.System.Data.DataColumn("LT_HOURS_BREAK", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_HOURS_BREAK)
            Me.columnLT_GOOD_QTY = New Global.System.Data.DataColumn("LT_GOOD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_GOOD_QTY)
            Me.columnLT_BAD_QTY = New Global.System.Data.DataColumn("LT_BAD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_BAD_QTY)
            Me.columnLT_TRX_DATE = New Global.System.Data.DataColumn("LT_TRX_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_TRX_DATE)
            Me.columnLT_INDIRECT_ID = New Global.System.Data.DataColumn("LT_INDIRECT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_INDIRECT_ID)
            Me.columnLT_TRX = New Global.System.Data.DataColumn("LT_TRX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_TRX)
            Me.columnWO_BASE_ID = New Global.System.Data.DataColumn("WO_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_BASE_ID)
            Me.columnWO_LOT_ID = New Global.System.Data.DataColumn("WO_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_LOT_ID)
            Me.columnWO_SPLIT_ID = New Global.System.Data.DataColumn("WO_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_SPLIT_ID)
            Me.columnOP_SUB_ID = New Global.System.Data.DataColumn("OP_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_SUB_ID)
            Me.columnOP_SEQ = New Global.System.Data.DataColumn("OP_SEQ", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_SEQ)
            Me.columnOP_SETUP_HRS = New Global.System.Data.DataColumn("OP_SETUP_HRS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_SETUP_HRS)
            Me.columnOP_RUN_HRS = New Global.System.Data.DataColumn("OP_RUN_HRS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_RUN_HRS)
            Me.columnOP_CALC_QTY = New Global.System.Data.DataColumn("OP_CALC_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_CALC_QTY)
            Me.columnLT_TOT_HOURS_WORKED = New Global.System.Data.DataColumn("LT_TOT_HOURS_WORKED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_TOT_HOURS_WORKED)
            Me.columnLT_SETUP_HOURS_WORKED = New Global.System.Data.DataColumn("LT_SETUP_HOURS_WORKED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_SETUP_HOURS_WORKED)
            Me.columnLT_RUN_HOURS_WORKED = New Global.System.Data.DataColumn("LT_RUN_HOURS_WORKED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_RUN_HOURS_WORKED)
            Me.columnLT_ESTIMATED_QTY = New Global.System.Data.DataColumn("LT_ESTIMATED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_ESTIMATED_QTY)
            Me.columnLT_EFFICIENCY = New Global.System.Data.DataColumn("LT_EFFICIENCY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EFFICIENCY)
            Me.columnLT_DirectVsIndirect = New Global.System.Data.DataColumn("LT_DirectVsIndirect", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DirectVsIndirect)
            Me.columnLT_IndirectDesc = New Global.System.Data.DataColumn("LT_IndirectDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_IndirectDesc)
            Me.columnLT_RESOURCE = New Global.System.Data.DataColumn("LT_RESOURCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_RESOURCE)
            Me.columnLT_IN_PROCESS = New Global.System.Data.DataColumn("LT_IN_PROCESS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_IN_PROCESS)
            Me.columnOP_ACT_SETUP_HRS = New Global.System.Data.DataColumn("OP_ACT_SETUP_HRS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_ACT_SETUP_HRS)
            Me.columnOP_ACT_RUN_HRS = New Global.System.Data.DataColumn("OP_ACT_RUN_HRS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_ACT_RUN_HRS)
            Me.columnIndirectGL = New Global.System.Data.DataColumn("IndirectGL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndirectGL)
            Me.columnACT_LABOR_COST = New Global.System.Data.DataColumn("ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_LABOR_COST)
            Me.columnACT_BURDEN_COST = New Global.System.Data.DataColumn("ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_BURDEN_COST)
            Me.columnMonthYear = New Global.System.Data.DataColumn("MonthYear", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonthYear)
            Me.columnYearMonth = New Global.System.Data.DataColumn("YearMonth", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYearMonth)
            Me.columnTOT_ACT_COST = New Global.System.Data.DataColumn("TOT_ACT_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOT_ACT_COST)
            Me.columnEARNING_CODE = New Global.System.Data.DataColumn("EARNING_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEARNING_CODE)
            Me.columnHOURLY_COST = New Global.System.Data.DataColumn("HOURLY_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOURLY_COST)
            Me.columnLT_DESCRIPTION = New Global.System.Data.DataColumn("LT_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DESCRIPTION)
            Me.columnLabor_GL_Acc = New Global.System.Data.DataColumn("Labor_GL_Acc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLabor_GL_Acc)
            Me.columnBurden_GL_Acc = New Global.System.Data.DataColumn("Burden_GL_Acc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBurden_GL_Acc)
            Me.columnLabor_GL_Acc_Desc = New Global.System.Data.DataColumn("Labor_GL_Acc_Desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLabor_GL_Acc_Desc)
            Me.columnBurden_GL_Acc_Desc = New Global.System.Data.DataColumn("Burden_GL_Acc_Desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBurden_GL_Acc_Desc)
            Me.columnCLOCK_IN = New Global.System.Data.DataColumn("CLOCK_IN", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLOCK_IN)
            Me.columnCLOCK_OUT = New Global.System.Data.DataColumn("CLOCK_OUT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLOCK_OUT)
            Me.columnACT_CLOCK_IN = New Global.System.Data.DataColumn("ACT_CLOCK_IN", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_CLOCK_IN)
            Me.columnACT_CLOCK_OUT = New Global.System.Data.DataColumn("ACT_CLOCK_OUT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_CLOCK_OUT)
            Me.columnUNADJ_CLOCK_IN = New Global.System.Data.DataColumn("UNADJ_CLOCK_IN", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNADJ_CLOCK_IN)
            Me.columnUNADJ_CLOCK_OUT = New Global.System.Data.DataColumn("UNADJ_CLOCK_OUT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNADJ_CLOCK_OUT)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnLT_TRX}, true))
            Me.columnSkip.DefaultValue = CType(false,Boolean)
            Me.columnSiteId.DefaultValue = CType("-",String)
            Me.columnWO_PART_ID.ReadOnly = true
            Me.columnWO_PART_ID.MaxLength = 30
            Me.columnWO_STATUS.MaxLength = 1
            Me.columnWO_PRODUCT_CODE.ReadOnly = true
            Me.columnWO_PRODUCT_CODE.MaxLength = 15
            Me.columnWO_WAREHOUSE_ID.ReadOnly = true
            Me.columnWO_WAREHOUSE_ID.MaxLength = 15
            Me.columnOP_STATUS.MaxLength = 1
            Me.columnLT_TYPE.MaxLength = 1
            Me.columnLT_EMPLOYEE_INFO.ReadOnly = true
            Me.columnLT_EMPLOYEE_INFO.MaxLength = 81
            Me.columnLT_DPT.ReadOnly = true
            Me.columnLT_DPT.MaxLength = 98
            Me.columnLT_INDIRECT_ID.MaxLength = 15
            Me.columnLT_TRX.AllowDBNull = false
            Me.columnLT_TRX.Unique = true
            Me.columnWO_BASE_ID.MaxLength = 30
            Me.columnWO_LOT_ID.MaxLength = 3
            Me.columnWO_SPLIT_ID.MaxLength = 3
            Me.columnOP_SUB_ID.MaxLength = 3
            Me.columnOP_SETUP_HRS.DefaultValue = CType(0,Decimal)
            Me.columnOP_RUN_HRS.DefaultValue = CType(0,Decimal)
            Me.columnLT_SETUP_HOURS_WORKED.ReadOnly = true
            Me.columnLT_SETUP_HOURS_WORKED.DefaultValue = CType(0,Decimal)
            Me.columnLT_RUN_HOURS_WORKED.ReadOnly = true
            Me.columnLT_RUN_HOURS_WORKED.DefaultValue = CType(0,Decimal)
            Me.columnLT_ESTIMATED_QTY.ReadOnly = true
            Me.columnLT_EFFICIENCY.ReadOnly = true
            Me.columnLT_EFFICIENCY.DefaultValue = CType(0,Decimal)
            Me.columnLT_DirectVsIndirect.ReadOnly = true
            Me.columnLT_DirectVsIndirect.MaxLength = 8
            Me.columnLT_IndirectDesc.ReadOnly = true
            Me.columnLT_IndirectDesc.MaxLength = 40
            Me.columnLT_RESOURCE.MaxLength = 15
            Me.columnLT_IN_PROCESS.ReadOnly = true
            Me.columnLT_IN_PROCESS.MaxLength = 3
            Me.columnIndirectGL.ReadOnly = true
            Me.columnIndirectGL.MaxLength = 30
            Me.columnACT_LABOR_COST.ReadOnly = true
            Me.columnACT_BURDEN_COST.ReadOnly = true
            Me.columnMonthYear.ReadOnly = true
            Me.columnMonthYear.MaxLength = 61
            Me.columnYearMonth.ReadOnly = true
            Me.columnYearMonth.MaxLength = 61
            Me.columnTOT_ACT_COST.ReadOnly = true
            Me.columnEARNING_CODE.ReadOnly = true
            Me.columnEARNING_CODE.MaxLength = 58
            Me.columnLT_DESCRIPTION.MaxLength = 80
            Me.columnLabor_GL_Acc.MaxLength = 30
            Me.columnBurden_GL_Acc.MaxLength = 30
            Me.columnLabor_GL_Acc_Desc.MaxLength = 120
            Me.columnBurden_GL_Acc_Desc.MaxLength = 120
            Me.columnCLOCK_IN.Caption = "Clock In"
            Me.columnCLOCK_OUT.Caption = "Clock Out"
            Me.columnACT_CLOCK_IN.Caption = "Act Clock In"
            Me.columnACT_CLOCK_OUT.Caption = "Act Clock Out"
            Me.columnUNADJ_CLOCK_IN.Caption = "Unadj Clock In"
            Me.columnUNADJ_CLOCK_OUT.Caption = "Unadj Clock Out"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewLABOR_ANALYSISRow() As LABOR_ANALYSISRow
            Return CType(Me.NewRow,LABOR_ANALYSISRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LABOR_ANALYSISRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LABOR_ANALYSISRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.LT_ESTIMATED_QTYColumn.Expression = "iif (LT_TYPE='Indirect',0,iif ((OP_RUN_HRS > 0),LT_TOT_HOURS_WORKED * OP_CALC_QTY"& _ 
                " / OP_RUN_HRS ,0))"
            Me.LT_EFFICIENCYColumn.Expression = "iif (LT_TYPE='RUN',(iif (LT_ESTIMATED_QTY>0, LT_GOOD_QTY/LT_ESTIMATED_QTY,0)),( "& _ 
                "iif( LT_TYPE='Setup',( iif (OP_ACT_SETUP_HRS >0, OP_SETUP_HRS / OP_ACT_SETUP_HRS"& _ 
                "  ,0)),0)   ))"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.LABOR_ANALYSISRowChangedEvent) Is Nothing) Then
                RaiseEvent LABOR_ANALYSISRowChanged(Me, New LABOR_ANALYSISRowChangeEvent(CType(e.Row,LABOR_ANALYSISRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.LABOR_ANALYSISRowChangingEvent) Is Nothing) Then
                RaiseEvent LABOR_ANALYSISRowChanging(Me, New LABOR_ANALYSISRowChangeEvent(CType(e.Row,LABOR_ANALYSISRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LABOR_ANALYSISRowDeletedEvent) Is Nothing) Then
                RaiseEvent LABOR_ANALYSISRowDeleted(Me, New LABOR_ANALYSISRowChangeEvent(CType(e.Row,LABOR_ANALYSISRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LABOR_ANALYSISRowDeletingEvent) Is Nothing) Then
                RaiseEvent LABOR_ANALYSISRowDeleting(Me, New LABOR_ANALYSISRowChangeEvent(CType(e.Row,LABOR_ANALYSISRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveLABOR_ANALYSISRow(ByVal row As LABOR_ANALYSISRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsLaborTickets = New DsLaborTickets()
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
            attribute2.FixedValue = "LABOR_ANALYSISDataTable"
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
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class EMPLOYEERow
        Inherits Global.System.Data.DataRow
        
        Private tableEMPLOYEE As EMPLOYEEDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableEMPLOYEE = CType(Me.Table,EMPLOYEEDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ID() As String
            Get
                Return CType(Me(Me.tableEMPLOYEE.IDColumn),String)
            End Get
            Set
                Me(Me.tableEMPLOYEE.IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
