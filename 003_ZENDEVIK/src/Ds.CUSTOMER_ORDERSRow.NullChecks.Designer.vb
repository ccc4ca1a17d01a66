Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CUSTOMER_ORDERSRow
        Inherits Global.System.Data.DataRow

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CoUser8() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser8Column), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser8' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.CoUser8Column) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CoUser9() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser9Column), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser9' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.CoUser9Column) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CoUser10() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CoUser10Column), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CoUser10' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.CoUser10Column) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CO_Email() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.CO_EmailColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_Email' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.CO_EmailColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property SITE_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.SITE_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.SITE_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property RdlSubfolder() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.RdlSubfolderColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RdlSubfolder' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.RdlSubfolderColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property Printer() As String
            Get
                Try
                    Return CType(Me(Me.tableCUSTOMER_ORDERS.PrinterColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Printer' in table 'CUSTOMER_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCUSTOMER_ORDERS.PrinterColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCUSTOMER_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CUSTOMER_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCUSTOMER_IDNull()
            Me(Me.tableCUSTOMER_ORDERS.CUSTOMER_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCUST_NAMENull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CUST_NAMEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCUST_NAMENull()
            Me(Me.tableCUSTOMER_ORDERS.CUST_NAMEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCO_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CO_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCO_IDNull()
            Me(Me.tableCUSTOMER_ORDERS.CO_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCUSTOMER_PO_REFNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CUSTOMER_PO_REFColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCUSTOMER_PO_REFNull()
            Me(Me.tableCUSTOMER_ORDERS.CUSTOMER_PO_REFColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsSHIP_VIANull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.SHIP_VIAColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetSHIP_VIANull()
            Me(Me.tableCUSTOMER_ORDERS.SHIP_VIAColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsTERRITORYNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.TERRITORYColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetTERRITORYNull()
            Me(Me.tableCUSTOMER_ORDERS.TERRITORYColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsSALESREP_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.SALESREP_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetSALESREP_IDNull()
            Me(Me.tableCUSTOMER_ORDERS.SALESREP_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsORDER_DATENull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.ORDER_DATEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetORDER_DATENull()
            Me(Me.tableCUSTOMER_ORDERS.ORDER_DATEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDESIRED_SHIP_DATENull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.DESIRED_SHIP_DATEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDESIRED_SHIP_DATENull()
            Me(Me.tableCUSTOMER_ORDERS.DESIRED_SHIP_DATEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsBACK_ORDERNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.BACK_ORDERColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetBACK_ORDERNull()
            Me(Me.tableCUSTOMER_ORDERS.BACK_ORDERColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsSTATUSNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.STATUSColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetSTATUSNull()
            Me(Me.tableCUSTOMER_ORDERS.STATUSColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsTOTAL_AMT_ORDEREDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_ORDEREDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetTOTAL_AMT_ORDEREDNull()
            Me(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_ORDEREDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsTOTAL_AMT_SHIPPEDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_SHIPPEDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetTOTAL_AMT_SHIPPEDNull()
            Me(Me.tableCUSTOMER_ORDERS.TOTAL_AMT_SHIPPEDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsLAST_SHIPPED_DATENull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.LAST_SHIPPED_DATEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetLAST_SHIPPED_DATENull()
            Me(Me.tableCUSTOMER_ORDERS.LAST_SHIPPED_DATEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCurrency_SymbolNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.Currency_SymbolColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCurrency_SymbolNull()
            Me(Me.tableCUSTOMER_ORDERS.Currency_SymbolColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCURRENCY_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CURRENCY_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCURRENCY_IDNull()
            Me(Me.tableCUSTOMER_ORDERS.CURRENCY_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsPRINTED_DATENull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.PRINTED_DATEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetPRINTED_DATENull()
            Me(Me.tableCUSTOMER_ORDERS.PRINTED_DATEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsWAREHOUSE_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.WAREHOUSE_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetWAREHOUSE_IDNull()
            Me(Me.tableCUSTOMER_ORDERS.WAREHOUSE_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCARRIER_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CARRIER_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCARRIER_IDNull()
            Me(Me.tableCUSTOMER_ORDERS.CARRIER_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDAYS_EARLYNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.DAYS_EARLYColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDAYS_EARLYNull()
            Me(Me.tableCUSTOMER_ORDERS.DAYS_EARLYColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCREATE_DATENull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CREATE_DATEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCREATE_DATENull()
            Me(Me.tableCUSTOMER_ORDERS.CREATE_DATEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsFlagNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.FlagColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetFlagNull()
            Me(Me.tableCUSTOMER_ORDERS.FlagColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsemailAddressNull() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.emailAddressColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetemailAddressNull()
            Me(Me.tableCUSTOMER_ORDERS.emailAddressColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser1Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser1Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser1Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser1Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser2Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser2Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser2Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser2Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser3Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser3Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser3Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser3Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser4Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser4Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser4Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser4Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser5Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser5Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser5Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser5Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser6Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser6Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser6Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser6Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser7Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser7Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser7Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser7Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser8Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser8Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser8Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser8Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser9Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser9Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser9Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser9Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCustUser10Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CustUser10Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCustUser10Null()
            Me(Me.tableCUSTOMER_ORDERS.CustUser10Column) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCoUser1Null() As Boolean
            Return Me.IsNull(Me.tableCUSTOMER_ORDERS.CoUser1Column)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCoUser1Null()
            Me(Me.tableCUSTOMER_ORDERS.CoUser1Column) = Global.System.Convert.DBNull
        End Sub

    End Class

End Class
