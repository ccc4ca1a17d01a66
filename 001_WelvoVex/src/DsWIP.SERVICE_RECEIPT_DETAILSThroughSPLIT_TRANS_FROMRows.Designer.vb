Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SERVICE_RECEIPT_DETAILSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_SUB_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_SUB_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WORKORDER_SUB_ID' in table 'SERVICE_RECEIPT_DETAILS' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SER_ACT_FREIGHT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_FREIGHTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SER_ACT_FREIGHT' in table 'SERVICE_RECEIPT_DETAILS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_FREIGHTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SER_ACT_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SER_ACT_BURDEN_COST' in table 'SERVICE_RECEIPT_DETAILS' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SER_ACT_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SER_ACT_SERVICE_COST' in table 'SERVICE_RECEIPT_DETAILS' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRANSACTION_DATE() As Date
            Get
                Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.TRANSACTION_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.TRANSACTION_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REFERENCE' in table 'SERVICE_RECEIPT_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OPERATION_SEQ_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.OPERATION_SEQ_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OPERATION_SEQ_NO' in table 'SERVICE_RECEIPT_DETAILS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.OPERATION_SEQ_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SERVICE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_ID' in table 'SERVICE_RECEIPT_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SERVICE_PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_PART_ID' in table 'SERVICE_RECEIPT_DETAILS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_ID' in table 'SERVICE_RECEIPT_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_NAME' in table 'SERVICE_RECEIPT_DETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWORKORDER_SUB_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_SUB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWORKORDER_SUB_IDNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.WORKORDER_SUB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSER_ACT_FREIGHTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_FREIGHTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSER_ACT_FREIGHTNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_FREIGHTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSER_ACT_BURDEN_COSTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_BURDEN_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSER_ACT_BURDEN_COSTNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_BURDEN_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSER_ACT_SERVICE_COSTNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_SERVICE_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSER_ACT_SERVICE_COSTNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.SER_ACT_SERVICE_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsREFERENCENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.REFERENCEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetREFERENCENull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.REFERENCEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsOPERATION_SEQ_NONull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.OPERATION_SEQ_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetOPERATION_SEQ_NONull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.OPERATION_SEQ_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSERVICE_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSERVICE_IDNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSERVICE_PART_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSERVICE_PART_IDNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.SERVICE_PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVENDOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVENDOR_IDNull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVENDOR_NAMENull() As Boolean
            Return Me.IsNull(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVENDOR_NAMENull()
            Me(Me.tableSERVICE_RECEIPT_DETAILS.VENDOR_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class WIP_BALANCERow
        Inherits Global.System.Data.DataRow
        
        Private tableWIP_BALANCE As WIP_BALANCEDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableWIP_BALANCE = CType(Me.Table,WIP_BALANCEDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_BASE_ID() As String
            Get
                Return CType(Me(Me.tableWIP_BALANCE.WORKORDER_BASE_IDColumn),String)
            End Get
            Set
                Me(Me.tableWIP_BALANCE.WORKORDER_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_LOT_ID() As String
            Get
                Return CType(Me(Me.tableWIP_BALANCE.WORKORDER_LOT_IDColumn),String)
            End Get
            Set
                Me(Me.tableWIP_BALANCE.WORKORDER_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_SPLIT_ID() As String
            Get
                Return CType(Me(Me.tableWIP_BALANCE.WORKORDER_SPLIT_IDColumn),String)
            End Get
            Set
                Me(Me.tableWIP_BALANCE.WORKORDER_SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SITE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_BALANCE.SITE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'WIP_BALANCE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_BALANCE.SITE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_BAL_SYS_CUR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_BALANCE.WIP_BAL_SYS_CURColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_BAL_SYS_CUR' in table 'WIP_BALANCE' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_BALANCE.WIP_BAL_SYS_CURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSITE_IDNull() As Boolean
            Return Me.IsNull(Me.tableWIP_BALANCE.SITE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSITE_IDNull()
            Me(Me.tableWIP_BALANCE.SITE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_BAL_SYS_CURNull() As Boolean
            Return Me.IsNull(Me.tableWIP_BALANCE.WIP_BAL_SYS_CURColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWIP_BAL_SYS_CURNull()
            Me(Me.tableWIP_BALANCE.WIP_BAL_SYS_CURColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class WIP_EVOLRow
        Inherits Global.System.Data.DataRow
        
        Private tableWIP_EVOL As WIP_EVOLDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableWIP_EVOL = CType(Me.Table,WIP_EVOLDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property POSTING_DATE() As Date
            Get
                Return CType(Me(Me.tableWIP_EVOL.POSTING_DATEColumn),Date)
            End Get
            Set
                Me(Me.tableWIP_EVOL.POSTING_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_BAL_SYS_CUR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_EVOL.WIP_BAL_SYS_CURColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_BAL_SYS_CUR' in table 'WIP_EVOL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_EVOL.WIP_BAL_SYS_CURColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWIP_BAL_SYS_CURNull() As Boolean
            Return Me.IsNull(Me.tableWIP_EVOL.WIP_BAL_SYS_CURColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWIP_BAL_SYS_CURNull()
            Me(Me.tableWIP_EVOL.WIP_BAL_SYS_CURColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SPLIT_TRANS_FROMRow
        Inherits Global.System.Data.DataRow
        
        Private tableSPLIT_TRANS_FROM As SPLIT_TRANS_FROMDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSPLIT_TRANS_FROM = CType(Me.Table,SPLIT_TRANS_FROMDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FROM_WO_BASE_ID() As String
            Get
                Return CType(Me(Me.tableSPLIT_TRANS_FROM.FROM_WO_BASE_IDColumn),String)
            End Get
            Set
                Me(Me.tableSPLIT_TRANS_FROM.FROM_WO_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FROM_WO_LOT_ID() As String
            Get
                Return CType(Me(Me.tableSPLIT_TRANS_FROM.FROM_WO_LOT_IDColumn),String)
            End Get
            Set
                Me(Me.tableSPLIT_TRANS_FROM.FROM_WO_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FROM_WO_SPLIT_ID() As String
            Get
                Return CType(Me(Me.tableSPLIT_TRANS_FROM.FROM_WO_SPLIT_IDColumn),String)
            End Get
            Set
                Me(Me.tableSPLIT_TRANS_FROM.FROM_WO_SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSPLIT_TRANS_FROM.MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MATERIAL_COST' in table 'SPLIT_TRANS_FROM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSPLIT_TRANS_FROM.MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSPLIT_TRANS_FROM.LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LABOR_COST' in table 'SPLIT_TRANS_FROM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSPLIT_TRANS_FROM.LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSPLIT_TRANS_FROM.BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BURDEN_COST' in table 'SPLIT_TRANS_FROM' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSPLIT_TRANS_FROM.BURDEN_COSTColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
