Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LT_DETAILSRow
        Inherits Global.System.Data.DataRow
        
        Private tableLT_DETAILS As LT_DETAILSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACT_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.ACT_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACT_BURDEN_COSTNull()
            Me(Me.tableLT_DETAILS.ACT_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_TYPENull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_TYPENull()
            Me(Me.tableLT_DETAILS.LT_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_DESCNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_DESCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_DESCNull()
            Me(Me.tableLT_DETAILS.LT_DESCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_EMPLOYEE_IDNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_EMPLOYEE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_EMPLOYEE_IDNull()
            Me(Me.tableLT_DETAILS.LT_EMPLOYEE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_EMPL_NAMENull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_EMPL_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_EMPL_NAMENull()
            Me(Me.tableLT_DETAILS.LT_EMPL_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_DEPARTMENT_IDNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_DEPARTMENT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_DEPARTMENT_IDNull()
            Me(Me.tableLT_DETAILS.LT_DEPARTMENT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_HOURS_WORKEDNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_HOURS_WORKEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_HOURS_WORKEDNull()
            Me(Me.tableLT_DETAILS.LT_HOURS_WORKEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_GOOD_QTYNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_GOOD_QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_GOOD_QTYNull()
            Me(Me.tableLT_DETAILS.LT_GOOD_QTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_BAD_QTYNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_BAD_QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_BAD_QTYNull()
            Me(Me.tableLT_DETAILS.LT_BAD_QTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLT_EARNING_CODE_IDNull() As Boolean
            Return Me.IsNull(Me.tableLT_DETAILS.LT_EARNING_CODE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLT_EARNING_CODE_IDNull()
            Me(Me.tableLT_DETAILS.LT_EARNING_CODE_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class INVOICES_DETAILSRow
        Inherits Global.System.Data.DataRow
        
        Private tableINVOICES_DETAILS As INVOICES_DETAILSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableINVOICES_DETAILS = CType(Me.Table,INVOICES_DETAILSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VOUCHER_ID() As String
            Get
                Return CType(Me(Me.tableINVOICES_DETAILS.VOUCHER_IDColumn),String)
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.VOUCHER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.WORKORDER_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDER_TYPE' in table 'INVOICES_DETAILS' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.WORKORDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_BASE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.WORKORDER_BASE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDER_BASE_ID' in table 'INVOICES_DETAILS' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.WORKORDER_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_LOT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.WORKORDER_LOT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDER_LOT_ID' in table 'INVOICES_DETAILS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.WORKORDER_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_SPLIT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.WORKORDER_SPLIT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDER_SPLIT_ID' in table 'INVOICES_DETAILS' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.WORKORDER_SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAY_MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.PAY_MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAY_MATERIAL_COST' in table 'INVOICES_DETAILS' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.PAY_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAY_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.PAY_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAY_SERVICE_COST' in table 'INVOICES_DETAILS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.PAY_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'QTY' in table 'INVOICES_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REFERENCE' in table 'INVOICES_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property POSTING_DATE() As Date
            Get
                Return CType(Me(Me.tableINVOICES_DETAILS.POSTING_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.POSTING_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INVOICE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.INVOICE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE_ID' in table 'INVOICES_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.INVOICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.VENDOR_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_ID' in table 'INVOICES_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.VENDOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableINVOICES_DETAILS.VENDOR_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_NAME' in table 'INVOICES_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableINVOICES_DETAILS.VENDOR_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_TYPENull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.WORKORDER_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_TYPENull()
            Me(Me.tableINVOICES_DETAILS.WORKORDER_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_BASE_IDNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.WORKORDER_BASE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_BASE_IDNull()
            Me(Me.tableINVOICES_DETAILS.WORKORDER_BASE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_LOT_IDNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.WORKORDER_LOT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_LOT_IDNull()
            Me(Me.tableINVOICES_DETAILS.WORKORDER_LOT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_SPLIT_IDNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.WORKORDER_SPLIT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_SPLIT_IDNull()
            Me(Me.tableINVOICES_DETAILS.WORKORDER_SPLIT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAY_MATERIAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.PAY_MATERIAL_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAY_MATERIAL_COSTNull()
            Me(Me.tableINVOICES_DETAILS.PAY_MATERIAL_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAY_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.PAY_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAY_SERVICE_COSTNull()
            Me(Me.tableINVOICES_DETAILS.PAY_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsQTYNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetQTYNull()
            Me(Me.tableINVOICES_DETAILS.QTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsREFERENCENull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.REFERENCEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetREFERENCENull()
            Me(Me.tableINVOICES_DETAILS.REFERENCEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsINVOICE_IDNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.INVOICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetINVOICE_IDNull()
            Me(Me.tableINVOICES_DETAILS.INVOICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVENDOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.VENDOR_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVENDOR_IDNull()
            Me(Me.tableINVOICES_DETAILS.VENDOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVENDOR_NAMENull() As Boolean
            Return Me.IsNull(Me.tableINVOICES_DETAILS.VENDOR_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVENDOR_NAMENull()
            Me(Me.tableINVOICES_DETAILS.VENDOR_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SERVICE_RECEIPT_DETAILSRow
        Inherits Global.System.Data.DataRow
        
        Private tableSERVICE_RECEIPT_DETAILS As SERVICE_RECEIPT_DETAILSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSERVICE_RECEIPT_DETAILS = CType(Me.Table,SERVICE_RECEIPT_DETAILSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRANSACTION_ID() As Integer
            Get
                Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.TRANSACTION_IDColumn),Integer)
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.TRANSACTION_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_TYPE() As String
            Get
                Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_TYPEColumn),String)
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_BASE_ID() As String
            Get
                Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_BASE_IDColumn),String)
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_LOT_ID() As String
            Get
                Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_LOT_IDColumn),String)
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_SPLIT_ID() As String
            Get
                Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_SPLIT_IDColumn),String)
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_SPLIT_IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
