Partial Public Class DsLaborTickets
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LABOR_ANALYSISDataTable
        Inherits Global.System.Data.TypedTableBase(Of LABOR_ANALYSISRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_TRXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_TRX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_BASE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_BASE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_LOT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_LOT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_SPLIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_SPLIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_SUB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_SUB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_SEQColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_SEQ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_SETUP_HRSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_SETUP_HRS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_RUN_HRSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_RUN_HRS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_CALC_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_CALC_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_TOT_HOURS_WORKEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_TOT_HOURS_WORKED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_SETUP_HOURS_WORKEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_SETUP_HOURS_WORKED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_RUN_HOURS_WORKEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_RUN_HOURS_WORKED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_ESTIMATED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_ESTIMATED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_EFFICIENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_EFFICIENCY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_DirectVsIndirectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_DirectVsIndirect
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_IndirectDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_IndirectDesc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_RESOURCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_RESOURCE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_IN_PROCESSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_IN_PROCESS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_ACT_SETUP_HRSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_ACT_SETUP_HRS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_ACT_RUN_HRSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_ACT_RUN_HRS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property IndirectGLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIndirectGL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACT_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACT_LABOR_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACT_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACT_BURDEN_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property MonthYearColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonthYear
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property YearMonthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYearMonth
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TOT_ACT_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOT_ACT_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EARNING_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEARNING_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property HOURLY_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOURLY_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_DESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Labor_GL_AccColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLabor_GL_Acc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Burden_GL_AccColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBurden_GL_Acc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Labor_GL_Acc_DescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLabor_GL_Acc_Desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Burden_GL_Acc_DescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBurden_GL_Acc_Desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CLOCK_INColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLOCK_IN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CLOCK_OUTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLOCK_OUT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACT_CLOCK_INColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACT_CLOCK_IN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACT_CLOCK_OUTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACT_CLOCK_OUT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNADJ_CLOCK_INColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNADJ_CLOCK_IN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UNADJ_CLOCK_OUTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNADJ_CLOCK_OUT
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As LABOR_ANALYSISRow
            Get
                Return CType(Me.Rows(index),LABOR_ANALYSISRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LABOR_ANALYSISRowChanging As LABOR_ANALYSISRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LABOR_ANALYSISRowChanged As LABOR_ANALYSISRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LABOR_ANALYSISRowDeleting As LABOR_ANALYSISRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LABOR_ANALYSISRowDeleted As LABOR_ANALYSISRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddLABOR_ANALYSISRow(ByVal row As LABOR_ANALYSISRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddLABOR_ANALYSISRow( _
                    ByVal Skip As Boolean,  _
                    ByVal SiteId As String,  _
                    ByVal WO_PART_ID As String,  _
                    ByVal WO_DESIRED_QTY As Decimal,  _
                    ByVal WO_RECEIVED_QTY As Decimal,  _
                    ByVal WO_STATUS As String,  _
                    ByVal WO_PRODUCT_CODE As String,  _
                    ByVal WO_WAREHOUSE_ID As String,  _
                    ByVal OP_COMPLETED_QTY As Decimal,  _
                    ByVal OP_DEVIATED_QTY As Decimal,  _
                    ByVal OP_STATUS As String,  _
                    ByVal LT_TYPE As String,  _
                    ByVal LT_EMPLOYEE_INFO As String,  _
                    ByVal LT_DPT As String,  _
                    ByVal LT_HOURS_BREAK As Decimal,  _
                    ByVal LT_GOOD_QTY As Decimal,  _
                    ByVal LT_BAD_QTY As Decimal,  _
                    ByVal LT_TRX_DATE As Date,  _
                    ByVal LT_INDIRECT_ID As String,  _
                    ByVal LT_TRX As Integer,  _
                    ByVal WO_BASE_ID As String,  _
                    ByVal WO_LOT_ID As String,  _
                    ByVal WO_SPLIT_ID As String,  _
                    ByVal OP_SUB_ID As String,  _
                    ByVal OP_SEQ As Short,  _
                    ByVal OP_SETUP_HRS As Decimal,  _
                    ByVal OP_RUN_HRS As Decimal,  _
                    ByVal OP_CALC_QTY As Decimal,  _
                    ByVal LT_TOT_HOURS_WORKED As Decimal,  _
                    ByVal LT_SETUP_HOURS_WORKED As Decimal,  _
                    ByVal LT_RUN_HOURS_WORKED As Decimal,  _
                    ByVal LT_ESTIMATED_QTY As Decimal,  _
                    ByVal LT_EFFICIENCY As Decimal,  _
                    ByVal LT_DirectVsIndirect As String,  _
                    ByVal LT_IndirectDesc As String,  _
                    ByVal LT_RESOURCE As String,  _
                    ByVal LT_IN_PROCESS As String,  _
                    ByVal OP_ACT_SETUP_HRS As Decimal,  _
                    ByVal OP_ACT_RUN_HRS As Decimal,  _
                    ByVal IndirectGL As String,  _
                    ByVal ACT_LABOR_COST As Decimal,  _
                    ByVal ACT_BURDEN_COST As Decimal,  _
                    ByVal MonthYear As String,  _
                    ByVal YearMonth As String,  _
                    ByVal TOT_ACT_COST As Decimal,  _
                    ByVal EARNING_CODE As String,  _
                    ByVal HOURLY_COST As Decimal,  _
                    ByVal LT_DESCRIPTION As String,  _
                    ByVal Labor_GL_Acc As String,  _
                    ByVal Burden_GL_Acc As String,  _
                    ByVal Labor_GL_Acc_Desc As String,  _
                    ByVal Burden_GL_Acc_Desc As String,  _
                    ByVal CLOCK_IN As Date,  _
                    ByVal CLOCK_OUT As Date,  _
                    ByVal ACT_CLOCK_IN As Date,  _
                    ByVal ACT_CLOCK_OUT As Date,  _
                    ByVal UNADJ_CLOCK_IN As Date,  _
                    ByVal UNADJ_CLOCK_OUT As Date) As LABOR_ANALYSISRow
            Dim rowLABOR_ANALYSISRow As LABOR_ANALYSISRow = CType(Me.NewRow,LABOR_ANALYSISRow)
            Dim columnValuesArray() As Object = New Object() {Skip, SiteId, WO_PART_ID, WO_DESIRED_QTY, WO_RECEIVED_QTY, WO_STATUS, WO_PRODUCT_CODE, WO_WAREHOUSE_ID, OP_COMPLETED_QTY, OP_DEVIATED_QTY, OP_STATUS, LT_TYPE, LT_EMPLOYEE_INFO, LT_DPT, LT_HOURS_BREAK, LT_GOOD_QTY, LT_BAD_QTY, LT_TRX_DATE, LT_INDIRECT_ID, LT_TRX, WO_BASE_ID, WO_LOT_ID, WO_SPLIT_ID, OP_SUB_ID, OP_SEQ, OP_SETUP_HRS, OP_RUN_HRS, OP_CALC_QTY, LT_TOT_HOURS_WORKED, LT_SETUP_HOURS_WORKED, LT_RUN_HOURS_WORKED, LT_ESTIMATED_QTY, LT_EFFICIENCY, LT_DirectVsIndirect, LT_IndirectDesc, LT_RESOURCE, LT_IN_PROCESS, OP_ACT_SETUP_HRS, OP_ACT_RUN_HRS, IndirectGL, ACT_LABOR_COST, ACT_BURDEN_COST, MonthYear, YearMonth, TOT_ACT_COST, EARNING_CODE, HOURLY_COST, LT_DESCRIPTION, Labor_GL_Acc, Burden_GL_Acc, Labor_GL_Acc_Desc, Burden_GL_Acc_Desc, CLOCK_IN, CLOCK_OUT, ACT_CLOCK_IN, ACT_CLOCK_OUT, UNADJ_CLOCK_IN, UNADJ_CLOCK_OUT}
            rowLABOR_ANALYSISRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLABOR_ANALYSISRow)
            Return rowLABOR_ANALYSISRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddLABOR_ANALYSISRow( _
                    ByVal Skip As Boolean,  _
                    ByVal SiteId As String,  _
                    ByVal WO_PART_ID As String,  _
                    ByVal WO_DESIRED_QTY As Decimal,  _
                    ByVal WO_RECEIVED_QTY As Decimal,  _
                    ByVal WO_STATUS As String,  _
                    ByVal WO_PRODUCT_CODE As String,  _
                    ByVal WO_WAREHOUSE_ID As String,  _
                    ByVal OP_COMPLETED_QTY As Decimal,  _
                    ByVal OP_DEVIATED_QTY As Decimal,  _
                    ByVal OP_STATUS As String,  _
                    ByVal LT_TYPE As String,  _
                    ByVal LT_EMPLOYEE_INFO As String,  _
                    ByVal LT_DPT As String,  _
                    ByVal LT_HOURS_BREAK As Decimal,  _
                    ByVal LT_GOOD_QTY As Decimal,  _
                    ByVal LT_BAD_QTY As Decimal,  _
                    ByVal LT_TRX_DATE As Date,  _
                    ByVal LT_INDIRECT_ID As String,  _
                    ByVal LT_TRX As Integer,  _
                    ByVal WO_BASE_ID As String,  _
                    ByVal WO_LOT_ID As String,  _
                    ByVal WO_SPLIT_ID As String,  _
                    ByVal OP_SUB_ID As String,  _
                    ByVal OP_SEQ As Short,  _
                    ByVal OP_SETUP_HRS As Decimal,  _
                    ByVal OP_RUN_HRS As Decimal,  _
                    ByVal OP_CALC_QTY As Decimal,  _
                    ByVal LT_TOT_HOURS_WORKED As Decimal,  _
                    ByVal LT_SETUP_HOURS_WORKED As Decimal,  _
                    ByVal LT_RUN_HOURS_WORKED As Decimal,  _
                    ByVal LT_DirectVsIndirect As String,  _
                    ByVal LT_IndirectDesc As String,  _
                    ByVal LT_RESOURCE As String,  _
                    ByVal LT_IN_PROCESS As String,  _
                    ByVal OP_ACT_SETUP_HRS As Decimal,  _
                    ByVal OP_ACT_RUN_HRS As Decimal,  _
                    ByVal IndirectGL As String,  _
                    ByVal ACT_LABOR_COST As Decimal,  _
                    ByVal ACT_BURDEN_COST As Decimal,  _
                    ByVal MonthYear As String,  _
                    ByVal YearMonth As String,  _
                    ByVal TOT_ACT_COST As Decimal,  _
                    ByVal EARNING_CODE As String,  _
                    ByVal HOURLY_COST As Decimal,  _
                    ByVal LT_DESCRIPTION As String,  _
                    ByVal Labor_GL_Acc As String,  _
                    ByVal Burden_GL_Acc As String,  _
                    ByVal Labor_GL_Acc_Desc As String,  _
                    ByVal Burden_GL_Acc_Desc As String,  _
                    ByVal CLOCK_IN As Date,  _
                    ByVal CLOCK_OUT As Date,  _
                    ByVal ACT_CLOCK_IN As Date,  _
                    ByVal ACT_CLOCK_OUT As Date,  _
                    ByVal UNADJ_CLOCK_IN As Date,  _
                    ByVal UNADJ_CLOCK_OUT As Date) As LABOR_ANALYSISRow
            Dim rowLABOR_ANALYSISRow As LABOR_ANALYSISRow = CType(Me.NewRow,LABOR_ANALYSISRow)
            Dim columnValuesArray() As Object = New Object() {Skip, SiteId, WO_PART_ID, WO_DESIRED_QTY, WO_RECEIVED_QTY, WO_STATUS, WO_PRODUCT_CODE, WO_WAREHOUSE_ID, OP_COMPLETED_QTY, OP_DEVIATED_QTY, OP_STATUS, LT_TYPE, LT_EMPLOYEE_INFO, LT_DPT, LT_HOURS_BREAK, LT_GOOD_QTY, LT_BAD_QTY, LT_TRX_DATE, LT_INDIRECT_ID, LT_TRX, WO_BASE_ID, WO_LOT_ID, WO_SPLIT_ID, OP_SUB_ID, OP_SEQ, OP_SETUP_HRS, OP_RUN_HRS, OP_CALC_QTY, LT_TOT_HOURS_WORKED, LT_SETUP_HOURS_WORKED, LT_RUN_HOURS_WORKED, Nothing, Nothing, LT_DirectVsIndirect, LT_IndirectDesc, LT_RESOURCE, LT_IN_PROCESS, OP_ACT_SETUP_HRS, OP_ACT_RUN_HRS, IndirectGL, ACT_LABOR_COST, ACT_BURDEN_COST, MonthYear, YearMonth, TOT_ACT_COST, EARNING_CODE, HOURLY_COST, LT_DESCRIPTION, Labor_GL_Acc, Burden_GL_Acc, Labor_GL_Acc_Desc, Burden_GL_Acc_Desc, CLOCK_IN, CLOCK_OUT, ACT_CLOCK_IN, ACT_CLOCK_OUT, UNADJ_CLOCK_IN, UNADJ_CLOCK_OUT}
            rowLABOR_ANALYSISRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLABOR_ANALYSISRow)
            Return rowLABOR_ANALYSISRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByLT_TRX(ByVal LT_TRX As Integer) As LABOR_ANALYSISRow
            Return CType(Me.Rows.Find(New Object() {LT_TRX}),LABOR_ANALYSISRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As LABOR_ANALYSISDataTable = CType(MyBase.Clone,LABOR_ANALYSISDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LABOR_ANALYSISDataTable()
        End Function
        
    End Class
    
End Class
