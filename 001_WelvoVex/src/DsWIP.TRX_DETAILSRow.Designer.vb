Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TRX_DETAILSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.ACT_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_SERVICE_COST' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.ACT_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TOT_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.TOT_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOT_COST' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.TOT_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SERVICE_PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.SERVICE_PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_PART_ID' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.SERVICE_PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REFERENCE' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY() As Decimal
            Get
                Return CType(Me(Me.tableTRX_DETAILS.QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableTRX_DETAILS.QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRANSACTION_DATE() As Date
            Get
                Return CType(Me(Me.tableTRX_DETAILS.TRANSACTION_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableTRX_DETAILS.TRANSACTION_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRANSACTION_ID() As Integer
            Get
                Return CType(Me(Me.tableTRX_DETAILS.TRANSACTION_IDColumn),Integer)
            End Get
            Set
                Me(Me.tableTRX_DETAILS.TRANSACTION_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Trx_type() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.Trx_typeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Trx_type' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.Trx_typeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Voucher() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.VoucherColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voucher' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.VoucherColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INVOICE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.INVOICE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE_ID' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.INVOICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.VENDOR_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_ID' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.VENDOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.VENDOR_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_NAME' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.VENDOR_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_TYPE' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_DESC' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_EMPLOYEE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_EMPLOYEE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_EMPLOYEE_ID' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_EMPLOYEE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_EMPL_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_EMPL_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_EMPL_NAME' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_EMPL_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_DEPARTMENT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_DEPARTMENT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_DEPARTMENT_ID' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_DEPARTMENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_HOURS_WORKED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_HOURS_WORKEDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_HOURS_WORKED' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_HOURS_WORKEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_GOOD_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_GOOD_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_GOOD_QTY' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_GOOD_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_BAD_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_BAD_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_BAD_QTY' in table 'TRX_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_BAD_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_EARNING_CODE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTRX_DETAILS.LT_EARNING_CODE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_EARNING_CODE_ID' in table 'TRX_DETAILS' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableTRX_DETAILS.LT_EARNING_CODE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_TYPENull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.WORKORDER_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_TYPENull()
            Me(Me.tableTRX_DETAILS.WORKORDER_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_BASE_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.WORKORDER_BASE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_BASE_IDNull()
            Me(Me.tableTRX_DETAILS.WORKORDER_BASE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_LOT_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.WORKORDER_LOT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_LOT_IDNull()
            Me(Me.tableTRX_DETAILS.WORKORDER_LOT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_SPLIT_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.WORKORDER_SPLIT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_SPLIT_IDNull()
            Me(Me.tableTRX_DETAILS.WORKORDER_SPLIT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_SUB_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.WORKORDER_SUB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_SUB_IDNull()
            Me(Me.tableTRX_DETAILS.WORKORDER_SUB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsOPERATION_SEQ_NONull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.OPERATION_SEQ_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetOPERATION_SEQ_NONull()
            Me(Me.tableTRX_DETAILS.OPERATION_SEQ_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsRESOURCE_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.RESOURCE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetRESOURCE_IDNull()
            Me(Me.tableTRX_DETAILS.RESOURCE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSERVICE_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.SERVICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSERVICE_IDNull()
            Me(Me.tableTRX_DETAILS.SERVICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACT_MATERIAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.ACT_MATERIAL_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACT_MATERIAL_COSTNull()
            Me(Me.tableTRX_DETAILS.ACT_MATERIAL_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACT_LABOR_COSTNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.ACT_LABOR_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACT_LABOR_COSTNull()
            Me(Me.tableTRX_DETAILS.ACT_LABOR_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACT_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.ACT_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACT_BURDEN_COSTNull()
            Me(Me.tableTRX_DETAILS.ACT_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACT_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.ACT_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACT_SERVICE_COSTNull()
            Me(Me.tableTRX_DETAILS.ACT_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTOT_COSTNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.TOT_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTOT_COSTNull()
            Me(Me.tableTRX_DETAILS.TOT_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableTRX_DETAILS.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSERVICE_PART_IDNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.SERVICE_PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSERVICE_PART_IDNull()
            Me(Me.tableTRX_DETAILS.SERVICE_PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsREFERENCENull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.REFERENCEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetREFERENCENull()
            Me(Me.tableTRX_DETAILS.REFERENCEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTrx_typeNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.Trx_typeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTrx_typeNull()
            Me(Me.tableTRX_DETAILS.Trx_typeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVoucherNull() As Boolean
            Return Me.IsNull(Me.tableTRX_DETAILS.VoucherColumn)
        End Function
        
    End Class
    
End Class
