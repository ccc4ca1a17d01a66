Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SOUR_FOR_PART_AND_TRACERow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_CUST_ORDER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_CUST_ORDER_ID' in table 'SOUR_FOR_PART_AND_TRACE' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_CUST_ORDER_LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_CUST_ORDER_LINE_NO' in table 'SOUR_FOR_PART_AND_TRACE' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_PURC_ORDER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_PURC_ORDER_ID' in table 'SOUR_FOR_PART_AND_TRACE' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_PURC_ORDER_LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_PURC_ORDER_LINE_NO' in table 'SOUR_FOR_PART_AND_TRACE' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_IBT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_IBT_ID' in table 'SOUR_FOR_PART_AND_TRACE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_IBT_LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_IBT_LINE_NO' in table 'SOUR_FOR_PART_AND_TRACE' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_TRX_TYPE_STRG() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRX_TYPE_STRGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_TRX_TYPE_STRG' in table 'SOUR_FOR_PART_AND_TRACE' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRX_TYPE_STRGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_TRANSACTION_DATE() As Date
            Get
                Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRANSACTION_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRANSACTION_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_WORKORDER_SUB_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SUB_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SOUR_WORKORDER_SUB_ID' in table 'SOUR_FOR_PART_AND_TRACE' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_QTY() As Decimal
            Get
                Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SOUR_TRANSACTION_ID() As Integer
            Get
                Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRANSACTION_IDColumn),Integer)
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRANSACTION_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IsCoProduct() As String
            Get
                Try 
                    Return CType(Me(Me.tableSOUR_FOR_PART_AND_TRACE.IsCoProductColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsCoProduct' in table 'SOUR_FOR_PART_AND_TRACE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSOUR_FOR_PART_AND_TRACE.IsCoProductColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_TYPENull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_TYPENull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_BASE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_BASE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_BASE_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_BASE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_LOT_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_LOT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_LOT_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_LOT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_SPLIT_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SPLIT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_SPLIT_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SPLIT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_CUST_ORDER_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_CUST_ORDER_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_CUST_ORDER_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_LINE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_CUST_ORDER_LINE_NONull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_CUST_ORDER_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_PURC_ORDER_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_PURC_ORDER_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_PURC_ORDER_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_LINE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_PURC_ORDER_LINE_NONull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_PURC_ORDER_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_IBT_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_IBT_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_IBT_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_LINE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_IBT_LINE_NONull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_IBT_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_TRX_TYPE_STRGNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRX_TYPE_STRGColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_TRX_TYPE_STRGNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_TRX_TYPE_STRGColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSOUR_WORKORDER_SUB_IDNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SUB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSOUR_WORKORDER_SUB_IDNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.SOUR_WORKORDER_SUB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIsCoProductNull() As Boolean
            Return Me.IsNull(Me.tableSOUR_FOR_PART_AND_TRACE.IsCoProductColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIsCoProductNull()
            Me(Me.tableSOUR_FOR_PART_AND_TRACE.IsCoProductColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PART_INFORow
        Inherits Global.System.Data.DataRow
        
        Private tablePART_INFO As PART_INFODataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePART_INFO = CType(Me.Table,PART_INFODataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ID() As String
            Get
                Return CType(Me(Me.tablePART_INFO.IDColumn),String)
            End Get
            Set
                Me(Me.tablePART_INFO.IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePART_INFO.DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPTION' in table 'PART_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePART_INFO.DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STOCK_UM() As String
            Get
                Return CType(Me(Me.tablePART_INFO.STOCK_UMColumn),String)
            End Get
            Set
                Me(Me.tablePART_INFO.STOCK_UMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ENGINEERING_MSTR() As String
            Get
                Try 
                    Return CType(Me(Me.tablePART_INFO.ENGINEERING_MSTRColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENGINEERING_MSTR' in table 'PART_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePART_INFO.ENGINEERING_MSTRColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRODUCT_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePART_INFO.PRODUCT_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_CODE' in table 'PART_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePART_INFO.PRODUCT_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COMMODITY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePART_INFO.COMMODITY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COMMODITY_CODE' in table 'PART_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePART_INFO.COMMODITY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FABRICATED() As String
            Get
                Return CType(Me(Me.tablePART_INFO.FABRICATEDColumn),String)
            End Get
            Set
                Me(Me.tablePART_INFO.FABRICATEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PURCHASED() As String
            Get
                Return CType(Me(Me.tablePART_INFO.PURCHASEDColumn),String)
            End Get
            Set
                Me(Me.tablePART_INFO.PURCHASEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DRAWING_REV_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePART_INFO.DRAWING_REV_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DRAWING_REV_NO' in table 'PART_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePART_INFO.DRAWING_REV_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IsTraceablePart() As String
            Get
                Try 
                    Return CType(Me(Me.tablePART_INFO.IsTraceablePartColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsTraceablePart' in table 'PART_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePART_INFO.IsTraceablePartColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tablePART_INFO.DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDESCRIPTIONNull()
            Me(Me.tablePART_INFO.DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsENGINEERING_MSTRNull() As Boolean
            Return Me.IsNull(Me.tablePART_INFO.ENGINEERING_MSTRColumn)
        End Function
        
    End Class
    
End Class
