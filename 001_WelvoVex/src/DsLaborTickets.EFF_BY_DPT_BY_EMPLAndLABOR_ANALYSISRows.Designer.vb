Partial Public Class DsLaborTickets
    Inherits Global.System.Data.DataSet
    
    Partial Public Class EFF_BY_DPT_BY_EMPLRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Department() As String
            Get
                Try 
                    Return CType(Me(Me.tableEFF_BY_DPT_BY_EMPL.DepartmentColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Department' in table 'EFF_BY_DPT_BY_EMPL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableEFF_BY_DPT_BY_EMPL.DepartmentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Employee() As String
            Get
                Try 
                    Return CType(Me(Me.tableEFF_BY_DPT_BY_EMPL.EmployeeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Employee' in table 'EFF_BY_DPT_BY_EMPL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableEFF_BY_DPT_BY_EMPL.EmployeeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Period() As Short
            Get
                Try 
                    Return CType(Me(Me.tableEFF_BY_DPT_BY_EMPL.PeriodColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Period' in table 'EFF_BY_DPT_BY_EMPL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableEFF_BY_DPT_BY_EMPL.PeriodColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SETUP_EFF() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableEFF_BY_DPT_BY_EMPL.SETUP_EFFColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SETUP_EFF' in table 'EFF_BY_DPT_BY_EMPL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableEFF_BY_DPT_BY_EMPL.SETUP_EFFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property RUN_EFF() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableEFF_BY_DPT_BY_EMPL.RUN_EFFColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RUN_EFF' in table 'EFF_BY_DPT_BY_EMPL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableEFF_BY_DPT_BY_EMPL.RUN_EFFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDepartmentNull() As Boolean
            Return Me.IsNull(Me.tableEFF_BY_DPT_BY_EMPL.DepartmentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDepartmentNull()
            Me(Me.tableEFF_BY_DPT_BY_EMPL.DepartmentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEmployeeNull() As Boolean
            Return Me.IsNull(Me.tableEFF_BY_DPT_BY_EMPL.EmployeeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEmployeeNull()
            Me(Me.tableEFF_BY_DPT_BY_EMPL.EmployeeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPeriodNull() As Boolean
            Return Me.IsNull(Me.tableEFF_BY_DPT_BY_EMPL.PeriodColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPeriodNull()
            Me(Me.tableEFF_BY_DPT_BY_EMPL.PeriodColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSETUP_EFFNull() As Boolean
            Return Me.IsNull(Me.tableEFF_BY_DPT_BY_EMPL.SETUP_EFFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSETUP_EFFNull()
            Me(Me.tableEFF_BY_DPT_BY_EMPL.SETUP_EFFColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsRUN_EFFNull() As Boolean
            Return Me.IsNull(Me.tableEFF_BY_DPT_BY_EMPL.RUN_EFFColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetRUN_EFFNull()
            Me(Me.tableEFF_BY_DPT_BY_EMPL.RUN_EFFColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class LABOR_ANALYSISRow
        Inherits Global.System.Data.DataRow
        
        Private tableLABOR_ANALYSIS As LABOR_ANALYSISDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLABOR_ANALYSIS = CType(Me.Table,LABOR_ANALYSISDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Skip() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.SkipColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Skip' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.SkipColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SiteId() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.SiteIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SiteId' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.SiteIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_PART_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_DESIRED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_DESIRED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_DESIRED_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_DESIRED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_RECEIVED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_RECEIVED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_RECEIVED_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_RECEIVED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_STATUS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_PRODUCT_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_PRODUCT_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_PRODUCT_CODE' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_PRODUCT_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_WAREHOUSE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_WAREHOUSE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_WAREHOUSE_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_WAREHOUSE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_COMPLETED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_COMPLETED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_COMPLETED_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_COMPLETED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_DEVIATED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_DEVIATED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_DEVIATED_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_DEVIATED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_STATUS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_TYPE' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_EMPLOYEE_INFO() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_EMPLOYEE_INFOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_EMPLOYEE_INFO' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_EMPLOYEE_INFOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_DPT() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_DPTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_DPT' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_DPTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_HOURS_BREAK() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_HOURS_BREAKColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_HOURS_BREAK' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_HOURS_BREAKColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_GOOD_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_GOOD_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_GOOD_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_GOOD_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_BAD_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_BAD_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_BAD_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_BAD_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_TRX_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_TRX_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_TRX_DATE' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_TRX_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_INDIRECT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_INDIRECT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_INDIRECT_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_INDIRECT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_TRX() As Integer
            Get
                Return CType(Me(Me.tableLABOR_ANALYSIS.LT_TRXColumn),Integer)
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_TRXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_BASE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_BASE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_BASE_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_LOT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_LOT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_LOT_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_SPLIT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.WO_SPLIT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_SPLIT_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.WO_SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_SUB_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_SUB_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_SUB_ID' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_SEQ() As Short
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_SEQColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_SEQ' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_SEQColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
