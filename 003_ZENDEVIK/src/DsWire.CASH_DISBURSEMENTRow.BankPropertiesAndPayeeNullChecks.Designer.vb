Option Strict Off
Option Explicit On

Partial Public Class DsWire
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CASH_DISBURSEMENTRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CHECK_CURRENCY_ID() As String
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.CHECK_CURRENCY_IDColumn),String)
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.CHECK_CURRENCY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STATUS() As String
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.STATUSColumn),String)
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_BANK_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_BANK_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_BANK_ID' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_BANK_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_NAME' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_IBAN() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_IBANColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_IBAN' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_IBANColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_SWIFT() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_SWIFTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_SWIFT' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_SWIFTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_ACC_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ACC_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_ACC_NO' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ACC_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_DESCRIPTION' in table 'CASH_DISBURSEMENT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_COUNTRY_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_COUNTRY_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_COUNTRY_ID' in table 'CASH_DISBURSEMENT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_COUNTRY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAYEE_REF_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.PAYEE_REF_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYEE_REF_CODE' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.PAYEE_REF_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAYMENT_FILENAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.PAYMENT_FILENAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_FILENAME' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.PAYMENT_FILENAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_PRIORITY() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_PRIORITYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_PRIORITY' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_PRIORITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAYMENT_METHOD() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.PAYMENT_METHODColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_METHOD' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.PAYMENT_METHODColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MissingBankInfo() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.MissingBankInfoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MissingBankInfo' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.MissingBankInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WasAlreadyInACHFile() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.WasAlreadyInACHFileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WasAlreadyInACHFile' in table 'CASH_DISBURSEMENT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.WasAlreadyInACHFileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IncludedInACHFile() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.IncludedInACHFileColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IncludedInACHFile' in table 'CASH_DISBURSEMENT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.IncludedInACHFileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Flag() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.FlagColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Flag' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.FlagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VendorStandardEntryClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VendorStandardEntryClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VendorStandardEntryClassCode' in table 'CASH_DISBURSEMENT"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VendorStandardEntryClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_ADDR_1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ADDR_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_ADDR_1' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ADDR_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_ADDR_2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ADDR_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_ADDR_2' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ADDR_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_ADDR_3() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ADDR_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_ADDR_3' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ADDR_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_CITY() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_CITYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_CITY' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_CITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_STATE' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_ZIPCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ZIPCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_ZIPCODE' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ZIPCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property VEND_BANK_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_COUNTRY' in table 'CASH_DISBURSEMENT' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVENDOR_IDNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.VENDOR_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVENDOR_IDNull()
            Me(Me.tableCASH_DISBURSEMENT.VENDOR_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAYEE_NAMENull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.PAYEE_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAYEE_NAMENull()
            Me(Me.tableCASH_DISBURSEMENT.PAYEE_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsADDR_1Null() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.ADDR_1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetADDR_1Null()
            Me(Me.tableCASH_DISBURSEMENT.ADDR_1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsADDR_2Null() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.ADDR_2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetADDR_2Null()
            Me(Me.tableCASH_DISBURSEMENT.ADDR_2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsADDR_3Null() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.ADDR_3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetADDR_3Null()
            Me(Me.tableCASH_DISBURSEMENT.ADDR_3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCITYNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.CITYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCITYNull()
            Me(Me.tableCASH_DISBURSEMENT.CITYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSTATENull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSTATENull()
            Me(Me.tableCASH_DISBURSEMENT.STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsZIPCODENull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.ZIPCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetZIPCODENull()
            Me(Me.tableCASH_DISBURSEMENT.ZIPCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCOUNTRYNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCOUNTRYNull()
            Me(Me.tableCASH_DISBURSEMENT.COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVEND_BANK_ACCT_IDNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.VEND_BANK_ACCT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVEND_BANK_ACCT_IDNull()
            Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ACCT_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCHECK_NONull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.CHECK_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCHECK_NONull()
            Me(Me.tableCASH_DISBURSEMENT.CHECK_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAYMENT_BATCH_NONull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.PAYMENT_BATCH_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAYMENT_BATCH_NONull()
            Me(Me.tableCASH_DISBURSEMENT.PAYMENT_BATCH_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
