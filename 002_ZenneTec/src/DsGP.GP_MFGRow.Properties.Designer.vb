Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SHIPTO_INFORow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetNAMENull()
            Me(Me.tableSHIPTO_INFO.NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCITYNull() As Boolean
            Return Me.IsNull(Me.tableSHIPTO_INFO.CITYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCITYNull()
            Me(Me.tableSHIPTO_INFO.CITYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSTATENull() As Boolean
            Return Me.IsNull(Me.tableSHIPTO_INFO.STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSTATENull()
            Me(Me.tableSHIPTO_INFO.STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsZIPCODENull() As Boolean
            Return Me.IsNull(Me.tableSHIPTO_INFO.ZIPCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetZIPCODENull()
            Me(Me.tableSHIPTO_INFO.ZIPCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCOUNTRYNull() As Boolean
            Return Me.IsNull(Me.tableSHIPTO_INFO.COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCOUNTRYNull()
            Me(Me.tableSHIPTO_INFO.COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class GP_MFGRow
        Inherits Global.System.Data.DataRow
        
        Private tableGP_MFG As GP_MFGDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableGP_MFG = CType(Me.Table,GP_MFGDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPPED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SHIPPED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPPED_DATE' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SHIPPED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.CUSTOMER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUSTOMER_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.CUSTOMER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NAME' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PACKLIST_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.PACKLIST_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PACKLIST_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.PACKLIST_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LINE_NO' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_ORDER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.CUST_ORDER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.CUST_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_ORDER_LINE_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.CUST_ORDER_LINE_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_LINE_NO' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.CUST_ORDER_LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.PART_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_DESC' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.PART_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRANSACTION_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.TRANSACTION_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRANSACTION_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.TRANSACTION_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPPED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SHIPPED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPPED_QTY' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SHIPPED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_FREIGHT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.ACT_FREIGHTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_FREIGHT' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.ACT_FREIGHTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNIT_PRICE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.UNIT_PRICEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIT_PRICE' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.UNIT_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRADE_DISC_PERCENT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.TRADE_DISC_PERCENTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRADE_DISC_PERCENT' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.TRADE_DISC_PERCENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property GL_REVENUE_ACCT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.GL_REVENUE_ACCT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GL_REVENUE_ACCT_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.GL_REVENUE_ACCT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SERVICE_CHARGE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SERVICE_CHARGE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_CHARGE_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SERVICE_CHARGE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MISC_REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.MISC_REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MISC_REFERENCE' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.MISC_REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INVOICE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.INVOICE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.INVOICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INVOICED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.INVOICED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICED_DATE' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.INVOICED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SITE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SITE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SITE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CURRENCY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.CURRENCY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CURRENCY_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SALESREP_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SALESREP_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SALESREP_ID' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SALESREP_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_SELL_RATE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.CO_SELL_RATEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_SELL_RATE' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.CO_SELL_RATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INV_SELL_RATE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.INV_SELL_RATEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_SELL_RATE' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.INV_SELL_RATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SellRateSource() As String
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SellRateSourceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SellRateSource' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SellRateSourceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.ACT_MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_MATERIAL_COST' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.ACT_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.ACT_LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_LABOR_COST' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.ACT_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.ACT_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_BURDEN_COST' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.ACT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.ACT_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_SERVICE_COST' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.ACT_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TOTAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.TOTAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOTAL_COST' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.TOTAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SalesAmount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.SalesAmountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SalesAmount' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.SalesAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property GrossProfitAmount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableGP_MFG.GrossProfitAmountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GrossProfitAmount' in table 'GP_MFG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGP_MFG.GrossProfitAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSHIPPED_DATENull() As Boolean
            Return Me.IsNull(Me.tableGP_MFG.SHIPPED_DATEColumn)
        End Function
        
    End Class
    
End Class
