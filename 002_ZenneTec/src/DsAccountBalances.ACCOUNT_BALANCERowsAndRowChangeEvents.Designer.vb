Partial Public Class DsAccountBalances
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ACCOUNT_BUDGETRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property account_id() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BUDGET.account_idColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BUDGET.account_idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property acct_year() As Decimal
            Get
                Return CType(Me(Me.tableACCOUNT_BUDGET.acct_yearColumn),Decimal)
            End Get
            Set
                Me(Me.tableACCOUNT_BUDGET.acct_yearColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property acct_period() As Decimal
            Get
                Return CType(Me(Me.tableACCOUNT_BUDGET.acct_periodColumn),Decimal)
            End Get
            Set
                Me(Me.tableACCOUNT_BUDGET.acct_periodColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property currency_id() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BUDGET.currency_idColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BUDGET.currency_idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACC_BUDGET() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BUDGET.ACC_BUDGETColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACC_BUDGET' in table 'ACCOUNT_BUDGET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BUDGET.ACC_BUDGETColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACC_BUDGETNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BUDGET.ACC_BUDGETColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACC_BUDGETNull()
            Me(Me.tableACCOUNT_BUDGET.ACC_BUDGETColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ACCOUNT_BALANCE_STEP1Row
        Inherits Global.System.Data.DataRow
        
        Private tableACCOUNT_BALANCE_STEP1 As ACCOUNT_BALANCE_STEP1DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableACCOUNT_BALANCE_STEP1 = CType(Me.Table,ACCOUNT_BALANCE_STEP1DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_STEP1.ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_STEP1.ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACC_TYPE() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_STEP1.ACC_TYPEColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_STEP1.ACC_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCT_PERIOD() As Decimal
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_STEP1.ACCT_PERIODColumn),Decimal)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_STEP1.ACCT_PERIODColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CALC_BAL_SIGN() As Integer
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BALANCE_STEP1.CALC_BAL_SIGNColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALC_BAL_SIGN' in table 'ACCOUNT_BALANCE_MASTER_DB' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_STEP1.CALC_BAL_SIGNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CALC_BAL() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BALANCE_STEP1.CALC_BALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALC_BAL' in table 'ACCOUNT_BALANCE_MASTER_DB' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_STEP1.CALC_BALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCALC_BAL_SIGNNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BALANCE_STEP1.CALC_BAL_SIGNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCALC_BAL_SIGNNull()
            Me(Me.tableACCOUNT_BALANCE_STEP1.CALC_BAL_SIGNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCALC_BALNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BALANCE_STEP1.CALC_BALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCALC_BALNull()
            Me(Me.tableACCOUNT_BALANCE_STEP1.CALC_BALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ACCOUNT_BALANCE_MAPPED_DBRow
        Inherits Global.System.Data.DataRow
        
        Private tableACCOUNT_BALANCE_MAPPED_DB As ACCOUNT_BALANCE_MAPPED_DBDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableACCOUNT_BALANCE_MAPPED_DB = CType(Me.Table,ACCOUNT_BALANCE_MAPPED_DBDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property AccDesc() As String
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.AccDescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AccDesc' in table 'ACCOUNT_BALANCE_MAPPED_DB' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.AccDescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACC_TYPE() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ACC_TYPEColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ACC_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CURRENCY_ID() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CURRENCY_IDColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ENTITY_ID() As String
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ENTITY_IDColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ENTITY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PARENT_ACCT_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.PARENT_ACCT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PARENT_ACCT_ID' in table 'ACCOUNT_BALANCE_MAPPED_DB' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.PARENT_ACCT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCT_PERIOD() As Decimal
            Get
                Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ACCT_PERIODColumn),Decimal)
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.ACCT_PERIODColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CALC_BAL_SIGN() As Integer
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BAL_SIGNColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALC_BAL_SIGN' in table 'ACCOUNT_BALANCE_MAPPED_DB' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BAL_SIGNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CALC_BAL() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALC_BAL' in table 'ACCOUNT_BALANCE_MAPPED_DB' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAccDescNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BALANCE_MAPPED_DB.AccDescColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAccDescNull()
            Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.AccDescColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPARENT_ACCT_IDNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BALANCE_MAPPED_DB.PARENT_ACCT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPARENT_ACCT_IDNull()
            Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.PARENT_ACCT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCALC_BAL_SIGNNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BAL_SIGNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCALC_BAL_SIGNNull()
            Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BAL_SIGNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCALC_BALNull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCALC_BALNull()
            Me(Me.tableACCOUNT_BALANCE_MAPPED_DB.CALC_BALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class ACCOUNT_PERIODRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ACCOUNT_PERIODRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As ACCOUNT_PERIODRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As ACCOUNT_PERIODRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class TEMP_FOR_CHART_BAL_SHEETRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TEMP_FOR_CHART_BAL_SHEETRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As TEMP_FOR_CHART_BAL_SHEETRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As TEMP_FOR_CHART_BAL_SHEETRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class TEMP_FOR_CHART_INCOME_STMTRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TEMP_FOR_CHART_INCOME_STMTRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As TEMP_FOR_CHART_INCOME_STMTRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As TEMP_FOR_CHART_INCOME_STMTRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class ACCOUNT_BUDGETRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ACCOUNT_BUDGETRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As ACCOUNT_BUDGETRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As ACCOUNT_BUDGETRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class ACCOUNT_BALANCE_STEP1RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ACCOUNT_BALANCE_STEP1Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As ACCOUNT_BALANCE_STEP1Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As ACCOUNT_BALANCE_STEP1Row
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class ACCOUNT_BALANCE_MAPPED_DBRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ACCOUNT_BALANCE_MAPPED_DBRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As ACCOUNT_BALANCE_MAPPED_DBRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As ACCOUNT_BALANCE_MAPPED_DBRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub TEMP_FOR_CHART_BAL_SHEETRowChangeEventHandler(ByVal sender As Object, ByVal e As TEMP_FOR_CHART_BAL_SHEETRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub ACCOUNT_PERIODRowChangeEventHandler(ByVal sender As Object, ByVal e As ACCOUNT_PERIODRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub TEMP_FOR_CHART_INCOME_STMTRowChangeEventHandler(ByVal sender As Object, ByVal e As TEMP_FOR_CHART_INCOME_STMTRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub ACCOUNT_BUDGETRowChangeEventHandler(ByVal sender As Object, ByVal e As ACCOUNT_BUDGETRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub ACCOUNT_BALANCE_STEP1RowChangeEventHandler(ByVal sender As Object, ByVal e As ACCOUNT_BALANCE_STEP1RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub ACCOUNT_BALANCE_MAPPED_DBRowChangeEventHandler(ByVal sender As Object, ByVal e As ACCOUNT_BALANCE_MAPPED_DBRowChangeEvent)
    
End Class
