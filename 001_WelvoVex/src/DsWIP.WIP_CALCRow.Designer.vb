Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class WIP_CALCRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CLOSE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CLOSE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLOSE_DATE' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CLOSE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CREATE_DATE() As Date
            Get
                Return CType(Me(Me.tableWIP_CALC.CREATE_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableWIP_CALC.CREATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_BAL_SYS_CUR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WIP_BAL_SYS_CURColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_BAL_SYS_CUR' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WIP_BAL_SYS_CURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DIFFERENCE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.DIFFERENCEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DIFFERENCE' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.DIFFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ROWID() As Integer
            Get
                Return CType(Me(Me.tableWIP_CALC.ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tableWIP_CALC.ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SPLIT_TRANS_MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SPLIT_TRANS_MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SPLIT_TRANS_MATERIAL_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SPLIT_TRANS_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SPLIT_TRANS_LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SPLIT_TRANS_LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SPLIT_TRANS_LABOR_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SPLIT_TRANS_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SPLIT_TRANS_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SPLIT_TRANS_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SPLIT_TRANS_BURDEN_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SPLIT_TRANS_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SPLIT_TRANS_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SPLIT_TRANS_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SPLIT_TRANS_SERVICE_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SPLIT_TRANS_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_WANT_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WO_WANT_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_WANT_DATE' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WO_WANT_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_ORDER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CUST_ORDER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_ID' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CUST_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_PO_REF() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CUSTOMER_PO_REFColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUSTOMER_PO_REF' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CUSTOMER_PO_REFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_CURRENCY() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_CURRENCYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_CURRENCY' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_CURRENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CUSTOMER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUSTOMER_ID' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CUSTOMER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CUST_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_NAME' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CUST_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CUSTOMER_PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUSTOMER_PART_ID' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CUSTOMER_PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_DESIRED_SHIP_DATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_DESIRED_SHIP_DATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_DESIRED_SHIP_DATE' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_DESIRED_SHIP_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_LINE_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_LINE_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_LINE_NO' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_LN_ORD_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_LN_ORD_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_LN_ORD_QTY' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_LN_ORD_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_LN_TOT_SHIP_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_LN_TOT_SHIP_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_LN_TOT_SHIP_QTY' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_LN_TOT_SHIP_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_LN_TOT_AMNT_ORD_SYS_CUR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_LN_TOT_AMNT_ORD_SYS_CURColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_LN_TOT_AMNT_ORD_SYS_CUR' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_LN_TOT_AMNT_ORD_SYS_CURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_LN_TOT_AMNT_SHIP_SYS_CUR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.CO_LN_TOT_AMNT_SHIP_SYS_CURColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_LN_TOT_AMNT_SHIP_SYS_CUR' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.CO_LN_TOT_AMNT_SHIP_SYS_CURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSiteIdNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.SiteIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSiteIdNull()
            Me(Me.tableWIP_CALC.SiteIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTRX_ACT_MATERIAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.TRX_ACT_MATERIAL_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTRX_ACT_MATERIAL_COSTNull()
            Me(Me.tableWIP_CALC.TRX_ACT_MATERIAL_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTRX_ACT_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.TRX_ACT_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTRX_ACT_BURDEN_COSTNull()
            Me(Me.tableWIP_CALC.TRX_ACT_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTRX_ACT_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.TRX_ACT_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTRX_ACT_SERVICE_COSTNull()
            Me(Me.tableWIP_CALC.TRX_ACT_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_ACT_LABOR_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.LT_ACT_LABOR_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_ACT_LABOR_COSTNull()
            Me(Me.tableWIP_CALC.LT_ACT_LABOR_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_ACT_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.LT_ACT_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_ACT_BURDEN_COSTNull()
            Me(Me.tableWIP_CALC.LT_ACT_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSER_ACT_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.SER_ACT_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSER_ACT_SERVICE_COSTNull()
            Me(Me.tableWIP_CALC.SER_ACT_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSER_ACT_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.SER_ACT_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSER_ACT_BURDEN_COSTNull()
            Me(Me.tableWIP_CALC.SER_ACT_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSER_ACT_FREIGHTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.SER_ACT_FREIGHTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSER_ACT_FREIGHTNull()
            Me(Me.tableWIP_CALC.SER_ACT_FREIGHTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAY_MATERIAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.PAY_MATERIAL_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAY_MATERIAL_COSTNull()
            Me(Me.tableWIP_CALC.PAY_MATERIAL_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAY_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.PAY_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAY_SERVICE_COSTNull()
            Me(Me.tableWIP_CALC.PAY_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_MATERIAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.WIP_MATERIAL_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWIP_MATERIAL_COSTNull()
            Me(Me.tableWIP_CALC.WIP_MATERIAL_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_LABOR_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.WIP_LABOR_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWIP_LABOR_COSTNull()
            Me(Me.tableWIP_CALC.WIP_LABOR_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.WIP_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWIP_BURDEN_COSTNull()
            Me(Me.tableWIP_CALC.WIP_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.WIP_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWIP_SERVICE_COSTNull()
            Me(Me.tableWIP_CALC.WIP_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_TOTAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableWIP_CALC.WIP_TOTAL_COSTColumn)
        End Function
        
    End Class
    
End Class
