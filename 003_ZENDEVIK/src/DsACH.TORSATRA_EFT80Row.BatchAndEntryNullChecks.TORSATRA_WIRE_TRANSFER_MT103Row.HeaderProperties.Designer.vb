Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_EFT80Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_AccountNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_AccountNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_AccountNumberNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_AccountNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_Filler4Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_Filler4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_Filler4Null()
            Me(Me.tableTORSATRA_EFT80.Fhr_Filler4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_OriginatorShortNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_OriginatorShortNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_OriginatorShortNameNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_OriginatorShortNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_Filler5Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_Filler5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_Filler5Null()
            Me(Me.tableTORSATRA_EFT80.Fhr_Filler5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_CurrencyIndicatorNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_CurrencyIndicatorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_CurrencyIndicatorNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_CurrencyIndicatorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_Filler6Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_Filler6Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_Filler6Null()
            Me(Me.tableTORSATRA_EFT80.Fhr_Filler6Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_Filler1Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bhr_Filler1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_Filler1Null()
            Me(Me.tableTORSATRA_EFT80.Bhr_Filler1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_TransactionCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bhr_TransactionCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_TransactionCodeNull()
            Me(Me.tableTORSATRA_EFT80.Bhr_TransactionCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_SundryInformationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bhr_SundryInformationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_SundryInformationNull()
            Me(Me.tableTORSATRA_EFT80.Bhr_SundryInformationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_ValueDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bhr_ValueDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_ValueDateNull()
            Me(Me.tableTORSATRA_EFT80.Bhr_ValueDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_Filler2Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bhr_Filler2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_Filler2Null()
            Me(Me.tableTORSATRA_EFT80.Bhr_Filler2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_CreditDebitIdentifierNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_CreditDebitIdentifierColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_CreditDebitIdentifierNull()
            Me(Me.tableTORSATRA_EFT80.Edr_CreditDebitIdentifierColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_Filler1Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_Filler1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_Filler1Null()
            Me(Me.tableTORSATRA_EFT80.Edr_Filler1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_InstitutionIdNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_InstitutionIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_InstitutionIdNull()
            Me(Me.tableTORSATRA_EFT80.Edr_InstitutionIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_BranchTransitNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_BranchTransitNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_BranchTransitNumberNull()
            Me(Me.tableTORSATRA_EFT80.Edr_BranchTransitNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_PayeeAccountNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_PayeeAccountNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_PayeeAccountNumberNull()
            Me(Me.tableTORSATRA_EFT80.Edr_PayeeAccountNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_Filler2Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_Filler2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_Filler2Null()
            Me(Me.tableTORSATRA_EFT80.Edr_Filler2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_AmountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_AmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_AmountNull()
            Me(Me.tableTORSATRA_EFT80.Edr_AmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_CrossReferenceNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_CrossReferenceNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_CrossReferenceNumberNull()
            Me(Me.tableTORSATRA_EFT80.Edr_CrossReferenceNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_PayeeNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_PayeeNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_PayeeNameNull()
            Me(Me.tableTORSATRA_EFT80.Edr_PayeeNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEdr_Filler3Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Edr_Filler3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEdr_Filler3Null()
            Me(Me.tableTORSATRA_EFT80.Edr_Filler3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBcr_TransactionCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bcr_TransactionCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBcr_TransactionCodeNull()
            Me(Me.tableTORSATRA_EFT80.Bcr_TransactionCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBcr_BatchEntryCountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bcr_BatchEntryCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBcr_BatchEntryCountNull()
            Me(Me.tableTORSATRA_EFT80.Bcr_BatchEntryCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBcr_ReservedNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bcr_ReservedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBcr_ReservedNull()
            Me(Me.tableTORSATRA_EFT80.Bcr_ReservedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBcr_Filler1Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bcr_Filler1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBcr_Filler1Null()
            Me(Me.tableTORSATRA_EFT80.Bcr_Filler1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBcr_EntryDollarAmountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bcr_EntryDollarAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBcr_EntryDollarAmountNull()
            Me(Me.tableTORSATRA_EFT80.Bcr_EntryDollarAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBcr_Filler2Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Bcr_Filler2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBcr_Filler2Null()
            Me(Me.tableTORSATRA_EFT80.Bcr_Filler2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFcr_BatchCountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fcr_BatchCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFcr_BatchCountNull()
            Me(Me.tableTORSATRA_EFT80.Fcr_BatchCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFcr_DetailCountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fcr_DetailCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFcr_DetailCountNull()
            Me(Me.tableTORSATRA_EFT80.Fcr_DetailCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFcr_Filler1Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fcr_Filler1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFcr_Filler1Null()
            Me(Me.tableTORSATRA_EFT80.Fcr_Filler1Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TORSATRA_WIRE_TRANSFER_MT103Row
        Inherits Global.System.Data.DataRow
        
        Private tableTORSATRA_WIRE_TRANSFER_MT103 As TORSATRA_WIRE_TRANSFER_MT103DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTORSATRA_WIRE_TRANSFER_MT103 = CType(Me.Table,TORSATRA_WIRE_TRANSFER_MT103DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_ROWID() As Integer
            Get
                Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_BANK_ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_BANK_ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_BANK_ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CONTROL_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CONTROL_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CONTROL_NO' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CONTROL_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_DATE' in table 'TORSATRA_WIRE_TRANSFER_MT103' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_BY() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_BYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_BY' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_BYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_TOTAL_LINE_CHARS() As Short
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_TOTAL_LINE_CHARSColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_TOTAL_LINE_CHARS' in table 'TORSATRA_WIRE_TRANSFER_MT103' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_TOTAL_LINE_CHARSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_RECORD_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_RECORD_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_RECORD_TYPE' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_RECORD_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_1_SendingFinancialInstitutionInformation() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_1_SendingFinancialInstitutionInformationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_1_SendingFinancialInstitutionInformation' in table '"& _ 
                            "TORSATRA_WIRE_TRANSFER_MT103' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_1_SendingFinancialInstitutionInformationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_2_MessageType_Or_ReceivingFinancialInstitutionInformationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_2_MessageType_Or_ReceivingFinancialInstitutionInformat"& _ 
                            "ion' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_2_MessageType_Or_ReceivingFinancialInstitutionInformationColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
