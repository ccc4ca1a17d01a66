Option Strict Off
Option Explicit On

Partial Public Class DsGP
    Inherits Global.System.Data.DataSet

    Partial Public Class SHIPMENT_DETAILRow
        Inherits Global.System.Data.DataRow

        Private tableSHIPMENT_DETAIL As SHIPMENT_DETAILDataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property DIST_BURDEN() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableSHIPMENT_DETAIL.DIST_BURDENColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DIST_BURDEN' in table 'SHIPMENT_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableSHIPMENT_DETAIL.DIST_BURDENColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property DIST_SERVICE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableSHIPMENT_DETAIL.DIST_SERVICEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DIST_SERVICE' in table 'SHIPMENT_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableSHIPMENT_DETAIL.DIST_SERVICEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDIST_COSTNull() As Boolean
            Return Me.IsNull(Me.tableSHIPMENT_DETAIL.DIST_COSTColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDIST_COSTNull()
            Me(Me.tableSHIPMENT_DETAIL.DIST_COSTColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDIST_MATERIALNull() As Boolean
            Return Me.IsNull(Me.tableSHIPMENT_DETAIL.DIST_MATERIALColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDIST_MATERIALNull()
            Me(Me.tableSHIPMENT_DETAIL.DIST_MATERIALColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDIST_LABORNull() As Boolean
            Return Me.IsNull(Me.tableSHIPMENT_DETAIL.DIST_LABORColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDIST_LABORNull()
            Me(Me.tableSHIPMENT_DETAIL.DIST_LABORColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDIST_BURDENNull() As Boolean
            Return Me.IsNull(Me.tableSHIPMENT_DETAIL.DIST_BURDENColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDIST_BURDENNull()
            Me(Me.tableSHIPMENT_DETAIL.DIST_BURDENColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsDIST_SERVICENull() As Boolean
            Return Me.IsNull(Me.tableSHIPMENT_DETAIL.DIST_SERVICEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetDIST_SERVICENull()
            Me(Me.tableSHIPMENT_DETAIL.DIST_SERVICEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class GP_2Row
        Inherits Global.System.Data.DataRow

        Private tableGP_2 As GP_2DataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableGP_2 = CType(Me.Table, GP_2DataTable)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property SITE_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.SITE_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.SITE_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INV_POSTING_DATE() As Date
            Get
                Return CType(Me(Me.tableGP_2.INV_POSTING_DATEColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.tableGP_2.INV_POSTING_DATEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INV_LN_QTY() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableGP_2.INV_LN_QTYColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_LN_QTY' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableGP_2.INV_LN_QTYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property COL_PART_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.COL_PART_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COL_PART_ID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.COL_PART_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property COL_MISC_REFERENCE() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.COL_MISC_REFERENCEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COL_MISC_REFERENCE' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.COL_MISC_REFERENCEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property COL_PRODUCT_CODE() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.COL_PRODUCT_CODEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COL_PRODUCT_CODE' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.COL_PRODUCT_CODEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property COL_COMMODITY_CODE() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.COL_COMMODITY_CODEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COL_COMMODITY_CODE' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.COL_COMMODITY_CODEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CUST_ORDER_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.CUST_ORDER_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_ID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.CUST_ORDER_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CUST_ORDER_LINE_NO() As Short
            Get
                Try
                    Return CType(Me(Me.tableGP_2.CUST_ORDER_LINE_NOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_LINE_NO' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableGP_2.CUST_ORDER_LINE_NOColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CUSTOMER_ID() As String
            Get
                Return CType(Me(Me.tableGP_2.CUSTOMER_IDColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.CUSTOMER_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CUST_NAME() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.CUST_NAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_NAME' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.CUST_NAMEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CO_SALESREP_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.CO_SALESREP_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CO_SALESREP_ID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.CO_SALESREP_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INV_REFERENCE() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.INV_REFERENCEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_REFERENCE' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.INV_REFERENCEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INV_LN_AMNT() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableGP_2.INV_LN_AMNTColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_LN_AMNT' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableGP_2.INV_LN_AMNTColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property BUY_RATE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableGP_2.BUY_RATEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BUY_RATE' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableGP_2.BUY_RATEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property FX_FOR_REPORTING_CURR() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableGP_2.FX_FOR_REPORTING_CURRColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FX_FOR_REPORTING_CURR' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableGP_2.FX_FOR_REPORTING_CURRColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INV_LN_AMNT_SELECTED_CUR() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableGP_2.INV_LN_AMNT_SELECTED_CURColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_LN_AMNT_SELECTED_CUR' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableGP_2.INV_LN_AMNT_SELECTED_CURColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INV_CURR() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.INV_CURRColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_CURR' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.INV_CURRColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property WAREHOUSE_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.WAREHOUSE_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WAREHOUSE_ID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.WAREHOUSE_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CUST_ORDER_LINE_ROWID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableGP_2.CUST_ORDER_LINE_ROWIDColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_ORDER_LINE_ROWID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableGP_2.CUST_ORDER_LINE_ROWIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property INVOICE_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableGP_2.INVOICE_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INVOICE_ID' in table 'GP_2' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableGP_2.INVOICE_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsSITE_IDNull() As Boolean
            Return Me.IsNull(Me.tableGP_2.SITE_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetSITE_IDNull()
            Me(Me.tableGP_2.SITE_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsINV_LN_QTYNull() As Boolean
            Return Me.IsNull(Me.tableGP_2.INV_LN_QTYColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetINV_LN_QTYNull()
            Me(Me.tableGP_2.INV_LN_QTYColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCOL_PART_IDNull() As Boolean
            Return Me.IsNull(Me.tableGP_2.COL_PART_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCOL_PART_IDNull()
            Me(Me.tableGP_2.COL_PART_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCOL_MISC_REFERENCENull() As Boolean
            Return Me.IsNull(Me.tableGP_2.COL_MISC_REFERENCEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCOL_MISC_REFERENCENull()
            Me(Me.tableGP_2.COL_MISC_REFERENCEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCOL_PRODUCT_CODENull() As Boolean
            Return Me.IsNull(Me.tableGP_2.COL_PRODUCT_CODEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCOL_PRODUCT_CODENull()
            Me(Me.tableGP_2.COL_PRODUCT_CODEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCOL_COMMODITY_CODENull() As Boolean
            Return Me.IsNull(Me.tableGP_2.COL_COMMODITY_CODEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCOL_COMMODITY_CODENull()
            Me(Me.tableGP_2.COL_COMMODITY_CODEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCUST_ORDER_IDNull() As Boolean
            Return Me.IsNull(Me.tableGP_2.CUST_ORDER_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCUST_ORDER_IDNull()
            Me(Me.tableGP_2.CUST_ORDER_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCUST_ORDER_LINE_NONull() As Boolean
            Return Me.IsNull(Me.tableGP_2.CUST_ORDER_LINE_NOColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCUST_ORDER_LINE_NONull()
            Me(Me.tableGP_2.CUST_ORDER_LINE_NOColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCUST_NAMENull() As Boolean
            Return Me.IsNull(Me.tableGP_2.CUST_NAMEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCUST_NAMENull()
            Me(Me.tableGP_2.CUST_NAMEColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsCO_SALESREP_IDNull() As Boolean
            Return Me.IsNull(Me.tableGP_2.CO_SALESREP_IDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetCO_SALESREP_IDNull()
            Me(Me.tableGP_2.CO_SALESREP_IDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function IsINV_REFERENCENull() As Boolean
            Return Me.IsNull(Me.tableGP_2.INV_REFERENCEColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub SetINV_REFERENCENull()
            Me(Me.tableGP_2.INV_REFERENCEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

End Class
