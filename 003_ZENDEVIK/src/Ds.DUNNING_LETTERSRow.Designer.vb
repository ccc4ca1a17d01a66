Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DUNNING_LETTERSRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SITE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.SITE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.SITE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_ID() As String
            Get
                Return CType(Me(Me.tableDUNNING_LETTERS.CUSTOMER_IDColumn),String)
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.CUSTOMER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.CUST_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_NAME' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.CUST_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CURRENCY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.CURRENCY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CURRENCY_ID' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TERMS_NET_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.TERMS_NET_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TERMS_NET_TYPE' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.TERMS_NET_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TERMS_NET_DAYS() As Short
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.TERMS_NET_DAYSColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TERMS_NET_DAYS' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.TERMS_NET_DAYSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TERMS_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.TERMS_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TERMS_DESCRIPTION' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.TERMS_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotalInvoicesOverdue() As Short
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.TotalInvoicesOverdueColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalInvoicesOverdue' in table 'DUNNING_LETTERS' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.TotalInvoicesOverdueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotalAmountOverdue() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.TotalAmountOverdueColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalAmountOverdue' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.TotalAmountOverdueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MinNumberOfDaysOverdue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.MinNumberOfDaysOverdueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MinNumberOfDaysOverdue' in table 'DUNNING_LETTERS' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.MinNumberOfDaysOverdueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MaxNumberOfDaysOverdue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.MaxNumberOfDaysOverdueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaxNumberOfDaysOverdue' in table 'DUNNING_LETTERS' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.MaxNumberOfDaysOverdueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property AvgNumberOfDaysOverdue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.AvgNumberOfDaysOverdueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AvgNumberOfDaysOverdue' in table 'DUNNING_LETTERS' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.AvgNumberOfDaysOverdueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotalNumberOfDaysOverdue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.TotalNumberOfDaysOverdueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalNumberOfDaysOverdue' in table 'DUNNING_LETTERS' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.TotalNumberOfDaysOverdueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property RdlSubfolder() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.RdlSubfolderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RdlSubfolder' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.RdlSubfolderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LastSent() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.LastSentColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LastSent' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.LastSentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property emailAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.emailAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'emailAddress' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.emailAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Flag() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDUNNING_LETTERS.FlagColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Flag' in table 'DUNNING_LETTERS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDUNNING_LETTERS.FlagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSITE_IDNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.SITE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSITE_IDNull()
            Me(Me.tableDUNNING_LETTERS.SITE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCUST_NAMENull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.CUST_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCUST_NAMENull()
            Me(Me.tableDUNNING_LETTERS.CUST_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCURRENCY_IDNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.CURRENCY_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCURRENCY_IDNull()
            Me(Me.tableDUNNING_LETTERS.CURRENCY_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTERMS_NET_TYPENull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.TERMS_NET_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTERMS_NET_TYPENull()
            Me(Me.tableDUNNING_LETTERS.TERMS_NET_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTERMS_NET_DAYSNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.TERMS_NET_DAYSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTERMS_NET_DAYSNull()
            Me(Me.tableDUNNING_LETTERS.TERMS_NET_DAYSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTERMS_DESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.TERMS_DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTERMS_DESCRIPTIONNull()
            Me(Me.tableDUNNING_LETTERS.TERMS_DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotalInvoicesOverdueNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.TotalInvoicesOverdueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotalInvoicesOverdueNull()
            Me(Me.tableDUNNING_LETTERS.TotalInvoicesOverdueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotalAmountOverdueNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.TotalAmountOverdueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotalAmountOverdueNull()
            Me(Me.tableDUNNING_LETTERS.TotalAmountOverdueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMinNumberOfDaysOverdueNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.MinNumberOfDaysOverdueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMinNumberOfDaysOverdueNull()
            Me(Me.tableDUNNING_LETTERS.MinNumberOfDaysOverdueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMaxNumberOfDaysOverdueNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.MaxNumberOfDaysOverdueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMaxNumberOfDaysOverdueNull()
            Me(Me.tableDUNNING_LETTERS.MaxNumberOfDaysOverdueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAvgNumberOfDaysOverdueNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.AvgNumberOfDaysOverdueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAvgNumberOfDaysOverdueNull()
            Me(Me.tableDUNNING_LETTERS.AvgNumberOfDaysOverdueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotalNumberOfDaysOverdueNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.TotalNumberOfDaysOverdueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotalNumberOfDaysOverdueNull()
            Me(Me.tableDUNNING_LETTERS.TotalNumberOfDaysOverdueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsRdlSubfolderNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.RdlSubfolderColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetRdlSubfolderNull()
            Me(Me.tableDUNNING_LETTERS.RdlSubfolderColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLastSentNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.LastSentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLastSentNull()
            Me(Me.tableDUNNING_LETTERS.LastSentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsemailAddressNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.emailAddressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetemailAddressNull()
            Me(Me.tableDUNNING_LETTERS.emailAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFlagNull() As Boolean
            Return Me.IsNull(Me.tableDUNNING_LETTERS.FlagColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFlagNull()
            Me(Me.tableDUNNING_LETTERS.FlagColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PICKLISTSRow
        Inherits Global.System.Data.DataRow
        
        Private tablePICKLISTS As PICKLISTSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePICKLISTS = CType(Me.Table,PICKLISTSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SITE_ID() As String
            Get
                Return CType(Me(Me.tablePICKLISTS.SITE_IDColumn),String)
            End Get
            Set
                Me(Me.tablePICKLISTS.SITE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WAREHOUSE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePICKLISTS.WAREHOUSE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WAREHOUSE_ID' in table 'PICKLISTS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePICKLISTS.WAREHOUSE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_ID() As String
            Get
                Return CType(Me(Me.tablePICKLISTS.CUSTOMER_IDColumn),String)
            End Get
            Set
                Me(Me.tablePICKLISTS.CUSTOMER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePICKLISTS.CUST_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUST_NAME' in table 'PICKLISTS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePICKLISTS.CUST_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CO_ID() As String
            Get
                Return CType(Me(Me.tablePICKLISTS.CO_IDColumn),String)
            End Get
            Set
                Me(Me.tablePICKLISTS.CO_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_PO_REF() As String
            Get
                Try 
                    Return CType(Me(Me.tablePICKLISTS.CUSTOMER_PO_REFColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUSTOMER_PO_REF' in table 'PICKLISTS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePICKLISTS.CUSTOMER_PO_REFColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
