Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CUSTOMER_ORDERSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TERRITORY() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.TERRITORYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TERRITORY' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.TERRITORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SALESREP_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.SALESREP_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SALESREP_ID' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.SALESREP_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ORDER_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.ORDER_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ORDER_DATE' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.ORDER_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DESIRED_SHIP_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.DESIRED_SHIP_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESIRED_SHIP_DATE' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.DESIRED_SHIP_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BACK_ORDER() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.BACK_ORDERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BACK_ORDER' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.BACK_ORDERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STATUS' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TOTAL_AMT_ORDERED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_ORDEREDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOTAL_AMT_ORDERED' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_ORDEREDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TOTAL_AMT_SHIPPED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_SHIPPEDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOTAL_AMT_SHIPPED' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_SHIPPEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LAST_SHIPPED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.LAST_SHIPPED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LAST_SHIPPED_DATE' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.LAST_SHIPPED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Currency_Symbol() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.Currency_SymbolColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Currency_Symbol' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.Currency_SymbolColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CURRENCY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CURRENCY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CURRENCY_ID' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRINTED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.PRINTED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRINTED_DATE' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.PRINTED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WAREHOUSE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.WAREHOUSE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WAREHOUSE_ID' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.WAREHOUSE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CARRIER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CARRIER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CARRIER_ID' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CARRIER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DAYS_EARLY() As Short
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.DAYS_EARLYColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DAYS_EARLY' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.DAYS_EARLYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CREATE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CREATE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CREATE_DATE' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CREATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Flag() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.FlagColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Flag' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.FlagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property emailAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.emailAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'emailAddress' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.emailAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser1' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser2' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser3() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser3' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser4() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser4' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser5() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser5' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser6() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser6' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser7() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser7' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser8() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser8' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser9() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser9' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CustUser10() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CustUser10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CustUser10' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CustUser10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser1' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser2' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser3() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser3' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser4() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser4' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser5() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser5' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser6() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser6' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CoUser7() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser7' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUSTOMER_ORDERS.CoUser7Column) = value
            End Set
        End Property
        
    End Class
    
End Class
