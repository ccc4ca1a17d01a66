Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SOUR_TRANSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_CUST_ORDER_LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_CUST_ORDER_LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_CUST_ORDER_LINE_NO' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_CUST_ORDER_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_PURC_ORDER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_PURC_ORDER_ID' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_PURC_ORDER_LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_PURC_ORDER_LINE_NO' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_PART_ID' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_TRX_TYPE_STRG() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_TRX_TYPE_STRGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_TRX_TYPE_STRG' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_TRX_TYPE_STRGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_QTY() As Decimal
            Get
                Return CType(Me(Me.tableSOUR_TRANS.SOUR_QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_COSTED_QTY() As Decimal
            Get
                Return CType(Me(Me.tableSOUR_TRANS.SOUR_COSTED_QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_COSTED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_TRANSACTION_DATE() As Date
            Get
                Return CType(Me(Me.tableSOUR_TRANS.SOUR_TRANSACTION_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_TRANSACTION_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_WAREHOUSE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_WAREHOUSE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_WAREHOUSE_ID' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_WAREHOUSE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_LOCATION_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_LOCATION_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_LOCATION_ID' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_LOCATION_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_DESCRIPTION' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_USER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.SOUR_USER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_USER_ID' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.SOUR_USER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IsCoProduct() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_TRANS.IsCoProductColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsCoProduct' in table 'SOUR_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_TRANS.IsCoProductColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_WORKORDER_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_TYPENull()
            Me(Me.tableSOUR_TRANS.SOUR_WORKORDER_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_BASE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_WORKORDER_BASE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_BASE_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_WORKORDER_BASE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_LOT_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_WORKORDER_LOT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_LOT_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_WORKORDER_LOT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_SPLIT_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_WORKORDER_SPLIT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_SPLIT_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_WORKORDER_SPLIT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_SUB_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_WORKORDER_SUB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_SUB_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_WORKORDER_SUB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_OPERATION_SEQ_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_OPERATION_SEQ_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_OPERATION_SEQ_NONull()
            Me(Me.tableSOUR_TRANS.SOUR_OPERATION_SEQ_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_REQ_PIECE_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_REQ_PIECE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_REQ_PIECE_NONull()
            Me(Me.tableSOUR_TRANS.SOUR_REQ_PIECE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_CUST_ORDER_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_CUST_ORDER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_CUST_ORDER_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_CUST_ORDER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_CUST_ORDER_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_CUST_ORDER_LINE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_CUST_ORDER_LINE_NONull()
            Me(Me.tableSOUR_TRANS.SOUR_CUST_ORDER_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_PURC_ORDER_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_PURC_ORDER_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_PURC_ORDER_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_LINE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_PURC_ORDER_LINE_NONull()
            Me(Me.tableSOUR_TRANS.SOUR_PURC_ORDER_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_PART_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_PART_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_TRX_TYPE_STRGNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_TRX_TYPE_STRGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_TRX_TYPE_STRGNull()
            Me(Me.tableSOUR_TRANS.SOUR_TRX_TYPE_STRGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WAREHOUSE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_WAREHOUSE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WAREHOUSE_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_WAREHOUSE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_LOCATION_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_LOCATION_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_LOCATION_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_LOCATION_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_DESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_DESCRIPTIONNull()
            Me(Me.tableSOUR_TRANS.SOUR_DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_USER_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.SOUR_USER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_USER_IDNull()
            Me(Me.tableSOUR_TRANS.SOUR_USER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIsCoProductNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_TRANS.IsCoProductColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIsCoProductNull()
            Me(Me.tableSOUR_TRANS.IsCoProductColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SOUR_FOR_PART_AND_TRACERow
        Inherits Global.System.Data.DataRow
        
        Private tableSOUR_FOR_PART_AND_TRACE As SOUR_FOR_PART_AND_TRACEDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSOUR_FOR_PART_AND_TRACE = CType(Me.Table,SOUR_FOR_PART_AND_TRACEDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'SOUR_FOR_PART_AND_TRACE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRACE_ID() As String
            Get
                Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.TRACE_IDColumn),String)
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.TRACE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_WORKORDER_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_WORKORDER_TYPE' in table 'SOUR_FOR_PART_AND_TRACE' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_WORKORDER_BASE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_BASE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_WORKORDER_BASE_ID' in table 'SOUR_FOR_PART_AND_TRACE' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_WORKORDER_LOT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_LOT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_WORKORDER_LOT_ID' in table 'SOUR_FOR_PART_AND_TRACE' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_WORKORDER_SPLIT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SPLIT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_WORKORDER_SPLIT_ID' in table 'SOUR_FOR_PART_AND_TRACE' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SPLIT_IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
