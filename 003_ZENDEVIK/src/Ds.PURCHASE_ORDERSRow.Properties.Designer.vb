Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PACKLISTSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSITE_IDNull()
            Me(Me.tablePACKLISTS.SITE_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PURCHASE_ORDERSRow
        Inherits Global.System.Data.DataRow
        
        Private tablePURCHASE_ORDERS As PURCHASE_ORDERSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePURCHASE_ORDERS = CType(Me.Table,PURCHASE_ORDERSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VendorName() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.VendorNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VendorName' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.VendorNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_ID' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ORDER_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.ORDER_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ORDER_DATE' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.ORDER_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BUYER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.BUYERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BUYER' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.BUYERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SHIP_VIA() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.SHIP_VIAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SHIP_VIA' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.SHIP_VIAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property [STATUS]() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STATUS' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CURRENCY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.CURRENCY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CURRENCY_ID' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property emailAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.emailAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'emailAddress' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.emailAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VENDOR_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.VENDOR_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_ID' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.VENDOR_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Flag() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.FlagColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Flag' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.FlagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_PROMISE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_PROMISE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_PROMISE_DATE' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_PROMISE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_CREATE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_CREATE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_CREATE_DATE' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_CREATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_CONTACT_INFO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_CONTACT_INFOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_CONTACT_INFO' in table 'PURCHASE_ORDERS' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_CONTACT_INFOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_CONTACT_PHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_CONTACT_PHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_CONTACT_PHONE' in table 'PURCHASE_ORDERS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_CONTACT_PHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_DESIRED_RECV_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_DESIRED_RECV_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_DESIRED_RECV_DATE' in table 'PURCHASE_ORDERS' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_DESIRED_RECV_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_TOTAL_AMT_ORDERED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_TOTAL_AMT_ORDEREDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_TOTAL_AMT_ORDERED' in table 'PURCHASE_ORDERS' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_TOTAL_AMT_ORDEREDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRINTED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PRINTED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRINTED_DATE' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PRINTED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_PROMISE_SHIP_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PO_PROMISE_SHIP_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_PROMISE_SHIP_DATE' in table 'PURCHASE_ORDERS' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PO_PROMISE_SHIP_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_1' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_2' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_3' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_4() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_4' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_5() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_5' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_6() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_6' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_7() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_7' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_8() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_8' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_9() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_9' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PoUser_10() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.PoUser_10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoUser_10' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.PoUser_10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ENTITY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.ENTITY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ENTITY_ID' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.ENTITY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SITE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.SITE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.SITE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Currency_Symbol() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.Currency_SymbolColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Currency_Symbol' in table 'PURCHASE_ORDERS' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.Currency_SymbolColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property RdlSubfolder() As String
            Get
                Try 
                    Return CType(Me(Me.tablePURCHASE_ORDERS.RdlSubfolderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RdlSubfolder' in table 'PURCHASE_ORDERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePURCHASE_ORDERS.RdlSubfolderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVendorNameNull() As Boolean
            Return Me.IsNull(Me.tablePURCHASE_ORDERS.VendorNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVendorNameNull()
            Me(Me.tablePURCHASE_ORDERS.VendorNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_IDNull() As Boolean
            Return Me.IsNull(Me.tablePURCHASE_ORDERS.PO_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_IDNull()
            Me(Me.tablePURCHASE_ORDERS.PO_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsORDER_DATENull() As Boolean
            Return Me.IsNull(Me.tablePURCHASE_ORDERS.ORDER_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetORDER_DATENull()
            Me(Me.tablePURCHASE_ORDERS.ORDER_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
