Option Strict Off
Option Explicit On

Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DW_GROSS_PROFITRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPTION' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COMMODITY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.COMMODITY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COMMODITY_CODE' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.COMMODITY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRODUCT_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.PRODUCT_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_CODE' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.PRODUCT_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SALES_AMOUNT() As Decimal
            Get
                Return CType(Me(Me.tableDW_GROSS_PROFIT.SALES_AMOUNTColumn),Decimal)
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SALES_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COST() As Decimal
            Get
                Return CType(Me(Me.tableDW_GROSS_PROFIT.COSTColumn),Decimal)
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property GP() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.GPColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GP' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.GPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property GP_PERCENT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.GP_PERCENTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GP_Percent' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.GP_PERCENTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_UNIT_COST_REF() As Decimal
            Get
                Return CType(Me(Me.tableDW_GROSS_PROFIT.PART_UNIT_COST_REFColumn),Decimal)
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.PART_UNIT_COST_REFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_UNIT_PRICE_REF() As Decimal
            Get
                Return CType(Me(Me.tableDW_GROSS_PROFIT.PART_UNIT_PRICE_REFColumn),Decimal)
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.PART_UNIT_PRICE_REFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY() As Decimal
            Get
                Return CType(Me(Me.tableDW_GROSS_PROFIT.QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.CUSTOMER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUSTOMER_ID' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.CUSTOMER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MATERIAL_COST' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LABOR_COST' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BURDEN_COST' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERVICE_COST' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPTO_ADDR_NO() As Short
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SHIPTO_ADDR_NOColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPTO_ADDR_NO' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SHIPTO_ADDR_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPTO_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SHIPTO_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPTO_NAME' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SHIPTO_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPTO_CITY() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SHIPTO_CITYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPTO_CITY' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SHIPTO_CITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPTO_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SHIPTO_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPTO_STATE' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SHIPTO_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPTO_ZIPCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SHIPTO_ZIPCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPTO_ZIPCODE' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SHIPTO_ZIPCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIPTO_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.SHIPTO_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIPTO_COUNTRY' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.SHIPTO_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TERRITORY() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.TERRITORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TERRITORY' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.TERRITORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WAREHOUSE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.WAREHOUSE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WAREHOUSE_ID' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.WAREHOUSE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_ORDER_LINE_ROWID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.CUST_ORDER_LINE_ROWIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_LINE_ROWID' in table 'TORSATRA_GROSS_PROFIT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.CUST_ORDER_LINE_ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property NATIVE_CURRENCY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.NATIVE_CURRENCY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NATIVE_CURRENCY_ID' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.NATIVE_CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property GP_VERSION() As Short
            Get
                Try 
                    Return CType(Me(Me.tableDW_GROSS_PROFIT.GP_VERSIONColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GP_VERSION' in table 'TORSATRA_GROSS_PROFIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDW_GROSS_PROFIT.GP_VERSIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSITE_IDNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.SITE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSITE_IDNull()
            Me(Me.tableDW_GROSS_PROFIT.SITE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCO_SALESREP_IDNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.CO_SALESREP_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCO_SALESREP_IDNull()
            Me(Me.tableDW_GROSS_PROFIT.CO_SALESREP_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCUST_ORDER_IDNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.CUST_ORDER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCUST_ORDER_IDNull()
            Me(Me.tableDW_GROSS_PROFIT.CUST_ORDER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCUST_ORDER_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.CUST_ORDER_LINE_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCUST_ORDER_LINE_NONull()
            Me(Me.tableDW_GROSS_PROFIT.CUST_ORDER_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableDW_GROSS_PROFIT.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDESCRIPTIONNull()
            Me(Me.tableDW_GROSS_PROFIT.DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCOMMODITY_CODENull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.COMMODITY_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCOMMODITY_CODENull()
            Me(Me.tableDW_GROSS_PROFIT.COMMODITY_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPRODUCT_CODENull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.PRODUCT_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPRODUCT_CODENull()
            Me(Me.tableDW_GROSS_PROFIT.PRODUCT_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsGPNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.GPColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetGPNull()
            Me(Me.tableDW_GROSS_PROFIT.GPColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsGP_PERCENTNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.GP_PERCENTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetGP_PERCENTNull()
            Me(Me.tableDW_GROSS_PROFIT.GP_PERCENTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCUSTOMER_IDNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.CUSTOMER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCUSTOMER_IDNull()
            Me(Me.tableDW_GROSS_PROFIT.CUSTOMER_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMATERIAL_COSTNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.MATERIAL_COSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMATERIAL_COSTNull()
            Me(Me.tableDW_GROSS_PROFIT.MATERIAL_COSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLABOR_COSTNull() As Boolean
            Return Me.IsNull(Me.tableDW_GROSS_PROFIT.LABOR_COSTColumn)
        End Function
        
    End Class
    
End Class
